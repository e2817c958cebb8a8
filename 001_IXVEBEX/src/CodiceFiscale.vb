' Builds, validates and decodes the 16-character Italian codice fiscale using seven shared lookup
' tables that InitHashTable fills once under a lock. Every public method calls InitHashTable,
' directly or through an overload, before it touches the tables. CalcolaCodiceFiscale assembles
' surname letters, name letters, the date-and-sex block and the Belfiore code, appends the
' character from CalcolaCarattereDiControllo, then runs ValidaCodiceFiscale on the result.
' ValidaCodiceFiscale checks which characters each position allows and recomputes the check
' character. GetSesso and GetDataNascita read the day, month and year fields back, decoding
' omocodia letters to digits. Option Compare Text makes String and Char comparisons with = and <>
' in this file case-insensitive.
Option Compare Text

Public Class CodiceFiscale


#Region " *** ENUM *** " 

    ''' <summary>
    ''' Selects how GetDataNascita turns the two-digit year into a full year: Automatico infers the
    ''' century from today's date and the age limits, while the other two values add 1900 or 2000
    ''' unconditionally.
    ''' </summary>
    Public Enum enDeterminazioneAnnoDiNascita As Integer
        Automatico = 0
        Forza_19xx = 1
        Forza_20xx = 2
    End Enum

    ''' <summary>
    ''' Consulted only in Automatico mode, when both centuries give an age inside the
    ''' minimum/maximum range; it chooses which century wins.
    ''' </summary>
    Public Enum enDeterminazioneAnnoDiNascitaAmbiguita As Integer
        Forza_19xx = 0
        Forza_20xx = 1
    End Enum

#End Region

#Region " *** VARIABILI *** " 

    ''' <summary>
    ''' Value that a character at an even 1-based position among the first 15 adds to the
    ''' check-character sum; digits score the same as A–J.
    ''' </summary>
    Private Shared htLetterePosPari As Hashtable
    ''' <summary>
    ''' Same role for odd positions, with values different from the even table, so where a character
    ''' sits changes what it contributes.
    ''' </summary>
    Private Shared htLetterePosDispari As Hashtable
    ''' <summary>
    ''' Used as a set, since every value is Nothing: the 26 letters allowed in the letter positions.
    ''' </summary>
    Private Shared htCharOkPerLettere As Hashtable
    ''' <summary>
    ''' Set of characters allowed in the numeric positions: the digits plus the ten letters L–V that
    ''' replace digits in omocodia codes.
    ''' </summary>
    Private Shared htCharOkPerNumeri As Hashtable
    ''' <summary>
    ''' Maps the sum Mod 26, always 0–25, back to the check letter A–Z.
    ''' </summary>
    Private Shared htCharDiControllo As Hashtable
    ''' <summary>
    ''' Decodes a numeric-position character to its digit value, so "L" and "0" both give 0, and "V"
    ''' and "9" both give 9.
    ''' </summary>
    Private Shared htOmocodiaSubstitutionTable As Hashtable
    ''' <summary>
    ''' Month letter to month number 1–12; the letter order must stay in step with the array in
    ''' GetLetteraMeseNascita.
    ''' </summary>
    Private Shared htMesiNascita As Hashtable

    ''' <summary>
    ''' Lock object guarding the one-time fill of all the tables.
    ''' </summary>
    Private Shared mL As New Object

#End Region

#Region " *** INIT *** "

    ''' <summary>
    ''' Fills all seven tables once. Every caller enters the lock, so a thread arriving while
    ''' another is filling waits, then sees htLetterePosPari set and leaves; no caller reads a
    ''' half-filled table. htLetterePosPari doubles as the "already done" flag, so it must be
    ''' assigned inside this block.
    ''' </summary>
    Private Shared Sub InitHashTable()
        ' If already initiated, exit immediately
        SyncLock CodiceFiscale.mL
            If Not IsNothing(htLetterePosPari) Then
                Exit Sub
            End If

            ' Tabella di conversione per calcolo carattere di controllo dei caratteri in posizione pari (2°, 4°....., 14° della stringa CF di 16 caratteri)
            htLetterePosPari = New Hashtable(36)
            ' Tabella di conversione per calcolo carattere di controllo dei caratteri in posizione dispari (1°, 3°....., 15° della stringa CF di 16 caratteri)
            htLetterePosDispari = New Hashtable(36)
            ' Tabella di conversione per ricavare il carattere di controllo a partire da secondo ciclo di Modulo 26, con modulo 26 = 0 < resto > 25
            htCharDiControllo = New Hashtable(26)
            ' Tabella di sostituzione per ricavare valore numerico dai caratteri sostituitii e dai numeri del nome, cognome, mese di nascita e giorni di nascita
            htOmocodiaSubstitutionTable = New Hashtable(20)
            ' Tabella di conversione lettere mesi -> numero mese
            htMesiNascita = New Hashtable(12)
            ' Tabella lettere ammesse
            htCharOkPerLettere = New Hashtable(26)
            ' Tabella lettere ammesse
            htCharOkPerNumeri = New Hashtable(20)

            ' Keys are Char values, and Hashtable lookups are case-sensitive whatever Option
            ' Compare says, so callers uppercase the code before every lookup.
            htLetterePosPari.Add("0"c, 0)
            htLetterePosPari.Add("1"c, 1)
            htLetterePosPari.Add("2"c, 2)
            htLetterePosPari.Add("3"c, 3)
            htLetterePosPari.Add("4"c, 4)
            htLetterePosPari.Add("5"c, 5)
            htLetterePosPari.Add("6"c, 6)
            htLetterePosPari.Add("7"c, 7)
            htLetterePosPari.Add("8"c, 8)
            htLetterePosPari.Add("9"c, 9)
            htLetterePosPari.Add("A"c, 0)
            htLetterePosPari.Add("B"c, 1)
            htLetterePosPari.Add("C"c, 2)
            htLetterePosPari.Add("D"c, 3)
            htLetterePosPari.Add("E"c, 4)
            htLetterePosPari.Add("F"c, 5)
            htLetterePosPari.Add("G"c, 6)
            htLetterePosPari.Add("H"c, 7)
            htLetterePosPari.Add("I"c, 8)
            htLetterePosPari.Add("J"c, 9)
            htLetterePosPari.Add("K"c, 10)
            htLetterePosPari.Add("L"c, 11)
            htLetterePosPari.Add("M"c, 12)
            htLetterePosPari.Add("N"c, 13)
            htLetterePosPari.Add("O"c, 14)
            htLetterePosPari.Add("P"c, 15)
            htLetterePosPari.Add("Q"c, 16)
            htLetterePosPari.Add("R"c, 17)
            htLetterePosPari.Add("S"c, 18)
            htLetterePosPari.Add("T"c, 19)
            htLetterePosPari.Add("U"c, 20)
            htLetterePosPari.Add("V"c, 21)
            htLetterePosPari.Add("W"c, 22)
            htLetterePosPari.Add("X"c, 23)
            htLetterePosPari.Add("Y"c, 24)
            htLetterePosPari.Add("Z"c, 25)

            htLetterePosDispari.Add("0"c, 1)
            htLetterePosDispari.Add("1"c, 0)
            htLetterePosDispari.Add("2"c, 5)
            htLetterePosDispari.Add("3"c, 7)
            htLetterePosDispari.Add("4"c, 9)
            htLetterePosDispari.Add("5"c, 13)
            htLetterePosDispari.Add("6"c, 15)
            htLetterePosDispari.Add("7"c, 17)
            htLetterePosDispari.Add("8"c, 19)
            htLetterePosDispari.Add("9"c, 21)
            htLetterePosDispari.Add("A"c, 1)
            htLetterePosDispari.Add("B"c, 0)
            htLetterePosDispari.Add("C"c, 5)
            htLetterePosDispari.Add("D"c, 7)
            htLetterePosDispari.Add("E"c, 9)
            htLetterePosDispari.Add("F"c, 13)
            htLetterePosDispari.Add("G"c, 15)
            htLetterePosDispari.Add("H"c, 17)
            htLetterePosDispari.Add("I"c, 19)
            htLetterePosDispari.Add("J"c, 21)
            htLetterePosDispari.Add("K"c, 2)
            htLetterePosDispari.Add("L"c, 4)
            htLetterePosDispari.Add("M"c, 18)
            htLetterePosDispari.Add("N"c, 20)
            htLetterePosDispari.Add("O"c, 11)
            htLetterePosDispari.Add("P"c, 3)
            htLetterePosDispari.Add("Q"c, 6)
            htLetterePosDispari.Add("R"c, 8)
            htLetterePosDispari.Add("S"c, 12)
            htLetterePosDispari.Add("T"c, 14)
            htLetterePosDispari.Add("U"c, 16)
            htLetterePosDispari.Add("V"c, 10)
            htLetterePosDispari.Add("W"c, 22)
            htLetterePosDispari.Add("X"c, 25)
            htLetterePosDispari.Add("Y"c, 24)
            htLetterePosDispari.Add("Z"c, 23)

            htCharDiControllo.Add(0, "A"c)
            htCharDiControllo.Add(1, "B"c)
            htCharDiControllo.Add(2, "C"c)
            htCharDiControllo.Add(3, "D"c)
            htCharDiControllo.Add(4, "E"c)
            htCharDiControllo.Add(5, "F"c)
            htCharDiControllo.Add(6, "G"c)
            htCharDiControllo.Add(7, "H"c)
            htCharDiControllo.Add(8, "I"c)
            htCharDiControllo.Add(9, "J"c)
            htCharDiControllo.Add(10, "K"c)
            htCharDiControllo.Add(11, "L"c)
            htCharDiControllo.Add(12, "M"c)
            htCharDiControllo.Add(13, "N"c)
            htCharDiControllo.Add(14, "O"c)
            htCharDiControllo.Add(15, "P"c)
            htCharDiControllo.Add(16, "Q"c)
            htCharDiControllo.Add(17, "R"c)
            htCharDiControllo.Add(18, "S"c)
            htCharDiControllo.Add(19, "T"c)
            htCharDiControllo.Add(20, "U"c)
            htCharDiControllo.Add(21, "V"c)
            htCharDiControllo.Add(22, "W"c)
            htCharDiControllo.Add(23, "X"c)
            htCharDiControllo.Add(24, "Y"c)
            htCharDiControllo.Add(25, "Z"c)

            htOmocodiaSubstitutionTable.Add("L"c, 0)
            htOmocodiaSubstitutionTable.Add("M"c, 1)
            htOmocodiaSubstitutionTable.Add("N"c, 2)
            htOmocodiaSubstitutionTable.Add("P"c, 3)
            htOmocodiaSubstitutionTable.Add("Q"c, 4)
            htOmocodiaSubstitutionTable.Add("R"c, 5)
            htOmocodiaSubstitutionTable.Add("S"c, 6)
            htOmocodiaSubstitutionTable.Add("T"c, 7)
            htOmocodiaSubstitutionTable.Add("U"c, 8)
            htOmocodiaSubstitutionTable.Add("V"c, 9)
            htOmocodiaSubstitutionTable.Add("0"c, 0)
            htOmocodiaSubstitutionTable.Add("1"c, 1)
            htOmocodiaSubstitutionTable.Add("2"c, 2)
            htOmocodiaSubstitutionTable.Add("3"c, 3)
            htOmocodiaSubstitutionTable.Add("4"c, 4)
            htOmocodiaSubstitutionTable.Add("5"c, 5)
            htOmocodiaSubstitutionTable.Add("6"c, 6)
            htOmocodiaSubstitutionTable.Add("7"c, 7)
            htOmocodiaSubstitutionTable.Add("8"c, 8)
            htOmocodiaSubstitutionTable.Add("9"c, 9)

            htMesiNascita.Add("A"c, 1)
            htMesiNascita.Add("B"c, 2)
            htMesiNascita.Add("C"c, 3)
            htMesiNascita.Add("D"c, 4)
            htMesiNascita.Add("E"c, 5)
            htMesiNascita.Add("H"c, 6)
            htMesiNascita.Add("L"c, 7)
            htMesiNascita.Add("M"c, 8)
            htMesiNascita.Add("P"c, 9)
            htMesiNascita.Add("R"c, 10)
            htMesiNascita.Add("S"c, 11)
            htMesiNascita.Add("T"c, 12)

            htCharOkPerLettere.Add("A"c, Nothing)
            htCharOkPerLettere.Add("B"c, Nothing)
            htCharOkPerLettere.Add("C"c, Nothing)
            htCharOkPerLettere.Add("D"c, Nothing)
            htCharOkPerLettere.Add("E"c, Nothing)
            htCharOkPerLettere.Add("F"c, Nothing)
            htCharOkPerLettere.Add("G"c, Nothing)
            htCharOkPerLettere.Add("H"c, Nothing)
            htCharOkPerLettere.Add("I"c, Nothing)
            htCharOkPerLettere.Add("J"c, Nothing)
            htCharOkPerLettere.Add("K"c, Nothing)
            htCharOkPerLettere.Add("L"c, Nothing)
            htCharOkPerLettere.Add("M"c, Nothing)
            htCharOkPerLettere.Add("N"c, Nothing)
            htCharOkPerLettere.Add("O"c, Nothing)
            htCharOkPerLettere.Add("P"c, Nothing)
            htCharOkPerLettere.Add("Q"c, Nothing)
            htCharOkPerLettere.Add("R"c, Nothing)
            htCharOkPerLettere.Add("S"c, Nothing)
            htCharOkPerLettere.Add("T"c, Nothing)
            htCharOkPerLettere.Add("U"c, Nothing)
            htCharOkPerLettere.Add("V"c, Nothing)
            htCharOkPerLettere.Add("W"c, Nothing)
            htCharOkPerLettere.Add("X"c, Nothing)
            htCharOkPerLettere.Add("Y"c, Nothing)
            htCharOkPerLettere.Add("Z"c, Nothing)

            htCharOkPerNumeri.Add("0"c, Nothing)
            htCharOkPerNumeri.Add("1"c, Nothing)
            htCharOkPerNumeri.Add("2"c, Nothing)
            htCharOkPerNumeri.Add("3"c, Nothing)
            htCharOkPerNumeri.Add("4"c, Nothing)
            htCharOkPerNumeri.Add("5"c, Nothing)
            htCharOkPerNumeri.Add("6"c, Nothing)
            htCharOkPerNumeri.Add("7"c, Nothing)
            htCharOkPerNumeri.Add("8"c, Nothing)
            htCharOkPerNumeri.Add("9"c, Nothing)
            htCharOkPerNumeri.Add("L"c, Nothing)
            htCharOkPerNumeri.Add("M"c, Nothing)
            htCharOkPerNumeri.Add("N"c, Nothing)
            htCharOkPerNumeri.Add("P"c, Nothing)
            htCharOkPerNumeri.Add("Q"c, Nothing)
            htCharOkPerNumeri.Add("R"c, Nothing)
            htCharOkPerNumeri.Add("S"c, Nothing)
            htCharOkPerNumeri.Add("T"c, Nothing)
            htCharOkPerNumeri.Add("U"c, Nothing)
            htCharOkPerNumeri.Add("V"c, Nothing)

        End SyncLock
    End Sub

#End Region
    ''' <summary>
    ''' Returns True for a well-formed 16-character code whose last character matches the recomputed
    ''' check character. With pAccettaCodiciISS, a 7-digit code is also accepted. Every failure,
    ''' including exceptions from null input or from the Utils filter, yields False rather than an
    ''' exception.
    ''' </summary>
    Public Shared Function ValidaCodiceFiscale(ByVal pCodiceFiscale As String, ByVal pAccettaCodiciISS As Boolean) As Boolean


        Try
            InitHashTable()

            If pAccettaCodiciISS Then
                Try
                    ' Accepted only when the trimmed code is 7 characters long and filtering with
                    ' DistilDigit still leaves 7, meaning no character was dropped; anything else
                    ' falls through to the normal 16-character check.
                    If Trim(pCodiceFiscale).Length = 7 AndAlso (Utils.StringFilter(Trim(pCodiceFiscale), Utils.FilterType.DistilDigit, "")).Length = 7 Then
                        Return True
                    End If
                Catch ex As Exception
                    Return False
                End Try
            End If


            ' Whatever the DistilLetterAndDigit filter removes does not count toward the length of
            ' 16 checked next.
            pCodiceFiscale = pCodiceFiscale.Trim.ToUpper
            'Elimina eventuali spazi 
            pCodiceFiscale = Utils.StringFilter(pCodiceFiscale.Trim.ToUpper, Utils.FilterType.DistilLetterAndDigit, "")

            'controlla lunghezza
            If pCodiceFiscale.Length <> 16 Then Return False

            '(Le lettere sono dalla 1 alla 6 incluso) e ( 9, 12, 16 o lettere)
            Dim i As Integer
            ' Positions 1–6 hold the surname and name letters, so a digit here rejects the code.
            For i = 1 To 6
                If Not htCharOkPerLettere.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            Next
            ' Position 9 is the month letter and position 12 the first Belfiore character; both
            ' must be in A–Z.
            i = 9
            If Not htCharOkPerLettere.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            i = 12
            If Not htCharOkPerLettere.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            ' Position 16 is the check character; only its class is tested here, and its value is
            ' verified at the end.
            i = 16
            If Not htCharOkPerLettere.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False

            'Devono essere solo numeri (7, 8, 10, 11, 13, 14 e 15 (incluso) devono essere solo numeri)
            i = 7
            ' The year (7–8), day (10–11) and Belfiore digits (13–15) each accept a digit or an
            ' omocodia letter L–V.
            If Not htCharOkPerNumeri.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            i = 8
            If Not htCharOkPerNumeri.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            i = 10
            If Not htCharOkPerNumeri.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            i = 11
            If Not htCharOkPerNumeri.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            i = 13
            If Not htCharOkPerNumeri.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            i = 14
            If Not htCharOkPerNumeri.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False
            i = 15
            If Not htCharOkPerNumeri.ContainsKey(pCodiceFiscale.Chars(i - 1)) Then Return False

            ' Chars(15) is the 16th character; the check routine reads only the first 15, so
            ' passing the full code is fine.
            Return (pCodiceFiscale.Chars(15) = CalcolaCarattereDiControllo(pCodiceFiscale))
        Catch ex As Exception
            ' Any lookup or indexing exception is reported as an invalid code.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sums the table values of the first 15 characters, taking odd positions from
    ''' htLetterePosDispari and even ones from htLetterePosPari, then maps the sum Mod 26 to a
    ''' letter. A 16th character, if present, is ignored. Example: a sum of 53 gives 53 Mod 26 = 1,
    ''' which is "B".
    ''' </summary>
    Public Shared Function CalcolaCarattereDiControllo(ByVal pCodiceFiscale As String) As Char
        InitHashTable()

        pCodiceFiscale = pCodiceFiscale.ToUpper
        ' Any length other than 15 or 16 throws ArgumentException, because the loops index up to
        ' position 15.
        If pCodiceFiscale.Length <> 16 And pCodiceFiscale.Length <> 15 Then Throw New ArgumentException("Passare un CF con o senza carattere di controllo, la lunghezza deve essere di 15 o 16 caratteri, CF = " & pCodiceFiscale, "pCodiceFiscale")
        pCodiceFiscale = pCodiceFiscale.ToUpper

        ' i is a 1-based position; Chars(i - 1) converts it to the 0-based index.
        Dim i As Integer
        ' A character missing from a table, such as punctuation, returns Nothing from the
        ' Hashtable; CInt turns that into 0, so it adds nothing to the sum instead of throwing.
        Dim stTot As Integer
        Dim nModulo As Integer = 0

        'Carattere di controllo:
        'Il 16° carattere di controllo viene calcolato sulla base degli altri 15 caratteri, operando in questo modo:
        '1) se il carattere si trova in posizione pari si usa la seguente tabella :
        '0   A 1   B 2   C 3   D 4   E 5   F 6   G 7   H 8   I 9   J
        '10   K 11   L 12   M 13   N 14   O 15   P 16   Q 17   R 18   S 19   T
        '20   U 21   V 22   W 23   X 24   Y 25   Z
        '2) se il carattere si trova in posizione dispari si usa la seguente tabella :
        '0   A 1   B 2   C 3   D 4   E 5   F 6   G 7   H 8   I 9   J
        '10   K 11   L 12   M 13   N 14   O 15   P 16   Q 17   R 18   S 19   T
        '20   U 21   V 22   W 23   X 24   Y 25   Z
        '0   A 1   0 2   5 3   7 4   9 5   13 6   15 7   17 8   19 9   21
        '10   1 11   0 12   5 13   7 14   9 15   13 16   15 17   17 18   19 19   21
        '20   2 21   4 22   18 23   20 24   11 25   3 26   6 27   8 28   12 29   14
        '30   16 31   10 32   22 33   25 34   24 35   23

        'la somma dei valori ottenuti viene divisa per 26; il carattere di controllo corrisponde al resto della divisione.


        For i = 1 To 15 Step 2
            'Dispari
            stTot += CInt(htLetterePosDispari(pCodiceFiscale.Chars(i - 1)))
        Next

        ' Positions 2 to 14 give seven even positions, which follow the eight odd ones (1 to 15)
        ' summed in the loop above.
        For i = 2 To 14 Step 2
            'Pari
            stTot += CInt(htLetterePosPari(pCodiceFiscale.Chars(i - 1)))
        Next

        'Modulo
        nModulo = stTot Mod (26)

        'modulo è direttamente il value da cercare in htCharDiControllo
        Return CType(htCharDiControllo(nModulo), Char)

    End Function

    ''' <summary>
    ''' Returns "M" or "F" from the day field in characters 10–11: female codes store day + 40, so a
    ''' decoded value of 40 or more means "F". Validation is optional; without it, input shorter
    ''' than 11 characters throws on indexing.
    ''' </summary>
    Public Shared Function GetSesso(ByVal pCodiceFiscale As String, ByVal pValidaCodiceFiscale As Boolean) As String
        InitHashTable()

        Dim stRet As String = ""

        If pValidaCodiceFiscale Then
            If Not ValidaCodiceFiscale(pCodiceFiscale, False) Then
                Throw New Exception("ERRORE: Tentativo di estrapolare il sesso da un codice fiscale sbagliato. CF=" & pCodiceFiscale)
            End If
        End If

        ' The omocodia table decodes both digits and L–V letters, so an omocodia day such as "4R"
        ' decodes to 4 * 10 + 5 = 45 and gives "F".
        pCodiceFiscale = pCodiceFiscale.ToUpper

        'Sostituire le stringhe con i caratteri corrispondenti a dei numeri, se presenti.
        'L'operazione viene effettuata solo sui caratteri corrispondenti al nome, cognome e mese di nascita e giorno di nascita, in quanto sono questi che possono subire l'omocodia
        Dim nGiorno As Integer = CInt(htOmocodiaSubstitutionTable(pCodiceFiscale.Chars(9))) * 10 + CInt(htOmocodiaSubstitutionTable(pCodiceFiscale.Chars(10)))

        ' Example: "05" decodes to 5, giving "M"; "45" decodes to 45, giving "F".
        If nGiorno < 40 Then
            stRet = "M"
        Else
            stRet = "F"
        End If

        Return stRet

    End Function

    ''' <summary>
    ''' Defaults: the century is inferred automatically, the minimum age is 20, the maximum age is
    ''' 105, and ambiguous cases resolve to 20xx.
    ''' </summary>
    Public Shared Function GetDataNascita(ByVal pCodiceFiscale As String, ByVal pValidaCodiceFiscale As Boolean) As Date
        Return GetDataNascita(pCodiceFiscale, pValidaCodiceFiscale, enDeterminazioneAnnoDiNascita.Automatico, 20, 105, enDeterminazioneAnnoDiNascitaAmbiguita.Forza_20xx)
    End Function

    ''' <summary>
    ''' Same as the overload above, but with caller-supplied age limits.
    ''' </summary>
    Public Shared Function GetDataNascita(ByVal pCodiceFiscale As String, ByVal pValidaCodiceFiscale As Boolean, ByVal pEtaMinima As Integer, ByVal pEtaMassima As Integer) As Date
        Return GetDataNascita(pCodiceFiscale, pValidaCodiceFiscale, enDeterminazioneAnnoDiNascita.Automatico, pEtaMinima, pEtaMassima, enDeterminazioneAnnoDiNascitaAmbiguita.Forza_20xx)
    End Function

    ''' <summary>
    ''' Decodes the day, month and two-digit year from positions 10–11, 9 and 7–8, then picks the
    ''' century according to pDeterminazioneSecoloNascita. The Date constructor at the end throws
    ''' ArgumentOutOfRangeException when the fields don't form a real date, for instance an unknown
    ''' month letter, which decodes to 0.
    ''' </summary>
    Public Shared Function GetDataNascita(ByVal pCodiceFiscale As String, ByVal pValidaCodiceFiscale As Boolean, ByVal pDeterminazioneSecoloNascita As enDeterminazioneAnnoDiNascita, ByVal pEtaMinima As Integer, ByVal pEtaMassima As Integer, ByVal pSecoloNascitaPerAmbiguita As enDeterminazioneAnnoDiNascitaAmbiguita) As Date
        InitHashTable()

        If pValidaCodiceFiscale Then
            If Not ValidaCodiceFiscale(pCodiceFiscale, False) Then
                Throw New Exception("ERRORE: Tentativo di estrapolare la data di nascita da un codice fiscale sbagliato. CF=" & pCodiceFiscale)
            End If
        End If

        pCodiceFiscale = pCodiceFiscale.ToUpper

        'Numero che rappresenta il giorno del mese 
        'Sostituire le stringhe con i caratteri corrispondenti a dei numeri, se presenti.
        'L'operazione viene effettuata solo sui caratteri corrispondenti al nome, cognome e mese di nascita e giorno di nascita, in quanto sono questi che possono subire l'omocodia
        Dim nGiorno As Integer = CInt(htOmocodiaSubstitutionTable(pCodiceFiscale.Chars(9))) * 10 + CInt(htOmocodiaSubstitutionTable(pCodiceFiscale.Chars(10)))
        ' Removes the +40 offset of female codes, so 45 becomes 5.
        If nGiorno > 40 Then nGiorno -= 40

        'Numero che rappresenta il mese
        Dim nMese As Integer = CInt(htMesiNascita(pCodiceFiscale.Chars(8)))

        'Numero rappresentante l'anno
        Dim nAnno As Integer = CInt(htOmocodiaSubstitutionTable(pCodiceFiscale.Chars(6))) * 10 + CInt(htOmocodiaSubstitutionTable(pCodiceFiscale.Chars(7)))
        ' Forza_19xx and Forza_20xx ignore both the age limits and the ambiguity setting.
        Select Case pDeterminazioneSecoloNascita
            Case enDeterminazioneAnnoDiNascita.Forza_19xx
                ' Forza 19xx
                nAnno += 1900
            Case enDeterminazioneAnnoDiNascita.Forza_20xx
                ' Forza 20xx
                nAnno += 2000
            ' If 20YY lies in the future, the year is 19YY. Otherwise, a 20YY birth younger than
            ' pEtaMinima means 19YY, a 19YY birth older than pEtaMassima means 20YY, and only when
            ' both centuries fit the range does pSecoloNascitaPerAmbiguita decide. Ages here are
            ' compared by calendar year only. Example with limits 20 and 105: digits 90 give 2090,
            ' which lies in the future, so 1990.
            Case enDeterminazioneAnnoDiNascita.Automatico
                ' And binds tighter than OrElse, so this reads: a year later than the current one,
                ' or the current year with a later month, or the current year and month with a
                ' later day.
                If nAnno + 2000 > Now.Year OrElse nAnno + 2000 = Now.Year And nMese > Now.Month OrElse nAnno + 2000 = Now.Year And nMese = Now.Month And nGiorno > Now.Day Then
                    ' Codici fiscali che scadono nel futuro sono del secolo passato!
                    ' Essendo il codice fiscale un identificativo non ha senso farlo scadere prima di ora, quindi
                    ' i codicefiscali che hanno data di validità superiore alla data attuale, sono sicuramente del secolo passato
                    nAnno += 1900
                Else
                    ' Il codice fiscale è scaduto, è possibile sapere con certezza il secolo
                    ' Se il codice fiscale non è scaduto allora è ambiguo, quindi farà ipotesi sulla base di età minima e massima
                    If Now.Year - (nAnno + 2000) < pEtaMinima Then
                        ' Codice che non scade | Età sotto età minima | Quindi secolo '900
                        nAnno += 1900
                    ElseIf Now.Year - (nAnno + 1900) > pEtaMassima Then
                        ' Codice che non scade | Età sopra età massima | Quindi secolo 2000
                        nAnno += 2000
                    Else
                        ' Codice che non scade | Età tra età minima e massima | Secolo ambiguo

                        Select Case pSecoloNascitaPerAmbiguita
                            Case enDeterminazioneAnnoDiNascitaAmbiguita.Forza_19xx
                                nAnno += 1900

                            Case enDeterminazioneAnnoDiNascitaAmbiguita.Forza_20xx
                                nAnno += 2000

                        End Select

                    End If
                End If

        End Select

        Dim dblDate As Date = New Date(nAnno, nMese, nGiorno)

        Return dblDate

    End Function


    ''' <summary>
    ''' Builds the code from 3 surname letters, 3 name letters, the 5-character date/sex block and
    ''' the 4-character Belfiore code, 15 characters in all, then adds the check character to make
    ''' 16. Bad arguments throw ArgumentException before anything is built. If the finished code
    ''' fails validation, an Exception is thrown.
    ''' </summary>
    Public Shared Function CalcolaCodiceFiscale(ByVal pCognome As String, ByVal pNome As String, ByVal pDataNascita As Date, ByVal pSesso As String, ByVal pCodiceBelfioreComuneNascita As String) As String
        InitHashTable()

        pCognome = pCognome.Trim.ToUpper
        pNome = pNome.Trim.ToUpper
        pSesso = pSesso.Trim.ToUpper

        Dim stCodiceFiscale As String
        Dim stBelfiore As String = pCodiceBelfioreComuneNascita.Trim.ToUpper

        'Elimina eventuali spazi 
        stBelfiore = Utils.StringFilter(stBelfiore, Utils.FilterType.DistilLetterAndDigit, "")

        ' Births before 1890 or after the current moment are rejected; the lower bound also keeps
        ' the year four digits long for the two-digit slice taken in GeneraBloccoDataNascita.
        If pDataNascita < New Date(1890, 1, 1) OrElse pDataNascita > Now Then Throw New ArgumentException("E' necessario specificare una data di nascita sensata, pDataNascita = " & pDataNascita.ToShortDateString, "pDataNascita")
        If pCognome.Length = 0 Then Throw New ArgumentException("E' necessario specificare un Cognome", "pCognome")
        If pNome.Length = 0 Then Throw New ArgumentException("E' necessario specificare un Nome", "pNome")
        ' pSesso was uppercased above, so only "M" or "F" of length 1 passes.
        If pSesso.Length <> 1 OrElse (pSesso <> "M" AndAlso pSesso <> "F") Then Throw New ArgumentException("Codice sesso non valido (M/F), pSex = '" & pSesso & "'")
        ' Checked on the filtered value: the Belfiore code must be one letter followed by three
        ' digits.
        If stBelfiore.Length <> 4 Then Throw New ArgumentException("Codice Belfiore del comune di nascita non valido (deve essere lungo 4 caratteri), pCodiceBelfioreComuneNascita / stBelfiore = '" & pCodiceBelfioreComuneNascita & "' / '" & stBelfiore & "'")
        If Utils.StringFilter(stBelfiore.Substring(0, 1), Utils.FilterType.DistilLetter, "").Length <> 1 Then Throw New ArgumentException("Codice Belfiore del comune di nascita non valido (deve essere lungo 4 caratteri, il primo carattere deve essere una lettera), pCodiceBelfioreComuneNascita / stBelfiore = '" & pCodiceBelfioreComuneNascita & "' / '" & stBelfiore & "'")
        If Utils.StringFilter(stBelfiore.Substring(1, 3), Utils.FilterType.DistilDigit, "").Length <> 3 Then Throw New ArgumentException("Codice Belfiore del comune di nascita non valido (deve essere lungo 4 caratteri, il primo carattere deve essere una lettera, i restatnti 3 caratteri devono essere delle cifre), pCodiceBelfioreComuneNascita / stBelfiore = '" & pCodiceBelfioreComuneNascita & "' / '" & stBelfiore & "'")

        ' The order matters: the check character is computed over exactly these 15 characters in
        ' this layout, and ValidaCodiceFiscale expects letters and digits at these positions.
        stCodiceFiscale = EstraiLettereCognome(pCognome) & _
                          EstraiLettereNome(pNome) & _
                          GeneraBloccoDataNascita(pDataNascita, pSesso) & _
                          stBelfiore

        stCodiceFiscale &= CalcolaCarattereDiControllo(stCodiceFiscale)

        ' Every piece is already upper case here, so this only keeps the returned code uniform.
        stCodiceFiscale = stCodiceFiscale.ToUpper

        ' Re-validation applies the same per-position tables and recomputes the check character,
        ' so a block that breaks the position rules ends here as an Exception.
        If Not ValidaCodiceFiscale(stCodiceFiscale, False) Then
            Throw New Exception("ERRORE IMPREVISTO NELLA GENERAZIONE DEL CODICE FISCALE! Codice fiscale generato non valido, CF=" & stCodiceFiscale & " , Carattere di controllo previsto = " & CalcolaCarattereDiControllo(stCodiceFiscale))
        End If

        Return stCodiceFiscale

    End Function

#Region " *** ESTRAI LETTERE COGNOME *** "

    ''' <summary>
    ''' Surname block: the consonants in order, then the vowels if there are fewer than three
    ''' consonants, padded with X to 3 characters. Examples: "ROSSI" gives "RSS"; "FO" gives "F" +
    ''' "O" + "X" = "FOX".
    ''' </summary>
    Private Shared Function EstraiLettereCognome(ByVal pCognome As String) As String

        Dim stLn As String
        Dim stRet As String

        pCognome = pCognome.ToUpper

        stLn = DistillaConsonanti(pCognome)

        ' With three or more consonants, only the first three are used and the vowels are ignored.
        If stLn.Length >= 3 Then
            stRet = Left$(stLn, 3)
        Else
            stLn &= DistillaVocali(pCognome)
            If stLn.Length >= 3 Then
                stRet = Left$(stLn, 3)
            Else
                ' Padding applies only to very short surnames; for example, "O" gives "OXX".
                stRet = Left$(stLn & "XXX", 3)
            End If
        End If

        Return stRet

    End Function

    ''' <summary>
    ''' Name block: like the surname, except that four or more consonants yield the 1st, 3rd and
    ''' 4th. Example: "GIANFRANCO" has consonants GNFRNC, giving G + FR = "GFR"; "LUCA" gives LC +
    ''' UA, cut to "LCU".
    ''' </summary>
    Private Shared Function EstraiLettereNome(ByVal pNome As String) As String

        Dim stRes As String
        Dim stLn As String = ""

        pNome = pNome.ToUpper

        stLn = DistillaConsonanti(pNome)


        If stLn.Length >= 4 Then
            ' Substring(2, 2) takes the 3rd and 4th consonants (0-based indexes 2 and 3), skipping
            ' the 2nd.
            stLn = Left$(stLn, 1) & stLn.Substring(2, 2)
            stRes = stLn
        ElseIf stLn.Length = 3 Then
            stRes = stLn
        Else
            ' With fewer than three consonants, the vowels are appended after them before cutting
            ' or padding.
            stLn &= DistillaVocali(pNome)
            If stLn.Length >= 3 Then
                stRes = Left$(stLn, 3)
            Else
                stRes = Left$(stLn & "XXX", 3)
            End If
        End If

        Return stRes

    End Function

    ''' <summary>
    ''' Produces five characters: the last two year digits, the month letter and a two-digit day.
    ''' Example: year 1985, month 3, day 7, male gives "85" + "C" + "07" = "85C07".
    ''' </summary>
    Private Shared Function GeneraBloccoDataNascita(ByVal pData As Date, ByVal pSex As String) As String

        Dim stRet As String

        Dim stYear As String
        Dim stMonth As String
        Dim stDay As String

        stYear = Microsoft.VisualBasic.Right(pData.Year.ToString(), 2)

        stMonth = GetLetteraMeseNascita(pData.Month)

        If pSex.ToUpper() = "F" Then
            ' Female codes add 40 to the day, so day 7 becomes "47"; GetSesso reads that back as
            ' "F", and GetDataNascita reduces it to 7.
            stDay = (pData.Day + 40).ToString().PadLeft(2, "0"c)
        Else
            ' PadLeft keeps the day at two characters, so day 7 becomes "07".
            stDay = pData.Day.ToString().PadLeft(2, "0"c)
        End If

        stRet = stYear & stMonth & stDay

        Return stRet

    End Function

    ''' <summary>
    ''' Maps 1–12 to the same twelve letters that htMesiNascita decodes, e.g. 6 gives "H"; any other
    ''' value throws ArgumentException.
    ''' </summary>
    Private Shared Function GetLetteraMeseNascita(ByVal pMese As Integer) As String
        Dim stRet As String = ""

        Dim mesi As String() = {"A", "B", "C", "D", "E", "H", "L", "M", "P", "R", "S", "T"}

        If pMese >= 1 And pMese <= 12 Then
            stRet = mesi(pMese - 1)
        Else
            Throw New ArgumentException("Mese non valido = " & pMese, "pMese")
        End If
        Return stRet
    End Function

    Private Shared Function DistillaConsonanti(ByVal pString As String) As String
        ' Y, W, J, K and X are in the consonant list here.
        Return Utils.StringFilter(pString, Utils.FilterType.DistilCustomCharArray, "BCDFGHJKLMNPQRSTVWXYZ")
    End Function

    Private Shared Function DistillaVocali(ByVal pString As String) As String
        ' The list holds only the five plain vowels; accented letters are in neither list.
        Return Utils.StringFilter(pString, Utils.FilterType.DistilCustomCharArray, "AEIOU")
    End Function

#End Region

End Class
