' Turns a scanned identifier (a badge number, a fiscal code or a card code) into a person ID, a
' display name and a photo file name, and then decides which open lesson that person's attendance
' is recorded against. The three lookup functions read in-memory tables (TableBadges,
' TableCdMatrIDpersona, TablePersone), each under a SyncLock on the table, and return their
' results through ByRef parameters. AvviaProceduraIscrizionePersona takes those results and loads
' the person's existing EdizionePresenze rows for the lessons open now. From those rows and the
' person's subscriptions it saves a presence, asks the operator to pick a lesson, or reports an
' error, in each case by pushing a UIQueueData onto UIQueue. IsLezioneAperta keeps a stamped "now"
' in minutes for each calling thread, so the stamping call has to come before the time-window
' checks that rely on it.
Imports System.Data.OleDb
Imports System.Threading

Namespace Presenze.Rilevazione
    Partial Public Class frmRilevatore
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Controlla il Badge facendo ricerche anche sulla tabella delle matricole
        ''' </summary>
        Private Function GetIDPersonaAndImageName(ByVal NumeroBadge As Integer, _
                                            ByVal BadgeName As String, _
                                            ByRef RetIDPersonaFound As Boolean, _
                                            ByRef RetIDPersona As Integer, _
                                            ByRef RetNomePersona As String, _
                                            ByRef RetNomeImmagine As String) As Boolean
            ' Declared before the Try so the Catch block can put both candidate image names into
            ' the log; if the failure comes before they are assigned, VB concatenates the
            ' unassigned strings as empty text.
            Dim NomeImmagineCodiceMatricola As String
            Dim NomeImmagineIDPersona As String

            Try
                Dim Rows() As System.Data.DataRow
                ' The table is locked for the Select because it is shared, and a DataTable is not
                ' safe to read while another thread writes to it.
                SyncLock TableBadges
                    ' An unknown badge number gives no rows, and the matricola table is tried.
                    Rows = TableBadges.Select("Numero = " & NumeroBadge.ToString)
                End SyncLock
                ' The outputs are reset before any lookup, so a badge that matches nothing leaves
                ' IDPersona -1 and Found False even though the function still returns True.
                RetIDPersona = -1
                RetIDPersonaFound = False
                ' Only the first badge row is considered, and its IDPersona counts only if it is
                ' present, not DBNull and not empty text; if it fails any of these tests, the
                ' fallback table is used.
                If Rows.Length > 0 AndAlso Rows(0).Item("IDPersona") IsNot Nothing AndAlso Rows(0).Item("IDPersona").GetType IsNot GetType(System.DBNull) AndAlso Not Rows(0).Item("IDPersona").ToString = "" Then
                    ' CInt throws on non-numeric text, which sends control to the Catch and gives
                    ' a False result.
                    RetIDPersona = CInt(Rows(0).Item("IDPersona"))
                    RetIDPersonaFound = True
                Else
                    ' Only when there is no badge row or it has no usable IDPersona is the same
                    ' badge number looked up in TableCdMatrIDpersona.
                    Dim rowsIDPersona() As DataRow
                    SyncLock TableCdMatrIDpersona
                        rowsIDPersona = TableCdMatrIDpersona.Select("Numero = " & NumeroBadge.ToString)
                    End SyncLock
                    ' Again only the first matching row is used, and there is no DBNull test here:
                    ' CInt on a DBNull value throws, which ends in the Catch with a False return.
                    If rowsIDPersona.Length > 0 Then
                        RetIDPersona = CInt(rowsIDPersona(0).Item("IDPersona"))
                        RetIDPersonaFound = True
                    End If
                End If
                ' The ID-based photo name is the numeric ID plus ".jpg", so ID 123 gives
                ' "123.jpg"; with no ID the name is empty.
                If RetIDPersonaFound Then
                    NomeImmagineIDPersona = RetIDPersona.ToString & ".jpg"
                Else
                    NomeImmagineIDPersona = ""
                End If
                ' The matricola photo name always comes from the badge row, even when the ID came
                ' from TableCdMatrIDpersona: a cd_matr of 4521 gives "C4521.jpg", and no badge row
                ' gives an empty name.
                If Rows.Length > 0 AndAlso Rows(0).Item("cd_matr") IsNot Nothing AndAlso Rows(0).Item("cd_matr").GetType IsNot GetType(System.DBNull) AndAlso Not Rows(0).Item("cd_matr").ToString = "" Then
                    NomeImmagineCodiceMatricola = "C" & Rows(0).Item("cd_matr").ToString & ".jpg"
                Else
                    NomeImmagineCodiceMatricola = ""
                End If
                ' The matricola photo takes priority over the ID photo. The names are appended
                ' straight to FotoProfessionistiPath, so that path has to end with a separator. An
                ' empty candidate tests the folder path itself, and File.Exists returns False for
                ' a directory, so that candidate is skipped.
                If System.IO.File.Exists(FotoProfessionistiPath & NomeImmagineCodiceMatricola) Then
                    RetNomeImmagine = NomeImmagineCodiceMatricola
                ElseIf System.IO.File.Exists(FotoProfessionistiPath & NomeImmagineIDPersona) Then
                    RetNomeImmagine = NomeImmagineIDPersona
                Else
                    'Nome immagine sconosciuto
                    RetNomeImmagine = ""
                End If
                ' The display name starts empty and is filled from TablePersone only when an ID
                ' was resolved.
                RetNomePersona = ""
                If RetIDPersonaFound Then
                    SyncLock TablePersone
                        ' Rows is reused here; the badge row is no longer needed because cd_matr
                        ' has already been read from it.
                        Rows = TablePersone.Select("IDPersona = " & RetIDPersona)
                    End SyncLock
                    ' The name is "Cognome Nome" from the first matching row, with the surname
                    ' first; a row whose two name fields are empty still yields a single space
                    ' rather than empty text.
                    If Rows.Length >= 1 Then
                        RetNomePersona = Rows(0).Item("Cognome").ToString & " " & Rows(0).Item("Nome").ToString
                    End If
                End If
                ' BadgeName stands in whenever no ID was found or the ID has no row in
                ' TablePersone.
                If RetNomePersona = "" Then RetNomePersona = BadgeName
                ' True means only that the lookup finished without an exception; callers must read
                ' RetIDPersonaFound to know whether a person was matched.
                GetIDPersonaAndImageName = True
            Catch ex As Exception
                ' The log records the inputs and whatever the outputs and image names held at the
                ' moment of failure, which may be partly assigned.
                IXVEBEX.ErrorLog.Log("Errore GetIDPersonaAndImageName ", ex, False, "NumeroBadge=" & NumeroBadge & "BadgeName=" & BadgeName & _
                                 " RetIDPersonaFound=" & RetIDPersonaFound & _
                                 " RetIDPersona=" & RetIDPersona & _
                                 " NomeImmagineIDPersona=" & NomeImmagineIDPersona & _
                                 " NomeImmagineCdMatr=" & NomeImmagineCodiceMatricola, True, True, False)
                ' False is returned only after an exception; the ByRef outputs may then be left in
                ' a half-set state.
                GetIDPersonaAndImageName = False
            End Try
        End Function

        ''' <summary>
        ''' Resolves a person from a fiscal code through TablePersone alone. Unlike the badge
        ''' lookup, it has no matricola photo, takes the name from the same row, and requires
        ''' exactly one matching row.
        ''' </summary>
        Private Function GetIDPersonaAndImageNameFromCF(ByVal CodFisc As String, _
                                               ByVal BadgeName As String, _
                                               ByVal CodiceFiscaleLettoDaTesserinoSanitario As Boolean, _
                                               ByRef RetIDPersonaFound As Boolean, _
                                               ByRef RetIDPersona As Integer, _
                                               ByRef RetNomePersona As String, _
                                               ByRef RetNomeImmagine As String) As Boolean
            ' Declared outside the Try so the Catch can log it.
            Dim NomeImmagineIDPersona As String

            Try
                Dim Rows() As DataRow
                ' When the code was read from a health card and
                ' DontReadTesserinoSanitarioInterniSenzaBadge(False) returns True, people flagged
                ' InternoSenzaBadgeStampato are filtered out. The plain And evaluates both
                ' operands, so that function is called on every lookup.
                If CodiceFiscaleLettoDaTesserinoSanitario And (DontReadTesserinoSanitarioInterniSenzaBadge(False)) Then
                    SyncLock TablePersone
                        ' The fiscal code is placed between single quotes inside the DataTable
                        ' filter expression.
                        Rows = TablePersone.Select("CodiceFiscale = '" & CodFisc & "'  AND  InternoSenzaBadgeStampato = False ")
                    End SyncLock
                Else
                    SyncLock TablePersone
                        Rows = TablePersone.Select("CodiceFiscale = '" & CodFisc & "'")
                    End SyncLock
                End If
                RetIDPersona = -1
                RetIDPersonaFound = False

                ' Exactly one match is required: zero rows and two people sharing the same fiscal
                ' code both leave the person not found, and the name then falls back to BadgeName.
                If Rows.Length = 1 AndAlso Not IsNothing(Rows(0).Item("IDPersona")) AndAlso Not IsDBNull(Rows(0).Item("IDPersona")) AndAlso Not Rows(0).Item("IDPersona").ToString.Equals("") Then
                    ' Assigning the Object item straight to an Integer relies on VB's implicit
                    ' conversion; a non-numeric value throws into the Catch.
                    RetIDPersona = Rows(0).Item("IDPersona")
                    RetIDPersonaFound = True
                End If
                If RetIDPersonaFound Then
                    NomeImmagineIDPersona = RetIDPersona.ToString & ".jpg"
                Else
                    NomeImmagineIDPersona = ""
                End If
                ' Only the ID-based photo is tried; an empty name tests the folder itself, which
                ' File.Exists reports as absent.
                If System.IO.File.Exists(FotoProfessionistiPath & NomeImmagineIDPersona) Then
                    RetNomeImmagine = NomeImmagineIDPersona
                Else
                    'Nome immagine sconosciuto
                    RetNomeImmagine = ""
                End If
                RetNomePersona = ""
                If RetIDPersonaFound Then
                    ' The name comes from the same single row already selected, so no second
                    ' lookup is needed.
                    RetNomePersona = Rows(0).Item("Cognome").ToString & " " & Rows(0).Item("Nome").ToString
                Else
                    RetNomePersona = BadgeName
                End If
                ' Any run without an exception returns True, whether or not a person was found.
                Return True
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore GetIDPersonaAndImageNameFromCF ", ex, False, "CodiceFiscale=" & CodFisc & _
                                                                                        "BadgeName=" & BadgeName & _
                                 " RetIDPersonaFound=" & RetIDPersonaFound & _
                                 " RetIDPersona=" & RetIDPersona & _
                                 " NomeImmagineIDPersona=" & NomeImmagineIDPersona, True, True, False)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Resolves a person from a card code through TablePersone, requiring exactly one match.
        ''' Unlike the other lookups, it returns the found flag itself and uses a fixed placeholder
        ''' name instead of a caller-supplied one.
        ''' </summary>
        Private Function GetIDPersonaAndImageNameFromCodiceTessera(ByVal CodiceTessera As String, _
                                                                    ByRef RetIDPersonaFound As Boolean, _
                                           ByRef RetIDPersona As Integer, _
                                           ByRef RetNomePersona As String, _
                                           ByRef RetNomeImmagine As String) As Boolean
            ' Declared outside the Try so the Catch can include it in the log.
            Dim NomeImmagineIDPersona As String

            Try
                Dim Rows() As DataRow
                SyncLock TablePersone
                    ' The card code is placed between single quotes inside the filter expression.
                    Rows = TablePersone.Select("CodiceTessera = '" & CodiceTessera & "'")
                End SyncLock
                RetIDPersona = -1
                RetIDPersonaFound = False
                ' Duplicate card codes, like a missing one, leave the person not found.
                If Rows.Length = 1 AndAlso Not IsNothing(Rows(0).Item("IDPersona")) AndAlso Not IsDBNull(Rows(0).Item("IDPersona")) AndAlso Not Rows(0).Item("IDPersona").ToString.Equals("") Then
                    RetIDPersona = Rows(0).Item("IDPersona")
                    RetIDPersonaFound = True
                End If
                If RetIDPersonaFound Then
                    NomeImmagineIDPersona = RetIDPersona.ToString & ".jpg"
                Else
                    NomeImmagineIDPersona = ""
                End If
                ' Only the ID photo is considered; with no ID the empty name never matches a file.
                If System.IO.File.Exists(FotoProfessionistiPath & NomeImmagineIDPersona) Then
                    RetNomeImmagine = NomeImmagineIDPersona
                Else
                    'Nome immagine sconosciuto
                    RetNomeImmagine = ""
                End If
                RetNomePersona = ""
                If RetIDPersonaFound Then
                    RetNomePersona = Rows(0).Item("Cognome").ToString & " " & Rows(0).Item("Nome").ToString
                Else
                    ' This fixed text is shown when the card code resolves to no single person.
                    RetNomePersona = "<nome professionista non trovato>"
                End If
                ' The result is the found flag, so a False return covers both "not found" and an
                ' exception; only the log tells the two apart.
                Return RetIDPersonaFound
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore GetIDPersonaAndImageNameFromCodiceTessera ", ex, False, "CodiceTessera=" & CodiceTessera & _
                                 " RetIDPersonaFound=" & RetIDPersonaFound & _
                                 " RetIDPersona=" & RetIDPersona & _
                                 " NomeImmagineIDPersona=" & NomeImmagineIDPersona, True, True, False)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Works out, for one identified person, which lesson to record against, using the lessons
        ''' open now, the person's existing presences in those lessons and their subscriptions. It
        ''' returns True once an outcome has been handled, including error panels, and False on an
        ''' exception or the E7 path.
        ''' </summary>
        Private Function AvviaProceduraIscrizionePersona(ByVal pnlPortaSender As pnlPorta, ByVal IDPersona As Integer, ByVal NomePersona As String, ByVal NomeImmagine As String) As Boolean
            Dim LezioniAperteOra() As EdizLez
            ' Starts at -1 and is overwritten before the Select that reads it, on the path that
            ' uses it.
            Dim NumeroLezioniIDPersonaIsIsriltta As Integer = -1
            ' One UIQueueData is filled and enqueued at most once per call, so each branch sets
            ' every field it needs on this same object.
            Dim uiAction As New UIQueueData

            Try
                Dim Rows() As System.Data.DataRow
                Dim sIDLezioni As String
                Dim TableEdizionePresenze As System.Data.DataTable
                Dim EdizPresenzeAdapter As OleDbDataAdapter

                'Verifica che l'evento sia iniziato...
                IsLezioneAperta(0, 0, True)
                ' The call just above stamps this thread's current minute with
                ' ImpostaEbloccaOraAdesso True; later IsLezioneAperta calls on this thread without
                ' that flag compare against the same minute, so every check in this run sees one
                ' consistent time.
                LezioniAperteOra = GetLezioniAperteOra()
                ' When no lesson is open, an error panel is queued and True is returned, because
                ' this counts as a handled outcome and not a failure.
                If IsNothing(LezioniAperteOra) OrElse LezioniAperteOra.Length = 0 Then
                    'Chiudo la procedura 
                    uiAction.flgAction = UIAction.uiUpdatePanel
                    uiAction.pnl = pnlPortaSender
                    uiAction.IDPersona = IDPersona
                    uiAction.NomePersona = NomePersona
                    uiAction.NomeImmagine = NomeImmagine
                    uiAction.pnlTitolo = "ERRORE: Nessun Evento disponibile! Nessuna Lezione Aperta!"
                    uiAction.SetPresenzaNonRegistrata()
                    uiAction.LezioniAgibili = Nothing
                    UIQueue.Enqueue(uiAction)
                    Return True
                End If
                'Ho trovato la persona...
                '   Mi vado a prendere tutte le presenze di questa persona riferite alle lezioni che sono aperte adesso...

                sIDLezioni = ""
                ' Builds the IN list: for open lessons 12 and 15 the loop yields " 12,  15, ", and
                ' trimming the last two characters leaves " 12,  15". The list is never empty,
                ' because the check above returns early when there are no open lessons.
                For i As Integer = 0 To LezioniAperteOra.Length - 1
                    sIDLezioni &= " " & LezioniAperteOra(i).IDLezione & ", "
                Next
                sIDLezioni = sIDLezioni.Substring(0, sIDLezioni.Length - 2)

                TableEdizionePresenze = New System.Data.DataTable
                EdizPresenzeAdapter = New OleDbDataAdapter

                Dim EdizPresenzeDbCmd As New OleDbCommand
                ' The shared connection object is locked so that only one thread at a time runs a
                ' command on it.
                SyncLock PresenzeDbISIConn.getConnection
                    EdizPresenzeDbCmd.Connection = PresenzeDbISIConn.getConnection
                    EdizPresenzeDbCmd.CommandType = CommandType.Text
                    ' Sorting newest Ora first, with ties broken by the highest
                    ' IDEdizionePresenze, makes row 0 the most recent presence in any open lesson.
                    EdizPresenzeDbCmd.CommandText = "SELECT IDPersona, IDLezione, Ora " & _
                                        " FROM EdizionePresenze " & _
                                        " WHERE IDPersona = " & IDPersona & _
                                        "  AND  IDLezione IN (" & sIDLezioni & ")" & _
                                        " ORDER BY EdizionePresenze.Ora DESC , EdizionePresenze.IDEdizionePresenze DESC"
                    EdizPresenzeAdapter.SelectCommand = EdizPresenzeDbCmd
                    ' Fill opens the connection when it is closed and closes it again afterwards,
                    ' so the lock covers the whole round trip.
                    EdizPresenzeAdapter.Fill(TableEdizionePresenze)
                    'Chiudo tutto e libero la memoria...
                    EdizPresenzeDbCmd.Dispose()
                    EdizPresenzeAdapter.Dispose()
                End SyncLock

                ' With no earlier presence in any open lesson, the choice depends on the person's
                ' subscriptions; otherwise it follows the last recorded lesson.
                If TableEdizionePresenze.Rows.Count = 0 Then
                    'Non e' ancora stato registrato nessun evento prima di questo, per questa persona
                    'Devo controllare se la persona e' iscritta ad qualche evento e vedere se e' in orario 
                    '   Supponendo che sia in orario (lo controlla l'IsLezioneAperta) e che non sia registrata
                    '   Le strada sono 3: 
                    '2)	se e' iscritta ad una lezione sola la registro senz'altro
                    '3)	se e' iscritta ad piu' lezioni va verificato in quale ora ci troviamo (questo controllo lo fa l'IsLezioneAperta), 
                    '   se e' aperta piu' di una lezione chiedo su quale lezione registrare l'utente
                    '   se e' aperta solo una lezione la registro senz'altra)

                    '   .0 - Stack1:= Cerco tutte le lezioni a cui sono iscritta in totale (senza controllare orario ecc)
                    '       n° Record = 0   ->      Procedo con la .1
                    '       n° Record = 1   ->      Procedo con la .2
                    '       n° Record  Maggiore di 1 ->      Procedo con la .3
                    SyncLock TableIscritti
                        'FILTRA LE PERSONE ISCRITTE CHE E' ISCRITTO SULLA tableIscritti Non serve che ci metta l'idpdelegato
                        Rows = TableIscritti.Select("IDPersona = " & IDPersona.ToString)
                    End SyncLock
                    If Rows.Length = 0 Then
                        'Non e' iscritta nessuna lezione per la persona
                        NumeroLezioniIDPersonaIsIsriltta = 0
                    Else
                        'Ha qualche lezione...
                        NumeroLezioniIDPersonaIsIsriltta = 0
                        ' Adds up, for each subscription row, how many lessons of that edition are
                        ' open now for that subscription type; for example, subscriptions with 1
                        ' and 0 open lessons give a total of 1.
                        For i As Integer = 0 To Rows.Length - 1 'IDPersona,IDEdizione,titolo,data
                            NumeroLezioniIDPersonaIsIsriltta += GetNumeroLezioniAperteOraIDEdizione(Rows(i).Item("IDEdizione"), GetTipoIscrizionePersona(Rows(i)))
                        Next
                    End If
                    ' The total picks the path: 0 falls back to lessons open to non-subscribed
                    ' participants, 1 records directly, and more than 1 asks the operator.
                    Select Case NumeroLezioniIDPersonaIsIsriltta
                        Case 0
                            'Verifico che la persona possa partecipare...
                            Select Case GetNumLezioniAperteOra(enTipoPartecipante.Non_Iscritto)
                                ' This is the count of open lessons that accept non-subscribed
                                ' participants. Zero shows a warning and saves nothing, and a
                                ' negative count matches no Case, so nothing is queued at all.
                                Case Is = 0
                                    'Non sono in programma Lezioni per i tipi utenti trovato...
                                    uiAction.flgAction = UIAction.uiUpdatePanel
                                    uiAction.pnl = pnlPortaSender
                                    uiAction.IDPersona = IDPersona
                                    uiAction.NomePersona = NomePersona
                                    uiAction.NomeImmagine = NomeImmagine
                                    uiAction.pnlTitolo = "ATTENZIONE: Nessun Evento disponibile!"
                                    uiAction.SetPresenzaNonRegistrata()
                                    uiAction.LezioniAgibili = Nothing
                                    UIQueue.Enqueue(uiAction)
                                Case Is = 1
                                    ' The list is read again and must contain exactly one lesson
                                    ' to agree with the count; any other length, or Nothing, is
                                    ' reported as E1 without saving.
                                    Dim LezioniAgibili() As EdizLez = GetLezioniAperteOraForTipoIscrizione(enTipoPartecipante.Non_Iscritto)
                                    If Not IsNothing(LezioniAgibili) AndAlso LezioniAgibili.Length = 1 Then
                                        'OK - Registro la presenza... 
                                        SalvaPresenza(LezioniAgibili(0).IDLezione, IDPersona)
                                        ' The presence has already been saved above, so this panel
                                        ' only confirms it.
                                        uiAction.flgAction = UIAction.uiUpdatePanel
                                        uiAction.pnl = pnlPortaSender
                                        uiAction.IDPersona = IDPersona
                                        uiAction.NomePersona = NomePersona
                                        uiAction.NomeImmagine = NomeImmagine
                                        uiAction.pnlTitolo = uiAction.NomePersona


                                        uiAction.pnlDesc = LezioniAgibili(0).TitoloEdizione & vbNewLine & LezioniAgibili(0).TitoloLezione & vbNewLine & "Strisciata Confermata!  -  ORE " & Now.ToLongTimeString
                                        uiAction.LezioniAgibili = Nothing
                                        uiAction.LogMessage = uiAction.NomePersona & " Strisciata Confermata (" & LezioniAgibili(0).TitoloEdizione & " - " & LezioniAgibili(0).TitoloLezione & " Ore " & Now.ToLongTimeString & ")"
                                        ' SetMsgToStatoPersona receives this uiAction before it is
                                        ' enqueued, so whatever it sets becomes part of the queued
                                        ' message.
                                        SetMsgToStatoPersona(IDPersona, LezioniAgibili(0).IDEdizione, LezioniAgibili(0).TipoEvento, uiAction)
                                        UIQueue.Enqueue(uiAction)

                                    Else
                                        'ERRORE... 
                                        uiAction.flgAction = UIAction.uiShowError
                                        uiAction.pnl = pnlPortaSender
                                        uiAction.IDPersona = IDPersona
                                        uiAction.NomePersona = NomePersona
                                        uiAction.NomeImmagine = NomeImmagine
                                        If Not IsNothing(LezioniAgibili) Then
                                            uiAction.pnlTitolo = "Errore E1! Incongruenza del numero di lezioni disponibili! " & LezioniAgibili.Length
                                        Else
                                            uiAction.pnlTitolo = "Errore E1! Incongruenza del numero di lezioni disponibili! nothing"
                                        End If
                                        uiAction.SetPresenzaNonRegistrata()
                                        uiAction.LezioniAgibili = Nothing
                                        UIQueue.Enqueue(uiAction)
                                    End If
                                ' With several eligible lessons nothing is saved here; the
                                ' uiAskUser action carries the list so the operator can choose.
                                Case Is > 1
                                    'Leggo la(e) lezione(i) e verifico il volume...
                                    Dim LezioniAgibili() As EdizLez = GetLezioniAperteOraForTipoIscrizione(enTipoPartecipante.Non_Iscritto)
                                    If Not IsNothing(LezioniAgibili) AndAlso LezioniAgibili.Length >= 1 Then
                                        uiAction.flgAction = UIAction.uiAskUser
                                        uiAction.pnl = pnlPortaSender
                                        uiAction.IDPersona = IDPersona
                                        uiAction.NomePersona = NomePersona
                                        uiAction.NomeImmagine = NomeImmagine
                                        uiAction.LezioniAgibili = LezioniAgibili
                                        uiAction.LogMessage = uiAction.NomePersona & "   RICHIESTA INFORMAZIONI ACCODATA!!!!"
                                        UIQueue.Enqueue(uiAction)
                                    Else
                                        'ERRORE... 
                                        uiAction.flgAction = UIAction.uiShowError
                                        uiAction.pnl = pnlPortaSender
                                        uiAction.IDPersona = IDPersona
                                        uiAction.NomePersona = NomePersona
                                        uiAction.NomeImmagine = NomeImmagine
                                        If Not IsNothing(LezioniAgibili) Then
                                            uiAction.pnlTitolo = "Errore E2! Incongruenza del numero di lezioni disponibili! " & LezioniAgibili.Length
                                        Else
                                            uiAction.pnlTitolo = "Errore E2! Incongruenza del numero di lezioni disponibili! nothing"
                                        End If
                                        uiAction.SetPresenzaNonRegistrata()
                                        uiAction.LezioniAgibili = Nothing
                                        UIQueue.Enqueue(uiAction)
                                    End If
                            End Select
                        ' A single subscribed lesson is open: GetLezioniApertePersonaIsIscritta
                        ' must return True (otherwise E4) and fill exactly one lesson (otherwise
                        ' E3) before the presence is saved.
                        Case Is = 1
                            'Verifico che la persona possa partecipare...
                            Dim LezioniAgibili() As EdizLez
                            If GetLezioniApertePersonaIsIscritta(IDPersona, LezioniAgibili) Then
                                If Not IsNothing(LezioniAgibili) AndAlso LezioniAgibili.Length = 1 Then
                                    'OK - Registro la presenza e abilito il pannello di conferma presenza...
                                    SalvaPresenza(LezioniAgibili(0).IDLezione, IDPersona)
                                    uiAction.flgAction = UIAction.uiUpdatePanel
                                    uiAction.pnl = pnlPortaSender
                                    uiAction.IDPersona = IDPersona
                                    uiAction.NomePersona = NomePersona
                                    uiAction.NomeImmagine = NomeImmagine
                                    uiAction.pnlTitolo = uiAction.NomePersona
                                    uiAction.pnlDesc = LezioniAgibili(0).TitoloEdizione & vbNewLine & LezioniAgibili(0).TitoloLezione & vbNewLine & "Strisciata Confermata!  -  ORE " & Now.ToLongTimeString
                                    uiAction.LezioniAgibili = Nothing
                                    uiAction.LogMessage = uiAction.NomePersona & " Strisciata Confermata (" & LezioniAgibili(0).TitoloEdizione & " - " & LezioniAgibili(0).TitoloLezione & " Ore " & Now.ToLongTimeString & ")"
                                    SetMsgToStatoPersona(IDPersona, LezioniAgibili(0).IDEdizione, LezioniAgibili(0).TipoEvento, uiAction)

                                    UIQueue.Enqueue(uiAction)
                                Else
                                    'ERRORE... 
                                    uiAction.flgAction = UIAction.uiShowError
                                    uiAction.pnl = pnlPortaSender
                                    uiAction.IDPersona = IDPersona
                                    uiAction.NomePersona = NomePersona
                                    uiAction.NomeImmagine = NomeImmagine
                                    If Not IsNothing(LezioniAgibili) Then
                                        uiAction.pnlTitolo = "Errore E3! Incongruenza del numero di lezioni disponibili! " & LezioniAgibili.Length
                                    Else
                                        uiAction.pnlTitolo = "Errore E3! Incongruenza del numero di lezioni disponibili! nothing"
                                    End If
                                    uiAction.SetPresenzaNonRegistrata()
                                    uiAction.LezioniAgibili = Nothing
                                    UIQueue.Enqueue(uiAction)
                                End If
                            Else
                                'ERRORE...
                                uiAction.flgAction = UIAction.uiShowError
                                uiAction.pnl = pnlPortaSender
                                uiAction.IDPersona = IDPersona
                                uiAction.NomePersona = NomePersona
                                uiAction.NomeImmagine = NomeImmagine
                                uiAction.pnlTitolo = "Errore E4! Incongruenza del numero di lezioni disponibili! false"
                                uiAction.SetPresenzaNonRegistrata()
                                uiAction.LezioniAgibili = Nothing
                                UIQueue.Enqueue(uiAction)
                            End If
                        ' Several subscribed lessons are open, so the person's open lessons are
                        ' handed to the operator; an empty or missing list is reported as E5.
                        Case Is > 1
                            'Leggo la(e) lezione(i) e verifico il volume...
                            Dim LezioniAgibili() As EdizLez = GetLezioniAperteIDPersona(IDPersona)
                            If Not IsNothing(LezioniAgibili) AndAlso LezioniAgibili.Length >= 1 Then
                                uiAction.flgAction = UIAction.uiAskUser
                                uiAction.pnl = pnlPortaSender
                                uiAction.IDPersona = IDPersona
                                uiAction.NomePersona = NomePersona
                                uiAction.NomeImmagine = NomeImmagine
                                uiAction.LezioniAgibili = LezioniAgibili
                                uiAction.LogMessage = uiAction.NomePersona & "   RICHIESTA INFORMAZIONI ACCODATA (Attendere...)!!!!"
                                UIQueue.Enqueue(uiAction)
                            Else
                                'ERRORE... 
                                uiAction.flgAction = UIAction.uiShowError
                                uiAction.pnl = pnlPortaSender
                                uiAction.IDPersona = IDPersona
                                uiAction.NomePersona = NomePersona
                                uiAction.NomeImmagine = NomeImmagine
                                If Not IsNothing(LezioniAgibili) Then
                                    uiAction.pnlTitolo = "Errore E5! Incongruenza del numero di lezioni disponibili! " & LezioniAgibili.Length
                                Else
                                    uiAction.pnlTitolo = "Errore E5! Incongruenza del numero di lezioni disponibili! nothing"
                                End If
                                uiAction.SetPresenzaNonRegistrata()
                                uiAction.LezioniAgibili = Nothing
                                UIQueue.Enqueue(uiAction)
                            End If
                    End Select
                Else
                    'All'interno della tabella ci sono record, devo prendere la lezione registrata l'ultima volta e sulla base di questa
                    'eseguire i controlli...
                    'Aprendo una sola lezione devo confermare senz'altro la presenza a livello logico...
                    Dim IDLezione As Integer = TableEdizionePresenze.Rows(0).Item("IDLezione")
                    ' Counts how many of the loaded rows belong to the last recorded lesson. Row 0
                    ' itself always matches, so the 0 branch (E6) is only a guard.
                    Dim numLezioniPresenziate As Integer = TableEdizionePresenze.Select("IDLezione = " & IDLezione).Length

                    ' One earlier row means this swipe is the second on that lesson and is saved
                    ' directly; two or more hand the decision to GetLezioniAgibiliIDPersona.
                    Select Case numLezioniPresenziate
                        Case Is = 0
                            'ERRORE... Anomalia del sistema...
                            uiAction.flgAction = UIAction.uiShowError
                            uiAction.pnl = pnlPortaSender
                            uiAction.IDPersona = IDPersona
                            uiAction.NomePersona = NomePersona
                            uiAction.NomeImmagine = NomeImmagine
                            uiAction.pnlTitolo = "Errore E6! Incongruenza del numero di strisciate!"
                            uiAction.SetPresenzaNonRegistrata()
                            uiAction.LezioniAgibili = Nothing
                            UIQueue.Enqueue(uiAction)
                            Return True
                        ' The lesson of the last presence is recorded again, with no check of its
                        ' subscription.
                        Case Is = 1
                            'OK - Registro la presenza...
                            SalvaPresenza(IDLezione, IDPersona)
                            uiAction.flgAction = UIAction.uiUpdatePanel
                            uiAction.pnl = pnlPortaSender
                            uiAction.IDPersona = IDPersona
                            uiAction.NomePersona = NomePersona
                            uiAction.NomeImmagine = NomeImmagine
                            uiAction.pnlTitolo = uiAction.NomePersona
                            Dim TitoloEdizione As String = ""
                            Dim TitoloLezione As String = ""
                            ' The titles are looked up in m_LezioniAbilitate under its SyncRoot.
                            ' If no entry matches, pnlDesc is left unset and the log shows empty
                            ' titles. If several entries share the ID, the last one wins and
                            ' SetMsgToStatoPersona runs once for each.
                            SyncLock m_LezioniAbilitate.SyncRoot
                                For i As Integer = 0 To m_LezioniAbilitate.Length - 1
                                    If m_LezioniAbilitate(i).IDLezione = IDLezione Then
                                        uiAction.pnlDesc = m_LezioniAbilitate(i).TitoloEdizione & vbNewLine & m_LezioniAbilitate(i).TitoloLezione & vbNewLine & "Strisciata Confermata!  -  ORE " & Now.ToLongTimeString
                                        TitoloEdizione = m_LezioniAbilitate(i).TitoloEdizione
                                        TitoloLezione = m_LezioniAbilitate(i).TitoloLezione
                                        SetMsgToStatoPersona(IDPersona, m_LezioniAbilitate(i).IDEdizione, m_LezioniAbilitate(i).TipoEvento, uiAction)
                                    End If
                                Next
                            End SyncLock
                            uiAction.LezioniAgibili = Nothing
                            uiAction.LogMessage = uiAction.NomePersona & " Strisciata Confermata (" & TitoloEdizione & " - " & TitoloLezione & " Ore " & Now.ToLongTimeString & ")"

                            UIQueue.Enqueue(uiAction)
                        ' Two or more presences on the last lesson: the helper gets the whole
                        ' loaded table to choose the eligible lessons. Its failure (E7) is the one
                        ' handled path here that returns False.
                        Case Is >= 2
                            'Verifico l'ultima lezione in base all'orario... visto che era aperta veuole dire che sono im volume...
                            Dim LezioniAgibili() As EdizLez
                            If Not GetLezioniAgibiliIDPersona(IDPersona, IDLezione, TableEdizionePresenze, LezioniAgibili) Then
                                'ERRORE... Anomalia del sistema...
                                uiAction.flgAction = UIAction.uiShowError
                                uiAction.pnl = pnlPortaSender
                                uiAction.IDPersona = IDPersona
                                uiAction.NomePersona = NomePersona
                                uiAction.NomeImmagine = NomeImmagine
                                uiAction.pnlTitolo = "Errore E7! Errore nel recupero delle lezioni agibili!"
                                uiAction.SetPresenzaNonRegistrata()
                                uiAction.LezioniAgibili = Nothing
                                UIQueue.Enqueue(uiAction)
                                Return False
                            End If
                            ' One eligible lesson is saved directly; more than one goes to the
                            ' operator without saving; none or Nothing is reported as E8.
                            If Not IsNothing(LezioniAgibili) AndAlso LezioniAgibili.Length >= 1 Then
                                If LezioniAgibili.Length = 1 Then
                                    'OK - Registro la presenza...
                                    SalvaPresenza(LezioniAgibili(0).IDLezione, IDPersona)
                                    uiAction.flgAction = UIAction.uiUpdatePanel
                                    uiAction.pnl = pnlPortaSender
                                    uiAction.IDPersona = IDPersona
                                    uiAction.NomePersona = NomePersona
                                    uiAction.NomeImmagine = NomeImmagine
                                    uiAction.pnlTitolo = uiAction.NomePersona
                                    uiAction.pnlDesc = LezioniAgibili(0).TitoloEdizione & vbNewLine & LezioniAgibili(0).TitoloLezione & vbNewLine & "Strisciata Confermata!  -  ORE " & Now.ToLongTimeString
                                    uiAction.LezioniAgibili = Nothing
                                    uiAction.LogMessage = uiAction.NomePersona & " Strisciata Confermata (" & LezioniAgibili(0).TitoloEdizione & " - " & LezioniAgibili(0).TitoloLezione & " Ore " & Now.ToLongTimeString & ")"
                                    SetMsgToStatoPersona(IDPersona, LezioniAgibili(0).IDEdizione, LezioniAgibili(0).TipoEvento, uiAction)

                                    UIQueue.Enqueue(uiAction)
                                Else
                                    'Come nel caso precedente lascio decidere all'utente quale Lezione convalidare e quale no... 
                                    uiAction.flgAction = UIAction.uiAskUser
                                    uiAction.pnl = pnlPortaSender
                                    uiAction.IDPersona = IDPersona
                                    uiAction.NomePersona = NomePersona
                                    uiAction.NomeImmagine = NomeImmagine
                                    uiAction.LezioniAgibili = LezioniAgibili
                                    uiAction.LogMessage = uiAction.NomePersona & "   RICHIESTA INFORMAZIONI ACCODATA (Attendere...)!!!!"
                                    UIQueue.Enqueue(uiAction)
                                End If
                            Else
                                'ERRORE... Anomalia del sistema...
                                uiAction.flgAction = UIAction.uiShowError
                                uiAction.pnl = pnlPortaSender
                                uiAction.IDPersona = IDPersona
                                uiAction.NomePersona = NomePersona
                                uiAction.NomeImmagine = NomeImmagine
                                If Not IsNothing(LezioniAgibili) Then
                                    uiAction.pnlTitolo = "Errore E8! Incongruenza del numero di lezioni disponibili! " & LezioniAgibili.Length
                                Else
                                    uiAction.pnlTitolo = "Errore E8! Incongruenza del numero di lezioni disponibili! nothing"
                                End If
                                uiAction.SetPresenzaNonRegistrata()
                                uiAction.LezioniAgibili = Nothing
                                UIQueue.Enqueue(uiAction)
                            End If
                    End Select
                End If
                ' True covers every handled outcome, including the error panels queued above.
                Return True
            Catch ex As Exception
                ' The message label differs from the function name, so log searches must use the
                ' label shown here.
                IXVEBEX.ErrorLog.Log("Errore IscriviPersona ", ex, False, "IDPersona=" & IDPersona & _
                                                                    " NomePersona=" & NomePersona & _
                                                                    " NomeImmagine=" & NomeImmagine, True, True, False)
                ' False after an exception; uiAction may have been partly filled but is not
                ' enqueued.
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Tests whether the stamped minute of the day falls in an inclusive window widened by
        ''' m_TolleranzaRilevazionePresenze on both sides. For example, a lesson from 540 to 600
        ''' (09:00 to 10:00) with a tolerance of 15 counts as open from 525 to 615.
        ''' </summary>
        Private Function IsLezioneAperta(ByVal LezioneInizio As Integer, _
                                        ByVal LezioneFine As Integer, _
                                        Optional ByVal ImpostaEbloccaOraAdesso As Boolean = False) As Boolean
            ' This Static local keeps its contents between calls and holds one stamped minute per
            ' thread, keyed by the thread's hash code.
            Static htAdesso As New Hashtable
            Try
                If ImpostaEbloccaOraAdesso Then
                    'Imposta ORA
                    Dim OraCorrente As Date = Date.Now
                    SyncLock htAdesso
                        ' The minute of the day is stored, so 14:35 becomes 875; each new stamp
                        ' overwrites that thread's previous value.
                        htAdesso.Item(Thread.CurrentThread.GetHashCode) = (OraCorrente.Hour * 60) + OraCorrente.Minute
                    End SyncLock
                End If

                ' A thread that never stamped gets Nothing from the Hashtable, and CInt(Nothing)
                ' is 0, so such a thread is treated as being at midnight.
                Dim Adesso As Integer = CInt(htAdesso.Item(Thread.CurrentThread.GetHashCode))
                ' The plain And evaluates both bounds; a value exactly on either widened edge
                ' still counts as open.
                If Adesso >= LezioneInizio - m_TolleranzaRilevazionePresenze And Adesso <= LezioneFine + m_TolleranzaRilevazionePresenze Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                ' The log includes the table size and whether the current thread has a stamped
                ' entry, which helps trace a missing stamp.
                IXVEBEX.ErrorLog.Log("Errore IsLezioneAperta ", ex, False, "LezioneInizio=" & _
                                LezioneInizio & _
                                " LezioneFine=" & LezioneFine & _
                                " ImpostaEbloccaOraAdesso=" & ImpostaEbloccaOraAdesso & _
                                " htAdesso.count=" & htAdesso.Count & _
                                " System.Threading.Thread.CurrentThread.GetHashCode=" & System.Threading.Thread.CurrentThread.GetHashCode & _
                                " Contains=" & htAdesso.Contains(Thread.CurrentThread.GetHashCode).ToString, True, True, False)
                ' Any exception is reported as a closed lesson instead of being passed on.
                Return False
            End Try
        End Function

    End Class
End Namespace
