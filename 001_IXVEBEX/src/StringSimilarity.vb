' Decides whether two event titles are similar by normalising both and combining two scores.
' Titles are lower-cased and stripped of punctuation and common Italian articles and prepositions.
' They are then scored with a Levenshtein distance scaled by the longer length and with a
' letter-pair overlap score. TitoliEventoSimili checks both scores against one of three threshold
' sets chosen by enSimilaritaTitoli; all scoring functions are shared and keep no state.
Option Compare Text
#Region "Option ..."

Option Explicit On
Option Strict On
Imports System.Text

#End Region

Public Class StringSimilarity

#Region " tabelle di sostituzione "

    ' ATTENZIONE: RIMANERE ALLINEATO CON IL PROGETTO STRINGSIMILARITY
    Private Shared listRemoveSt As New List(Of String) From {"-", """", " & ", "(", ")", ",", "'", ".", ":", "_", "|", " alla ", " alle ", " all ", " al ", " ai ", " a ", " con ", " dagli ", " dalla ", " dalle ", " dall ", " dal ", " da ", " degli ", " dei ", " della ", " delle ", " dello ", " dell ", " del ", " di ", " d ", " e ", " è ", " ed ", " gli ", " i ", " il ", " la ", " le ", " lo ", " l ", " negli ", " nei ", " nella ", " nelle ", " nello ", " nell ", " nel ", " o ", " per ", " sugli ", " sui ", " sulla ", " sulle ", " sull ", " sul ", " una ", " un "}

#End Region

#Region "Compare "

    ' NUOVA IMPLEMENTAZIONE:
    Public Shared Function TitoliEventoSimili(ByVal pTitolo1 As String, ByVal pTitolo2 As String, ByVal pTipoConfronto As enSimilaritaTitoli) As Boolean
        pTitolo1 = TogliArticoloiEpunteggiatura(ISIVarie.NullToString(pTitolo1, ""))
        pTitolo2 = TogliArticoloiEpunteggiatura(ISIVarie.NullToString(pTitolo2, ""))

        Dim MaxLenScore As Double = LevMaxCompare(pTitolo1, pTitolo2)
        Dim SAM As Double = SAMcompare(pTitolo1, pTitolo2)

        If pTipoConfronto = enSimilaritaTitoli.eSimili Then
            ' And binds tighter than OrElse, so each line is three alternative pairs of limits
            ' where a higher SAM allows a lower MaxLenScore; for example, SAM 0.7 with MaxLenScore
            ' 0.5 passes eSimili and eAbbastanzaSimili through their third pair but fails every
            ' eMoltoSimili pair.
            Return SAM >= 0.9 And MaxLenScore >= 0.4 OrElse SAM >= 0.85 And MaxLenScore >= 0.45 OrElse SAM >= 0.64 And MaxLenScore >= 0.5
        ElseIf pTipoConfronto = enSimilaritaTitoli.eMoltoSimili Then
            Return SAM >= 0.975 And MaxLenScore >= 0.6 OrElse SAM >= 0.925 And MaxLenScore >= 0.65 OrElse SAM >= 0.8 And MaxLenScore >= 0.7
        ElseIf pTipoConfronto = enSimilaritaTitoli.eAbbastanzaSimili Then
            Return SAM >= 0.8 And MaxLenScore >= 0.35 OrElse SAM >= 0.75 And MaxLenScore >= 0.4 OrElse SAM >= 0.55 And MaxLenScore >= 0.45
        Else
            Throw New Exception("pTipoConfronto non supportato = " & pTipoConfronto.ToString)
        End If

    End Function

    Private Shared Function TogliArticoloiEpunteggiatura(ByVal pString As String) As String
        Dim str = New StringBuilder(pString.ToLower)

        ' Word entries are padded with spaces, so they are removed only when surrounded by spaces
        ' and an article at the very start or end stays, as "la" does in "la traviata"; each match
        ' becomes a space so neighbouring words do not merge.
        For Each i In listRemoveSt
            str.Replace(i, " ")
        Next

        ' Runs of spaces shrink from the longest pattern to the shortest, one pass each; for
        ' example, seven spaces become two after the six-space replacement and one after the
        ' two-space replacement.
        str.Replace("      ", " ") : str.Replace("     ", " ") : str.Replace("    ", " ") : str.Replace("   ", " ") : str.Replace("  ", " ")

        Return str.ToString()
    End Function

    ' SIMILARITA' FRA STRINGHE : confronta le coppie di lettere delle due stringhe, per poi restituire un punteggio di similarità (forse funziona meglio su stringhe lunghe)
    Public Shared Function SAMcompare(ByVal str1 As String, ByVal str2 As String) As Double
        Return StrikeAMatchCompare.CompareStrings(str1, str2)
    End Function

    ' DISTANZA RAPPORTATA ALLA LUNGHEZZA DELLA STRINGA PIU GRANDE (1 = 100% perfetto, 0 nessuna corrispondenza)
    Public Shared Function LevMaxCompare(ByVal str1 As String, ByVal str2 As String) As Double
        Dim dist As Integer = LEVcompare(str1, str2)
        ' For example, "gatto" against "gatti" has distance 1 and longer length 5, giving 0.8;
        ' with two empty strings the division is 0/0 and yields NaN, which fails every threshold
        ' in TitoliEventoSimili.
        Return 1.0 - dist / CInt(IIf(str1.Length > str2.Length, str1.Length, str2.Length))
    End Function

    ' 0 è il migliore, piu si distanziano le stringhe piu sale
    Public Shared Function LEVcompare(ByVal str1 As String, ByVal str2 As String) As Integer
        Dim n As Integer = str1.Length
        Dim m As Integer = str2.Length

        Dim d(n + 1, m + 1) As Integer

        ' An empty side needs one insertion per character of the other, so the distance is simply
        ' the other's length.
        If n = 0 Then Return m
        If m = 0 Then Return n

        Dim i As Integer = 0

        While i <= n
            d(i, 0) = i
            i += 1
        End While

        Dim j As Integer = 0

        While j <= m
            d(0, j) = j
            j += 1
        End While

        i = 1

        Dim c As Integer

        While i <= n
            j = 1

            While j <= m
                If str2.Chars(j - 1) = str1.Chars(i - 1) Then
                    c = 0
                Else
                    c = 1
                End If
                ' Each cell takes the cheapest of deletion, insertion or substitution, which is
                ' free when the characters match; for example, "kitten" to "sitting" ends at 3.
                d(i, j) = System.Math.Min(System.Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + c)
                j += 1
            End While

            i += 1
        End While

        Return d(n, m)
    End Function

    Private Class StrikeAMatchCompare
        ''' <summary>
        ''' Scores twice the number of shared adjacent-letter pairs over the total pair count;
        ''' "FRANCE" (FR RA AN NC CE) and "FRENCH" (FR RE EN NC CH) share FR and NC, giving 2*2/10 =
        ''' 0.4.
        ''' </summary>
        Public Shared Function CompareStrings(ByVal str1 As String, ByVal str2 As String) As Double
            Dim pairs1 As List(Of String) = WordLetterPairs(str1.ToUpper())
            Dim pairs2 As List(Of String) = WordLetterPairs(str2.ToUpper())
            Dim intersection As Integer = 0
            Dim union As Integer = pairs1.Count + pairs2.Count
            Dim i As Integer

            For i = 0 To pairs1.Count - 1

                For j As Integer = 0 To pairs2.Count - 1

                    If pairs1(i) = pairs2(j) Then
                        intersection += 1
                        ' Removing the matched pair lets each pair of the second string match only
                        ' once, so repeated pairs are not over-counted; Exit For leaves before the
                        ' removal shifts the indexes.
                        pairs2.RemoveAt(j)

                        Exit For
                    End If
                Next
            Next

            ' If neither string yields a pair, because it is empty or has only one-letter words,
            ' union is 0 and the Double division gives NaN.
            Return (2.0 * intersection) / union
        End Function

        Private Shared Function WordLetterPairs(ByVal str As String) As List(Of String)
            Dim allPairs As New List(Of String)
            ' Splitting on single whitespace characters leaves empty entries for consecutive
            ' spaces, which are skipped below; pairs never span two words.
            Dim words As String() = System.Text.RegularExpressions.Regex.Split(str, "\s")

            For w = 0 To words.Length - 1

                If Not String.IsNullOrEmpty(words(w)) Then
                    Dim pairsInWord As String() = LetterPairs(words(w))

                    For p = 0 To pairsInWord.Length - 1
                        allPairs.Add(pairsInWord(p))
                    Next
                End If
            Next

            Return allPairs
        End Function

        Private Shared Function LetterPairs(ByVal str As String) As String()
            ' A one-letter word gives numPairs 0 and an empty array; empty words are filtered out
            ' before reaching here.
            Dim numPairs As Integer = str.Length - 1
            Dim pairs As String() = New String(numPairs - 1) {}

            For i As Integer = 0 To numPairs - 1
                pairs(i) = str.Substring(i, 2)
            Next

            Return pairs
        End Function

    End Class

#End Region

#Region "enSimilaritaTitoli"

    Public Enum enSimilaritaTitoli
        eSimili = 0
        eMoltoSimili = 1
        eAbbastanzaSimili = 2
    End Enum

#End Region

End Class
