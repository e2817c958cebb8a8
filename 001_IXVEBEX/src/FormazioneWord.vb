' Builds Access SQL for printable documents about training events, lessons, lecturers and credits,
' with the ids concatenated into the text. The SQL then goes to ISIStampe, which either fills the
' form fields of an opened template or writes the Attestato.too data file that a mail-merge
' template reads. Lesson times are minutes since midnight, shown as HH:MM with "\60" and "mod 60".
' Credit counts are divided by 10. The two attendance-sheet routines also unprotect the opened
' document, rebuild its first table row by row from the query results, then protect it again. The
' bulk certificate routines print only people listed in W_tmp_Stampe under this workstation's
' machine name.
Imports Word = interop_Office97_Word

''' <summary>
''' Each public method opens a Word template through ISIStampe and fills it, either field by
''' field or through a mail-merge data file. Every exception is logged through ErrorLog and not
''' rethrown, so callers get no failure signal.
''' </summary>
Public Module FormazioneWord

    ''' <summary>
    ''' Prints a lecturer's appointment letter for one LezioneDocenti row. Outside edit mode a
    ''' protocol number is asked for first. The letter's fields are then filled from a single query
    ''' that returns the lecturer, the lesson, the edition and the event. The lecturer's default
    ''' address comes from p_IndirizziPersonePredefiniti.
    ''' </summary>
    Public Sub LetteraIncaricoDocente(ByVal IDLezioneDocente As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String)
        ' NomeProtocollo keeps the literal "..." in edit mode, where no dialog is shown, so the
        ' NumProtocollo field still gets a value.
        Dim Doc, DocModello As Word.Document, NomeProtocollo As String = "..."

        ' The dialog runs before the Try, so an exception raised by frmNumProtocollo is not logged
        ' here and reaches the caller.
        If Modo <> TipoAperturaStampa.ModificaStampa Then
            Dim frm As frmNumProtocollo = New frmNumProtocollo
            frm.ShowDialog()
            ' Any result other than OK returns before Word is touched, so cancelling leaves no
            ' half-filled document open.
            If frm.DialogResult <> DialogResult.OK Then Return
            NomeProtocollo = frm.NumProtocollo
        End If

        Try
            Dim ListaDoveStampare As Collection
            Dim sSQL As String
            Doc = ISIStampe.ApriStampaConWord("LetteraIncaricoDocente.doc", Modo, ListaDoveStampare, DocModello, UserID)

            ' Each quote in the protocol number is doubled before it goes between SQL quotes, so a
            ' value such as 12'A becomes '12''A'. Sesso 'M' gives Sig, and any other value,
            ' including Null, gives Sig.ra. Times in minutes become HH:MM, so 570 prints as 09:30,
            ' and Compenso is divided by 100, so 15000 prints as 150. Address fields are LEFT
            ' JOINed and come back empty when there is no default address. Every other join is
            ' INNER, so a missing edition, event, lesson or person yields no row.
            sSQL = "SELECT '" & Replace(NomeProtocollo, "'", "''") & "' AS [NumProtocollo], Persone.Appellativo, Persone.TitoloOn, Persone.AppellativoEsteso, Persone.TitoloOnEsteso, Persone.Nome, Persone.Cognome, iif(Persone.Sesso='M','Sig','Sig.ra') AS [Sig], EvForm.CodEvForm, Edizioni.TitoloEdizione, Format(Lezioni.DataLezione,'dd/mm/yyyy') AS [DataLezione], LezioneDocenti.TitoloLezioneDocente, Lezioni.LuogoLezione, " &
                        "Format([LezioneDocenti].[OrarioInizio]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioInizio] mod 60),'00')  AS [OraInizio], " &
                        " Format([LezioneDocenti].[OrarioFine]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioFine] mod 60),'00')  AS [OraFine], LezioneDocenti.Compenso/100 AS [Compenso], p_IndirizziPersonePredefiniti.Indirizzo, p_IndirizziPersonePredefiniti.Comune, p_IndirizziPersonePredefiniti.Prov, p_IndirizziPersonePredefiniti.CAP " &
                        "FROM  (Edizioni INNER JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm) INNER JOIN (((LezioneDocenti INNER JOIN Lezioni ON LezioneDocenti.IDLezione = Lezioni.IDLezione) INNER JOIN Persone ON LezioneDocenti.IDPersona = Persone.IDPersona) LEFT JOIN p_IndirizziPersonePredefiniti ON Persone.IDPersona = p_IndirizziPersonePredefiniti.ID) ON Edizioni.IDEdizione = Lezioni.IDEdizione " &
                        "WHERE LezioneDocenti.IDLezioneDocente = " & IDLezioneDocente.ToString
            ' The query's column names are the form-field names in the template, such as
            ' NumProtocollo, Sig, OraInizio and Compenso. Renaming a column alias without also
            ' changing the template breaks the match.
            ISIStampe.InserisciFormFieldDaSQL(Conn, sSQL, Doc, DocModello, ListaDoveStampare, 1, Modo)

        Catch ex As Exception
            ErrorLog.Log("AttestatoIscrizione", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as LetteraIncaricoDocente for master events. It uses its own template and
    ''' takes the title from the event rather than from the edition.
    ''' </summary>
    Public Sub LetteraIncaricoDocenteMaster(ByVal IDLezioneDocente As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String)
        Dim Doc, DocModello As Word.Document, NomeProtocollo As String = "..."

        If Modo <> TipoAperturaStampa.ModificaStampa Then
            Dim frm As frmNumProtocollo = New frmNumProtocollo
            frm.ShowDialog()
            If frm.DialogResult <> DialogResult.OK Then Return
            NomeProtocollo = frm.NumProtocollo
        End If

        Try
            Dim ListaDoveStampare As Collection
            Dim sSQL As String
            Doc = ISIStampe.ApriStampaConWord("LetteraIncaricoDocenteMaster.doc", Modo, ListaDoveStampare, DocModello, UserID)

            ' The only difference from LetteraIncaricoDocente's query is that the title column is
            ' EvForm.TitoloEvForm instead of Edizioni.TitoloEdizione. The protocol escaping, the
            ' time and Compenso conversions and the join rules are the same.
            sSQL = "SELECT '" & Replace(NomeProtocollo, "'", "''") & "' AS [NumProtocollo], Persone.Appellativo, Persone.TitoloOn, Persone.AppellativoEsteso, Persone.TitoloOnEsteso, Persone.Nome, Persone.Cognome, iif(Persone.Sesso='M','Sig','Sig.ra') AS [Sig], EvForm.CodEvForm, EvForm.TitoloEvForm, Format(Lezioni.DataLezione,'dd/mm/yyyy') AS [DataLezione], LezioneDocenti.TitoloLezioneDocente, Lezioni.LuogoLezione, " &
                        "Format([LezioneDocenti].[OrarioInizio]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioInizio] mod 60),'00')  AS [OraInizio], " &
                        "Format([LezioneDocenti].[OrarioFine]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioFine] mod 60),'00') AS [OraFine], LezioneDocenti.Compenso/100 AS [Compenso], p_IndirizziPersonePredefiniti.Indirizzo, p_IndirizziPersonePredefiniti.Comune, p_IndirizziPersonePredefiniti.Prov, p_IndirizziPersonePredefiniti.CAP " &
                        "FROM  (Edizioni INNER JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm) INNER JOIN (((LezioneDocenti INNER JOIN Lezioni ON LezioneDocenti.IDLezione = Lezioni.IDLezione) INNER JOIN Persone ON LezioneDocenti.IDPersona = Persone.IDPersona) LEFT JOIN p_IndirizziPersonePredefiniti ON Persone.IDPersona = p_IndirizziPersonePredefiniti.ID) ON Edizioni.IDEdizione = Lezioni.IDEdizione " &
                        "WHERE LezioneDocenti.IDLezioneDocente = " & IDLezioneDocente.ToString
            ISIStampe.InserisciFormFieldDaSQL(Conn, sSQL, Doc, DocModello, ListaDoveStampare, 1, Modo)

        Catch ex As Exception
            ErrorLog.Log("Lettera di incarico docente.", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one enrolment certificate for a person in an edition. The query also builds a Barcode
    ''' value from both ids, which the template can print.
    ''' </summary>
    Public Sub AttestatoIscrizione(ByVal IDPersona As Integer, ByVal IDEdizione As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal NomeUtente As String)
        ' "0000000#" pads the person id to at least 8 digits, so 123 becomes 00000123. "00000#"
        ' pads the edition id to at least 6 digits, so 45 becomes 000045.
        Dim LaPersona As String = IDPersona.ToString("0000000#")
        Dim LEdizione As String = IDEdizione.ToString("00000#")

        Try
            Dim ListaDoveStampare As Collection
            Dim Doc, DocModello As Word.Document
            Doc = ISIStampe.ApriStampaConWord("AttestatoIscrizione.doc", Modo, ListaDoveStampare, DocModello, NomeUtente)
            ' This is the only routine here that stops when ApriStampaConWord returns Nothing.
            ' Exit Sub inside the Try skips the query altogether.
            If Doc Is Nothing Then Exit Sub

            Dim sSQL As String
            sSQL = "SELECT Persone.TitoloOn, Persone.Nome, Persone.Cognome, Persone.Sesso, Persone.DataNascita, Persone.CodiceFiscale, EvForm.CodEvForm, "
            sSQL &= "Edizioni.NumAnno, Edizioni.NumEdizione, Edizioni.TipoEdizione, Edizioni.TitoloEdizione, Edizioni.NumCrediti, "
            ' The barcode is edition digits followed by person digits. Edition 45 and person 123
            ' give 00004500000123, which is 14 characters. Ids wider than the padding lengthen it.
            sSQL &= "Edizioni.CodEdizioneRag AS CodiceRagioneria, EdizioneIscritti.EuroQuotaIscrizione AS QuotaIscrizione, '" & LEdizione & LaPersona & "' AS [Barcode] "
            sSQL &= "FROM Persone INNER JOIN ((Edizioni INNER JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm) INNER JOIN EdizioneIscritti ON Edizioni.IDEdizione = EdizioneIscritti.IDEdizione) ON Persone.IDPersona = EdizioneIscritti.IDPersona "
            ' EdizioneIscritti is INNER JOINed on both ids, so a person who is not enrolled in
            ' that edition yields no row.
            sSQL &= "WHERE Persone.IDPersona = " & IDPersona.ToString & " AND EdizioneIscritti.IDEdizione = " & IDEdizione.ToString

            ISIStampe.InserisciFormFieldDaSQL(Conn, sSQL, Doc, DocModello, ListaDoveStampare, 1, Modo)

        Catch ex As Exception
            ErrorLog.Log("AttestatoIscrizione", ex, False, "", True, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Prints a lesson's attendance sheet. In edit mode it only opens the template and touches
    ''' three fields. Otherwise it loads the lesson's lecturers and its enrolled people and fills
    ''' the header fields. It then rebuilds table 1 with one numbered row per enrolled person, then
    ''' a spacer row, then one row per lecturer. pNumeroRigheVuoteDaAggoungereAFineTabella extra
    ''' numbered rows go last, and the document is protected again for form fields.
    ''' </summary>
    Public Sub FoglioPresenzeLezione(ByVal IDLezione As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String, ByVal pNumeroRigheVuoteDaAggoungereAFineTabella As Integer)
        Try

            ' Edit mode passes empty values with True for these three fields and does not
            ' unprotect, rebuild the table or reprotect.
            If Modo = TipoAperturaStampa.ModificaStampa Then

                Dim ListaDoveStampare As Collection
                Dim Doc, DocModello As Word.Document
                Doc = ISIStampe.ApriStampaConWord("FoglioPresenzeLezione.doc", Modo, ListaDoveStampare, DocModello, UserID)
                ISIStampe.InserisciFormField(Doc, DocModello, "DataLezione", "", ListaDoveStampare, True)
                ISIStampe.InserisciFormField(Doc, DocModello, "TitoloEdizione", "", ListaDoveStampare, True)
                ISIStampe.InserisciFormField(Doc, DocModello, "NumCreditiLezione", "", ListaDoveStampare, True)
            Else

                ' Loads the lesson's lecturers in IDLezioneDocente order, with their own start and
                ' end times as HH:MM. dtTestAccesso is used twice: first for the Docenti header
                ' text and later for the lecturer rows of table 1.
                Dim strSQL As String = "SELECT Persone.Cognome, Persone.Nome, Persone.CodiceFiscale, LezioneDocenti.TitoloLezioneDocente, Format([LezioneDocenti].[OrarioInizio]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioInizio] mod 60),'00')  AS [OraInizio],  Format([LezioneDocenti].[OrarioFine]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioFine] mod 60),'00')  AS [OraFine] " & _
                    "FROM LezioneDocenti INNER JOIN Persone ON LezioneDocenti.IDPersona = Persone.IDPersona " & _
                    "WHERE LezioneDocenti.IDLezione = " & IDLezione.ToString & " " & _
                    "ORDER BY LezioneDocenti.IDLezioneDocente"
                Dim dtTestAccesso As New DataTable
                DataUtils.LoadSchemaAndData(Conn, dtTestAccesso, strSQL, "", False, CommandType.Text, Nothing)

                Dim Docenti As String = ""
                ' Each lecturer adds "Nome Cognome", four spaces and the quoted lesson title with
                ' line breaks turned into spaces. A vbCr and 15 spaces follow, 16 characters that
                ' indent the next line. The "HH:MM - HH:MM" prefix is added only when there are
                ' two or more lecturers.
                For Each DRIns As DataRow In dtTestAccesso.Rows
                    If dtTestAccesso.Rows.Count > 1 Then
                        Docenti &= DRIns("OraInizio").ToString & " - " & DRIns("OraFine").ToString & "    "
                    End If
                    Docenti &= DRIns("Nome").ToString & " " & DRIns("Cognome").ToString & "    """ & DRIns("TitoloLezioneDocente").ToString.Replace(vbCrLf, " ").Trim & """"
                    Docenti &= vbCr & "               "
                    Application.DoEvents()
                Next DRIns
                ' Removing the last 16 characters drops the trailing vbCr and 15 spaces left by
                ' the final lecturer. With no lecturers Docenti stays empty, so the length test
                ' prevents a negative Remove.
                If Docenti.Length > 2 Then Docenti = Docenti.Remove(Docenti.Length - 16, 16)

                ' Apro il documento
                Dim ListaDoveStampare As Collection
                Dim Doc, DocModello As Word.Document
                ' The lecturer query runs before Word is opened, but the enrolled query below runs
                ' after it. A failure in the enrolled query is therefore logged while the document
                ' is already open.
                Doc = ISIStampe.ApriStampaConWord("FoglioPresenzeLezione.doc", Modo, ListaDoveStampare, DocModello, UserID)

                Dim DT As New DataTable
                ' Posizione is chosen in this order: a tutor gets " (TUTOR)" even when also
                ' coordinator, then coordinator, then, unless the row is flagged as deleted from
                ' the portal, booked or enrolled. Deleted rows get " (CANCELLATO DAL PORTALE)".
                ' Lecturers of this lesson are removed by the NOT IN subquery, so nobody is listed
                ' twice. EvForm is LEFT JOINed, so a missing event leaves CodEventoFormativo empty
                ' but keeps the row.
                strSQL = "SELECT Persone.Cognome, Persone.Nome, Persone.CodiceFiscale, Switch( EdizioneIscritti.flgTutor=True , ' (TUTOR)', EdizioneIscritti.flgCoordinatore=True , ' (COORDINATORE)', True, iif(EdizioneIscritti.flgEliminatoDalPortale = False, iif(EdizioneIscritti.flgPrenotazione = True, ' (PRENOTATO)', ' (ISCRITTO)') , ' (CANCELLATO DAL PORTALE)')) AS [Posizione], EdizioneIscritti.flgTutor, Format(Lezioni.DataLezione,'dd/mm/yyyy') AS DataLezione, Edizioni.TitoloEdizione, Lezioni.OrarioInizio, Lezioni.OrarioFine, Format([Lezioni].[OrarioInizio]\60, '00') & ':' & Format(([Lezioni].[OrarioInizio] mod 60),'00')  AS [OraInizio], Format([Lezioni].[OrarioFine]\60, '00') & ':' & Format(([Lezioni].[OrarioFine] mod 60),'00')  AS [OraFine], (Lezioni.NumCreditiLezione) AS NumCreditiLezione, Edizioni.NumAnno AS AnnoFormativo, EvForm.CodEvForm AS CodEventoFormativo, iif(EdizioneIscritti.flgPrenotazione=True,'Prenotato','Iscritto') AS IscrittoPrenotato " & _
                    "FROM (Persone INNER JOIN (Edizioni INNER JOIN (EdizioneIscritti INNER JOIN Lezioni ON EdizioneIscritti.IDEdizione = Lezioni.IDEdizione) ON Edizioni.IDEdizione = EdizioneIscritti.IDEdizione) ON Persone.IDPersona = EdizioneIscritti.IDPersona) LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm " & _
                    "WHERE Lezioni.IDLezione = " & IDLezione.ToString & " AND EdizioneIscritti.IDPersona NOT IN (SELECT LezioneDocenti.IDPersona FROM LezioneDocenti WHERE LezioneDocenti.IDLezione = " & IDLezione.ToString & ")"
                ' Jet stores True as -1, so ascending flag order lists coordinators first, then
                ' tutors. flgPrenotazione DESC puts enrolled (0) before booked (-1). Within each
                ' group people are sorted alphabetically.
                strSQL &= " ORDER BY EdizioneIscritti.flgCoordinatore, EdizioneIscritti.flgTutor, EdizioneIscritti.flgPrenotazione DESC, Persone.Cognome, Persone.Nome"
                DataUtils.LoadSchemaAndData(Conn, DT, strSQL, "", False, CommandType.Text, Nothing)

                ' Inserisco le Form Field
                ISIStampe.InserisciFormField(Doc, DocModello, "Docenti", Docenti, ListaDoveStampare, False)
                ' All header values come from the first enrolled row, because they are
                ' lesson-level and the same on every row. With no enrolled people Rows(0) throws,
                ' so the error is logged and the table is never built.
                ISIStampe.InserisciFormField(Doc, DocModello, "DataLezione", DT.Rows(0).Item("DataLezione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "DataLezione1", DT.Rows(0).Item("DataLezione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "TitoloEdizione", DT.Rows(0).Item("TitoloEdizione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "TitoloEdizione1", DT.Rows(0).Item("TitoloEdizione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "NumCreditiLezione", DT.Rows(0).Item("NumCreditiLezione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "AnnoFormativo", DT.Rows(0).Item("AnnoFormativo").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "CodEventoFormativo", DT.Rows(0).Item("CodEventoFormativo").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "CodEventoFormativo1", DT.Rows(0).Item("CodEventoFormativo").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "OraInizio", DT.Rows(0).Item("OraInizio").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "OraFine", DT.Rows(0).Item("OraFine").ToString, ListaDoveStampare, False)

                ' Devo inserire gl'iscritti alla lezione
                Doc.Unprotect()

                Dim Indice As Integer
                ' Table 1 is reduced or grown to exactly 4 columns and 3 rows, deleting from the
                ' last column or row, so that previously saved data rows are removed. Rows 1 and 2
                ' stay as they are, and row 3 is the first row written below.
                If Doc.Tables.Count > 0 Then
                    If Doc.Tables.Item(1).Columns.Count > 4 Then
                        Do Until Doc.Tables.Item(1).Columns.Count = 4
                            Doc.Tables.Item(1).Columns.Item(Doc.Tables.Item(1).Columns.Count).Delete()
                        Loop
                    End If
                    If Doc.Tables.Item(1).Columns.Count < 4 Then
                        Do Until Doc.Tables.Item(1).Columns.Count = 4
                            Doc.Tables.Item(1).Columns.Add()
                        Loop
                    End If
                    If Doc.Tables.Item(1).Rows.Count > 3 Then
                        Do Until Doc.Tables.Item(1).Rows.Count = 3
                            Doc.Tables.Item(1).Rows.Item(Doc.Tables.Item(1).Rows.Count).Delete()
                        Loop
                    End If
                    If Doc.Tables.Item(1).Rows.Count < 3 Then
                        Do Until Doc.Tables.Item(1).Rows.Count = 3
                            Doc.Tables.Item(1).Rows.Add()
                        Loop
                    End If
                Else
                    ' With no table in the document, a 2-row, 4-column table is added over the
                    ' document's range.
                    Doc.Tables.Add(Doc.Range(, Doc.Range.End), 2, 4)
                End If

                Dim Cella1 As Word.Cell = Doc.Tables.Item(1).Rows.Item(2).Cells.Item(2)
                Dim Cella2 As Word.Cell = Doc.Tables.Item(1).Rows.Item(2).Cells.Item(3)
                Dim Campo1 As String = Doc.Tables.Item(1).Rows.Item(3).Cells.Item(2).Range.Text
                Campo1 = Campo1.Substring(0, Campo1.Length - 2)
                Dim Campo2 As String = Doc.Tables.Item(1).Rows.Item(3).Cells.Item(3).Range.Text
                Campo2 = Campo2.Substring(0, Campo2.Length - 2)

                ' Data row i goes to table row i + 3, so the first enrolled person reuses row 3. A
                ' new row is appended only while more people follow, so after N people the table
                ' ends at row N + 2. Each pass also processes pending window messages so the form
                ' stays responsive during the long Word automation.
                For Indice = 0 To DT.Rows.Count - 1
                    Application.DoEvents()

                    ' The first cell holds a leading line break, "n.", a tab and "Cognome Nome",
                    ' then the tax code and the Posizione label on their own tab-indented lines,
                    ' then a trailing line break. The number is i + 1, so numbering starts at 1.
                    Doc.Tables.Item(1).Rows.Item(Indice + 3).Cells.Item(1).Range.Text = vbCrLf & (Indice + 1).ToString & "." & vbTab & _
                        DT.Rows(Indice).Item("Cognome").ToString & " " & _
                        DT.Rows(Indice).Item("Nome").ToString & vbCr & _
                        vbTab & DT.Rows(Indice).Item("CodiceFiscale").ToString & vbCr & vbTab & DT.Rows(Indice).Item("Posizione").ToString & vbCrLf

                    If Indice < DT.Rows.Count - 1 Then
                        Doc.Tables.Item(1).Rows.Add()
                    End If

                Next Indice

                ' IndiceIscritti continues the printed numbering into the lecturers.
                ' IndiceDelleRigheDoveMettereIDocenti is the row offset, where row offset + 3 is
                ' the next row to write. Both start at the enrolled count N.
                Dim IndiceIscritti As Integer
                Dim IndiceDelleRigheDoveMettereIDocenti As Integer
                IndiceIscritti = DT.Rows.Count
                IndiceDelleRigheDoveMettereIDocenti = DT.Rows.Count
                ' This always appends row N + 3 after the last enrolled person. Without lecturers
                ' it stays as an empty row. With lecturers it becomes the spacer.
                Doc.Tables.Item(1).Rows.Add()

                ' With 5 enrolled people, rows 3 to 7 hold them. Row 8 gets only two line breaks
                ' as a spacer, another row is appended, and the offset becomes 6, so the first
                ' lecturer lands in row 9.
                If dtTestAccesso.Rows.Count > 0 Then
                    Doc.Tables.Item(1).Rows.Item(IndiceDelleRigheDoveMettereIDocenti + 3).Cells.Item(1).Range.Text = vbCrLf & vbCrLf
                    Doc.Tables.Item(1).Rows.Add()
                    IndiceDelleRigheDoveMettereIDocenti += 1
                End If

                For Indice = 0 To dtTestAccesso.Rows.Count - 1
                    Application.DoEvents()

                    ' Lecturer rows continue the enrolled numbering. In the example above the
                    ' first lecturer is number 6, and the status line is the fixed text (DOCENTE)
                    ' instead of a Posizione value.
                    Doc.Tables.Item(1).Rows.Item(IndiceDelleRigheDoveMettereIDocenti + 3).Cells.Item(1).Range.Text = vbCrLf & (IndiceIscritti + 1).ToString & "." & vbTab & _
                        dtTestAccesso.Rows(Indice).Item("Cognome").ToString & " " & _
                        dtTestAccesso.Rows(Indice).Item("Nome").ToString & vbCr & _
                        vbTab & dtTestAccesso.Rows(Indice).Item("CodiceFiscale").ToString & vbCr & vbTab & "(DOCENTE)" & vbCrLf

                    IndiceDelleRigheDoveMettereIDocenti += 1
                    IndiceIscritti += 1

                    ' As with enrolled people, a row is appended only between lecturers, so the
                    ' last lecturer's row is the table's last row.
                    If Indice < dtTestAccesso.Rows.Count - 1 Then
                        Doc.Tables.Item(1).Rows.Add()
                    End If
                Next Indice

                ' Inserendo nuove righe aggiuntive alla fine della tabella scopertasi vuota a causa della sottrazione degl'utenti iscritti ai docenti effettivi..
                For Indice = 1 To pNumeroRigheVuoteDaAggoungereAFineTabella
                    Application.DoEvents()
                    ' Rows.Add returns the appended row, so its first cell is filled in the same
                    ' statement. The number is the row offset plus one, and the offset also counts
                    ' the spacer row. Without lecturers and with 5 enrolled people, the extra rows
                    ' are numbered 6, 7 and so on. A count of zero or less adds nothing.
                    Doc.Tables.Item(1).Rows.Add.Cells.Item(1).Range.Text = (IndiceDelleRigheDoveMettereIDocenti + 1).ToString & ". " & vbCrLf
                    IndiceDelleRigheDoveMettereIDocenti += 1
                Next

                Dim DocModello1 As Word.Document
                DocModello1 = Doc
                ' DocModello1 refers to the same document as Doc. Word's protection type 2 allows
                ' only form fields, and the True argument keeps the values already typed into the
                ' fields.
                DocModello1.Protect(2, True)
            End If

        Catch ex As Exception
            ErrorLog.Log("FoglioPresenzeLezione", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Master-event version of the attendance sheet. It adds master, module and sub-module data
    ''' looked up by IDSubModule. All three queries run before the template is opened. The status is
    ''' appended to the tax code rather than kept as a separate column. Lecturers follow enrolled
    ''' people without a spacer row, and no extra empty rows are added.
    ''' </summary>
    Public Sub FoglioPresenzeLezioneMaster(ByVal IDLezione As Integer, ByVal IDSubModule As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String)
        Try

            ' Edit mode only opens the master template and sets the three fields to empty values
            ' with True, leaving protection and the table untouched.
            If Modo = TipoAperturaStampa.ModificaStampa Then

                Dim ListaDoveStampare As Collection
                Dim Doc, DocModello As Word.Document
                Doc = ISIStampe.ApriStampaConWord("FoglioPresenzeLezioneMaster.doc", Modo, ListaDoveStampare, DocModello, UserID)
                ISIStampe.InserisciFormField(Doc, DocModello, "DataLezione", "", ListaDoveStampare, True)
                ISIStampe.InserisciFormField(Doc, DocModello, "TitoloEdizione", "", ListaDoveStampare, True)
                ISIStampe.InserisciFormField(Doc, DocModello, "NumCreditiLezione", "", ListaDoveStampare, True)

            Else

                ' EvForm is the edition's own event, which gives the title and year. EvForm_1 is
                ' the master record that EvForm.IDAnagraficaMaster points to, which gives
                ' CodMaster. The joins are INNER, so an edition without a module or a master
                ' yields no row, and Rows(0) below throws.
                Dim strSQL As String = "SELECT EvForm_1.CodEvForm AS [CodMaster], EvForm.TitoloEvForm AS [TitoloEdMaster], EvForm.NumAnno AS [AnnoEdMaster], MasterModuli.NomeModulo AS [TitoloModulo], Edizioni.TitoloEdizione AS [TitoloSottomodulo] " & _
                    "FROM ((EvForm INNER JOIN Edizioni ON EvForm.IDEvForm = Edizioni.IDEvForm) INNER JOIN MasterModuli ON Edizioni.IDModuloMaster = MasterModuli.IDModulo) INNER JOIN EvForm AS EvForm_1 ON EvForm.IDAnagraficaMaster = EvForm_1.IDEvForm " & _
                    "WHERE (((Edizioni.IDEdizione)= " & IDSubModule.ToString & "))"
                Dim dtTestDatiEdMaster As New DataTable
                DataUtils.LoadSchemaAndData(Conn, dtTestDatiEdMaster, strSQL, "", False, CommandType.Text, Nothing)

                strSQL = "SELECT Persone.Cognome, Persone.Nome, Persone.CodiceFiscale, LezioneDocenti.TitoloLezioneDocente, Format([LezioneDocenti].[OrarioInizio]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioInizio] mod 60),'00')  AS [OraInizio], Format([LezioneDocenti].[OrarioFine]\60, '00') & ':' & Format(([LezioneDocenti].[OrarioFine] mod 60),'00')  AS [OraFine] " & _
                    "FROM LezioneDocenti INNER JOIN Persone ON LezioneDocenti.IDPersona = Persone.IDPersona " & _
                    "WHERE LezioneDocenti.IDLezione = " & IDLezione.ToString & " " & _
                    "ORDER BY LezioneDocenti.IDLezioneDocente"
                Dim dtTestAccesso As New DataTable
                DataUtils.LoadSchemaAndData(Conn, dtTestAccesso, strSQL, "", False, CommandType.Text, Nothing)

                Dim Docenti As String = ""
                For Each DRIns As DataRow In dtTestAccesso.Rows
                    If dtTestAccesso.Rows.Count > 1 Then
                        Docenti &= DRIns("OraInizio").ToString & " - " & DRIns("OraFine").ToString & "    "
                    End If
                    Docenti &= DRIns("Nome").ToString & " " & DRIns("Cognome").ToString & "    """ & DRIns("TitoloLezioneDocente").ToString.Replace(vbCrLf, " ").Trim & """"
                    Docenti &= vbCr & "               "
                    Application.DoEvents()
                Next DRIns
                If Docenti.Length > 2 Then Docenti = Docenti.Remove(Docenti.Length - 16, 16)

                ' Status is appended to the tax code, with two spaces before TUTOR or COORDINATORE
                ' and one before PRENOTATO or ISCRITTO. Tutor wins over coordinator. Unlike the
                ' standard sheet, the portal-deleted flag is not read. The query also returns
                ' LuogoLezione for the LuogoLezione field.
                strSQL = "SELECT Persone.Cognome, Persone.Nome, iif(EdizioneIscritti.flgTutor=True,Persone.CodiceFiscale & '  (TUTOR)',iif(EdizioneIscritti.flgCoordinatore=True,Persone.CodiceFiscale & '  (COORDINATORE)', iif(EdizioneIscritti.flgPrenotazione=True,Persone.CodiceFiscale & ' (PRENOTATO)', Persone.CodiceFiscale & ' (ISCRITTO)'))) AS [CodiceFiscale], EdizioneIscritti.flgTutor, Format(Lezioni.DataLezione,'dd/mm/yyyy') AS DataLezione, Lezioni.LuogoLezione, Lezioni.OrarioInizio, Lezioni.OrarioFine, Format([Lezioni].[OrarioInizio]\60, '00') & ':' & Format(([Lezioni].[OrarioInizio] mod 60),'00') AS [OraInizio], Format([Lezioni].[OrarioFine]\60, '00') & ':' & Format(([Lezioni].[OrarioFine] mod 60),'00') AS [OraFine], (Lezioni.NumCreditiLezione) AS NumCreditiLezione, iif(EdizioneIscritti.flgPrenotazione=True,'Prenotato','Iscritto') AS IscrittoPrenotato " & _
                    "FROM (Persone INNER JOIN (Edizioni INNER JOIN (EdizioneIscritti INNER JOIN Lezioni ON EdizioneIscritti.IDEdizione = Lezioni.IDEdizione) ON Edizioni.IDEdizione = EdizioneIscritti.IDEdizione) ON Persone.IDPersona = EdizioneIscritti.IDPersona) LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm " & _
                    "WHERE Lezioni.IDLezione = " & IDLezione.ToString & " AND EdizioneIscritti.IDPersona NOT IN (SELECT LezioneDocenti.IDPersona FROM LezioneDocenti WHERE LezioneDocenti.IDLezione = " & IDLezione.ToString & ") " & _
                    "ORDER BY EdizioneIscritti.flgCoordinatore, EdizioneIscritti.flgTutor, EdizioneIscritti.flgPrenotazione DESC, Persone.Cognome, Persone.Nome"
                Dim DT As New DataTable
                DataUtils.LoadSchemaAndData(Conn, DT, strSQL, "", False, CommandType.Text, Nothing)

                ' Apro il documento
                Dim ListaDoveStampare As Collection
                Dim Doc, DocModello As Word.Document
                Doc = ISIStampe.ApriStampaConWord("FoglioPresenzeLezioneMaster.doc", Modo, ListaDoveStampare, DocModello, UserID)
                ' Master header values come from the first row of dtTestDatiEdMaster, and lesson
                ' values from the first enrolled row. If either table is empty, Rows(0) throws
                ' after Word is already open, and the exception is logged.
                ISIStampe.InserisciFormField(Doc, DocModello, "AnnoFormativo", dtTestDatiEdMaster.Rows(0).Item("AnnoEdMaster").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "CodMaster", dtTestDatiEdMaster.Rows(0).Item("CodMaster").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "TitoloEdMaster", dtTestDatiEdMaster.Rows(0).Item("TitoloEdMaster").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "Modulo1", dtTestDatiEdMaster.Rows(0).Item("TitoloModulo").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "Sottomodulo1", dtTestDatiEdMaster.Rows(0).Item("TitoloSottomodulo").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "DataLezione", DT.Rows(0).Item("DataLezione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "LuogoLezione", DT.Rows(0).Item("LuogoLezione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "NumCreditiLezione", DT.Rows(0).Item("NumCreditiLezione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "Docenti", Docenti, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "Modulo2", dtTestDatiEdMaster.Rows(0).Item("TitoloModulo").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "Sottomodulo2", dtTestDatiEdMaster.Rows(0).Item("TitoloSottomodulo").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "DataLezione1", DT.Rows(0).Item("DataLezione").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "OraInizio", DT.Rows(0).Item("OraInizio").ToString, ListaDoveStampare, False)
                ISIStampe.InserisciFormField(Doc, DocModello, "OraFine", DT.Rows(0).Item("OraFine").ToString, ListaDoveStampare, False)

                ' Devo inserire gl'iscritti alla lezione
                Doc.Unprotect()

                Dim Indice As Integer
                ' Table 1 is normalised to 4 columns and 3 rows exactly as on the standard sheet,
                ' and a 2-by-4 table is added when the document has none.
                If Doc.Tables.Count > 0 Then
                    If Doc.Tables.Item(1).Columns.Count > 4 Then
                        Do Until Doc.Tables.Item(1).Columns.Count = 4
                            Doc.Tables.Item(1).Columns.Item(Doc.Tables.Item(1).Columns.Count).Delete()
                        Loop
                    End If
                    If Doc.Tables.Item(1).Columns.Count < 4 Then
                        Do Until Doc.Tables.Item(1).Columns.Count = 4
                            Doc.Tables.Item(1).Columns.Add()
                        Loop
                    End If
                    If Doc.Tables.Item(1).Rows.Count > 3 Then
                        Do Until Doc.Tables.Item(1).Rows.Count = 3
                            Doc.Tables.Item(1).Rows.Item(Doc.Tables.Item(1).Rows.Count).Delete()
                        Loop
                    End If
                    If Doc.Tables.Item(1).Rows.Count < 3 Then
                        Do Until Doc.Tables.Item(1).Rows.Count = 3
                            Doc.Tables.Item(1).Rows.Add()
                        Loop
                    End If
                Else
                    Doc.Tables.Add(Doc.Range(, Doc.Range.End), 2, 4)
                End If

                Dim Cella1 As Word.Cell = Doc.Tables.Item(1).Rows.Item(2).Cells.Item(2)
                Dim Cella2 As Word.Cell = Doc.Tables.Item(1).Rows.Item(2).Cells.Item(3)
                Dim Campo1 As String = Doc.Tables.Item(1).Rows.Item(3).Cells.Item(2).Range.Text
                Campo1 = Campo1.Substring(0, Campo1.Length - 2)
                Dim Campo2 As String = Doc.Tables.Item(1).Rows.Item(3).Cells.Item(3).Range.Text
                Campo2 = Campo2.Substring(0, Campo2.Length - 2)

                For Indice = 0 To DT.Rows.Count - 1
                    Application.DoEvents()
                    ' The cell gets "n. Cognome, Nome", then a new line indented with six spaces
                    ' holding the tax code with its status suffix. There are no tabs and no
                    ' surrounding line breaks here.
                    Doc.Tables.Item(1).Rows.Item(Indice + 3).Cells.Item(1).Range.Text = (Indice + 1).ToString & ". " & _
                        DT.Rows(Indice).Item("Cognome").ToString & ", " & _
                        DT.Rows(Indice).Item("Nome").ToString & vbCr & _
                        "      " & DT.Rows(Indice).Item("CodiceFiscale").ToString
                    If Indice < DT.Rows.Count - 1 Then
                        Doc.Tables.Item(1).Rows.Add()
                    End If
                Next Indice

                ' No spacer row is inserted: with 5 enrolled people in rows 3 to 7, one row is
                ' appended and the first lecturer goes into row 8 as number 6.
                Dim IndiceIscritti As Integer = DT.Rows.Count
                If dtTestAccesso.Rows.Count > 0 Then
                    Doc.Tables.Item(1).Rows.Add()
                End If
                For Indice = 0 To dtTestAccesso.Rows.Count - 1
                    Application.DoEvents()
                    ' IndiceIscritti is both the row offset and the printed number. Each lecturer
                    ' takes the row right after the previous one, with " (DOCENTE)" after the tax
                    ' code.
                    Doc.Tables.Item(1).Rows.Item(IndiceIscritti + 3).Cells.Item(1).Range.Text = (IndiceIscritti + 1).ToString & ". " & _
                        dtTestAccesso.Rows(Indice).Item("Cognome").ToString & ", " & _
                        dtTestAccesso.Rows(Indice).Item("Nome").ToString & vbCr & _
                        "      " & dtTestAccesso.Rows(Indice).Item("CodiceFiscale").ToString & " (DOCENTE)"
                    IndiceIscritti += 1

                    If Indice < dtTestAccesso.Rows.Count - 1 Then
                        Doc.Tables.Item(1).Rows.Add()
                    End If
                Next Indice

                Dim DocModello1 As Word.Document
                DocModello1 = Doc
                ' Same reprotection as the standard sheet: form fields only, with the entered
                ' field values kept.
                DocModello1.Protect(2, True)

            End If

        Catch ex As Exception
            ErrorLog.Log("FoglioPresenzeLezioneMaster", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one credit certificate for a lecturer's accreditation. Every join is INNER, so the
    ''' row needs a person status entry, an edition, an event and a matching L_EvFormParticolari
    ''' entry. Otherwise nothing is returned.
    ''' </summary>
    Public Sub CreditoFormativoDocente(ByVal IDPersona As Integer, ByVal IDAccredito As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String)
        Try
            Dim ListaDoveStampare As Collection
            Dim Doc, DocModello As Word.Document
            Doc = ISIStampe.ApriStampaConWord("CreditoFormativoDocente.doc", Modo, ListaDoveStampare, DocModello, UserID)

            Dim strSQL As String
            ' Ordine joins its parts with "+", which in Jet gives Null if either part is Null,
            ' whereas "&" would treat Null as empty. The credit columns are stored tenths, so a
            ' stored 15 prints as 1.5.
            strSQL = "SELECT Persone.TitoloOn, Persone.TitoloOnEsteso, Persone.Cognome, Persone.Nome, Persone.ComuneNascita, Persone.ProvNascita, Persone.DataNascita, Q_CodStatoPersona.TipoOrdine + ' di ' + Q_CodStatoPersona.ComuneOrdine as Ordine, (Accrediti.NumCrediti/10) AS [NumCrediti], (Accrediti.NumCreditiSpecifici/10) AS [NumCreditiSpecifici], Format(Accrediti.DataApprovazione,'dd/mm/yyyy') AS [DataApprovazione], Edizioni.TipoEdizione, Edizioni.NumAnno AS AnnoFormativo, EvForm.CodEvForm AS CodEventoFormativo, Edizioni.TitoloEdizione, Edizioni.Dove, Edizioni.Quando, (Edizioni.NumCrediti/10) AS NumCreditiEdizione, L_EvFormParticolari.Descrizione AS [EventoParticolare] "
            strSQL &= "FROM ((Persone INNER JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) INNER JOIN ((Accrediti INNER JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) INNER JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm) ON Persone.IDPersona = Accrediti.IDPersona) INNER JOIN L_EvFormParticolari ON Accrediti.IDEvFormParticolare = L_EvFormParticolari.IDEvFormParticolare "
            strSQL &= "WHERE Persone.IDPersona = " & IDPersona.ToString & " AND Accrediti.IDAccredito=" & IDAccredito.ToString

            ISIStampe.InserisciFormFieldDaSQL(Conn, strSQL, Doc, DocModello, ListaDoveStampare, 1, Modo)

        Catch ex As Exception
            ErrorLog.Log("CreditoFormativoDocente", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Same query as CreditoFormativoDocente without the L_EvFormParticolari join and the
    ''' EventoParticolare column. An accreditation with no matching particular-event entry therefore
    ''' still prints.
    ''' </summary>
    Public Sub CreditoFormativoNonDocente(ByVal IDPersona As Integer, ByVal IDAccredito As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String)
        Try
            Dim ListaDoveStampare As Collection
            Dim Doc, DocModello As Word.Document
            Doc = ISIStampe.ApriStampaConWord("CreditoFormativoNonDocente.doc", Modo, ListaDoveStampare, DocModello, UserID)

            Dim strSQL As String
            ' Column names and conversions match CreditoFormativoDocente, so the two templates can
            ' share field names.
            strSQL = "SELECT Persone.TitoloOn, Persone.TitoloOnEsteso, Persone.Cognome, Persone.Nome, Persone.ComuneNascita, Persone.ProvNascita, Persone.DataNascita, Q_CodStatoPersona.TipoOrdine + ' di ' + Q_CodStatoPersona.ComuneOrdine as Ordine, (Accrediti.NumCrediti/10) AS [NumCrediti], (Accrediti.NumCreditiSpecifici/10) AS [NumCreditiSpecifici], Format(Accrediti.DataApprovazione,'dd/mm/yyyy') AS [DataApprovazione], Edizioni.TipoEdizione, Edizioni.NumAnno AS AnnoFormativo, EvForm.CodEvForm AS CodEventoFormativo, Edizioni.TitoloEdizione, Edizioni.Dove, Edizioni.Quando, (Edizioni.NumCrediti/10) AS NumCreditiEdizione "
            strSQL &= "FROM (Persone INNER JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) INNER JOIN ((Accrediti INNER JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) INNER JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm) ON Persone.IDPersona = Accrediti.IDPersona "
            strSQL &= "WHERE Persone.IDPersona = " & IDPersona.ToString & " AND Accrediti.IDAccredito=" & IDAccredito.ToString

            ISIStampe.InserisciFormFieldDaSQL(Conn, strSQL, Doc, DocModello, ListaDoveStampare, 1, Modo)

        Catch ex As Exception
            ErrorLog.Log("CreditoFormativoDocente", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a credit certificate whose title comes from Accrediti.TitoloEdizione. No Edizioni or
    ''' EvForm join is made, so the accreditation does not need a linked edition, but it does need a
    ''' matching L_EvFormParticolari entry.
    ''' </summary>
    Public Sub CreditoFormativoPersonale(ByVal IDPersona As Integer, ByVal IDAccredito As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String)
        Try
            Dim ListaDoveStampare As Collection
            Dim Doc, DocModello As Word.Document
            Doc = ISIStampe.ApriStampaConWord("CreditoFormativoPersonale.doc", Modo, ListaDoveStampare, DocModello, UserID)

            Dim strSQL As String
            ' Credits are divided by 10 and the approval date is formatted dd/mm/yyyy. Ordine uses
            ' "+", so a missing order type or town leaves Ordine Null.
            strSQL = "SELECT Persone.TitoloOn, Persone.TitoloOnEsteso, Persone.Cognome, Persone.Nome, Persone.ComuneNascita, Persone.ProvNascita, Persone.DataNascita, Q_CodStatoPersona.TipoOrdine + ' di ' + Q_CodStatoPersona.ComuneOrdine AS Ordine, Accrediti.TitoloEdizione, (Accrediti.NumCrediti/10) AS NumCrediti, (Accrediti.NumCreditiSpecifici/10) AS NumCreditiSpecifici, Format(Accrediti.DataApprovazione,'dd/mm/yyyy') AS [DataApprovazione], L_EvFormParticolari.Descrizione AS EventoParticolare "
            strSQL &= "FROM ((Persone INNER JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) INNER JOIN Accrediti ON Persone.IDPersona = Accrediti.IDPersona) INNER JOIN L_EvFormParticolari ON Accrediti.IDEvFormParticolare = L_EvFormParticolari.IDEvFormParticolare "
            strSQL &= "WHERE Persone.IDPersona = " & IDPersona.ToString & " AND Accrediti.IDAccredito=" & IDAccredito.ToString

            ISIStampe.InserisciFormFieldDaSQL(Conn, strSQL, Doc, DocModello, ListaDoveStampare, 1, Modo)

        Catch ex As Exception
            ErrorLog.Log("CreditoFormativoDocente", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Like CreditoFormativoPersonale, but the query also returns Accrediti.CodTipoOrdine and
    ''' Accrediti.ComuneOrdine, so the template can print the order recorded on the accreditation
    ''' beside the person's current one.
    ''' </summary>
    Public Sub CreditoFormativoEsterno(ByVal IDPersona As Integer, ByVal IDAccredito As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String)
        Try
            Dim ListaDoveStampare As Collection
            Dim Doc, DocModello As Word.Document
            Doc = ISIStampe.ApriStampaConWord("CreditoFormativoEsterno.doc", Modo, ListaDoveStampare, DocModello, UserID)

            Dim strSQL As String
            strSQL = "SELECT Persone.TitoloOn, Persone.TitoloOnEsteso, Persone.Cognome, Persone.Nome, Persone.ComuneNascita, Persone.ProvNascita, Persone.DataNascita, Q_CodStatoPersona.TipoOrdine + ' di ' + Q_CodStatoPersona.ComuneOrdine AS Ordine, Accrediti.TitoloEdizione, (Accrediti.NumCrediti/10) AS NumCrediti, (Accrediti.NumCreditiSpecifici/10) AS NumCreditiSpecifici, Format(Accrediti.DataApprovazione,'dd/mm/yyyy') AS [DataApprovazione], Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine, L_EvFormParticolari.Descrizione AS EventoParticolare, Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine "
            strSQL &= "FROM ((Persone INNER JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) INNER JOIN Accrediti ON Persone.IDPersona = Accrediti.IDPersona) INNER JOIN L_EvFormParticolari ON Accrediti.IDEvFormParticolare = L_EvFormParticolari.IDEvFormParticolare "
            strSQL &= "WHERE Persone.IDPersona = " & IDPersona.ToString & " AND Accrediti.IDAccredito=" & IDAccredito.ToString

            ISIStampe.InserisciFormFieldDaSQL(Conn, strSQL, Doc, DocModello, ListaDoveStampare, 1, Modo)

        Catch ex As Exception
            ErrorLog.Log("CreditoFormativoDocente", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one merge record per approved, not yet printed accreditation in the edition,
    ''' restricted to lecturers or non-lecturers by pPerDocenti. Only people that W_tmp_Stampe lists
    ''' for this machine name are included. Then it opens the pNomeFileStampa template as a mail
    ''' merge over that data. Unlike CertificatiCreditoFormativoMaster, edit mode does not empty the
    ''' query.
    ''' </summary>
    Public Sub CertificatiCreditoFormativo(
        ByVal pIDEdizione As Integer,
        ByVal pModo As TipoAperturaStampa,
        ByVal pConn As OleDb.OleDbConnection,
        ByVal pUserID As String,
        ByVal pPerDocenti As Boolean,
        ByVal pNomeFileStampa As String)

        Try
            Dim NomeFileStampa As String = pNomeFileStampa
            ' Most joins are LEFT, but the WHERE tests on Accrediti columns drop people with no
            ' accreditation. pPerDocenti.ToString puts True or False into the SQL as a Jet boolean
            ' literal. DurataCorsi totals the lesson minutes per edition: 150 minutes gives
            ' SommaOreLezioni 2.5 and DurataT "2h 30'", and a total of zero or less gives "0h
            ' 00'". NumMinutiPresenza 95 gives 1.6 hours, with the locale's decimal separator.
            Dim strSQL As String =
                " SELECT " & _
                "          L_SezioneSettore.Ambito AS AmbitoProfessionista " & _
                vbTab & ",Edizioni.NumAnno AS AnnoFormativo " & _
                vbTab & ",Persone.Appellativo " & _
                vbTab & ",Persone.AppellativoEsteso " & _
                vbTab & ",EvForm.CodEvForm AS CodEventoFormativo " & _
                vbTab & ",Persone.CodiceFiscale " & _
                vbTab & ",Edizioni.CodiceMateria " & _
                vbTab & ",EvForm.CodEvForm & '-' & Edizioni.NumEdizione & '-' & Accrediti.IDaccredito AS CodiceUnivocoAccredito " & _
                vbTab & ",Q_CodStatoPersona.CodStatoPersona " & _
                vbTab & ",Persone.Cognome " & _
                vbTab & ",Persone.ComuneNascita " & _
                vbTab & ",Q_CodStatoPersona.ComuneOrdine " & _
                vbTab & ",Accrediti.DataApprovazione " & _
                vbTab & ",p_EdizioniDataInizio.DataFine AS DataFineEvento " & _
                vbTab & ",p_EdizioniDataInizio.DataInizio AS DataInizioEvento " & _
                vbTab & ",Format(Persone.DataNascita, 'dd/mm/yyyy') AS DataNascita " & _
                vbTab & ",Edizioni.Dove " & _
                vbTab & ",Persone.dt_delibera818 " & _
                vbTab & ",Persone.dt_domanda818 " & _
                vbTab & ",Persone.dt_modifica818 " & _
                vbTab & ",DurataCorsi.DurataT " & _
                vbTab & ",Q_CodStatoPersona.IscrittoOrdineDi " & _
                vbTab & ",Persone.legge818 " & _
                vbTab & ",Persone.Nome " & _
                vbTab & ",L_SezioneSettore.Nome AS SezioneSettore " & _
                vbTab & ",L_SezioneSettore.NomeSettore " & _
                vbTab & ",L_SezioneSettore.NomeSezione " & _
                vbTab & ",(Accrediti.NumCrediti / 10) AS NumAccrediti " & _
                vbTab & ",Format(Accrediti.NumMinutiPresenza /60,'###0.0') AS NumOrePresenzaConvalidate " & _
                vbTab & ",Edizioni.NumCrediti AS NumCreditiEdizione " & _
                vbTab & ",PersonaAlbi.NumIscrizione " & _
                vbTab & ",Edizioni.NumOreDurata " & _
                vbTab & ",Q_CodStatoPersona.TipoOrdine & ' di ' & Q_CodStatoPersona.ComuneOrdine AS Ordine " & _
                vbTab & ",[L_OrdineTipi].[Nome] & ' ' & [Q_CodStatoPersona].[ComuneOrdine] AS OrdineEsteso " & _
                vbTab & ",p_ContPresenzeEdizione.SommaOrePresenzeT AS OrePresenzaCorso " & _
                vbTab & ",Persone.ProvNascita " & _
                vbTab & ",Edizioni.Quando " & _
                vbTab & ",Persone.requisiti818 " & _
                vbTab & ",Persone.Sesso " & _
                vbTab & ",L_SezioneSettore.Settore " & _
                vbTab & ",L_SezioneSettore.Sezione " & _
                vbTab & ",DurataCorsi.SommaOreLezioni " & _
                vbTab & ",Q_CodStatoPersona.StatoPersona " & _
                vbTab & ",Edizioni.TipoEdizione " & _
                vbTab & ",Q_CodStatoPersona.TipoOrdine " & _
                vbTab & ",Edizioni.TitoloEdizione " & _
                vbTab & ",Persone.TitoloOn " & _
                vbTab & ",Persone.TitoloOnEsteso " & _
                " FROM " & _
                "( " & _
                vbTab & "( " & _
                vbTab & vbTab & "( " & _
                vbTab & vbTab & vbTab & "( " & _
                vbTab & vbTab & vbTab & vbTab & "( " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "L_OrdineTipi RIGHT JOIN ( " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "( " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "( " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "W_tmp_Stampe LEFT JOIN ( " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Accrediti LEFT JOIN ( " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Persone LEFT JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & ") ON Accrediti.IDPersona = Persone.IDPersona " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & ") ON W_tmp_Stampe.ID = Accrediti.IDPersona " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & ") LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & ") LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & ") ON L_OrdineTipi.Codice = Q_CodStatoPersona.CodTipoOrdine " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & ") LEFT JOIN p_ContPresenzeEdizione ON (Accrediti.IDEdizione = p_ContPresenzeEdizione.IDEdizione) " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "AND (Accrediti.IDPersona = p_ContPresenzeEdizione.IDPersona) " & _
                vbTab & vbTab & vbTab & vbTab & ") LEFT JOIN PersonaAlbi ON Q_CodStatoPersona.IDPersonaAlbo = PersonaAlbi.IDPersonaAlbo " & _
                vbTab & vbTab & vbTab & ") LEFT JOIN p_EdizioniDataInizio ON Edizioni.IDEdizione = p_EdizioniDataInizio.IDEdizione " & _
                vbTab & vbTab & ") LEFT JOIN L_SezioneSettore ON PersonaAlbi.IDSezioneSettore = L_SezioneSettore.IDSezioneSettore " & _
                vbTab & ")  LEFT JOIN ( " & _
                vbTab & "SELECT IDEdizione " & _
                vbTab & vbTab & ",SUM([OrarioFine] - [OrarioInizio]) / 60 AS SommaOreLezioni " & _
                vbTab & vbTab & ",IIf(SUM([OrarioFine] - [OrarioInizio]) > 0, CStr(SUM([OrarioFine] - [OrarioInizio]) \60) & 'h ' & Format((SUM([OrarioFine] - [OrarioInizio]) Mod 60), '00') & '''', '0h 00''') AS DurataT " & _
                vbTab & "FROM Lezioni " & _
                vbTab & "GROUP BY IDEdizione " & _
                vbTab & ") AS DurataCorsi ON Edizioni.IDEdizione = DurataCorsi.IDEdizione " & _
                " WHERE (" & _
                "(NOT (Accrediti.DataApprovazione)                    IS NULL)                                                                                                    " & _
                "AND ((Accrediti.IDEdizione)                              = " & pIDEdizione.ToString() & ")                                                                                                    " & _
                "AND ((Accrediti.flgDocente)                              = " & pPerDocenti.ToString & ")                                                                                                    " & _
                "AND ((Accrediti.StampatoAttestato)                       = False)                                                                                                    " & _
                "AND ((W_tmp_Stampe.NomeMacchina)                         ='" & Environment.MachineName & "')) "

            ' Merge records come out in surname, then first-name order, so the printed
            ' certificates are alphabetical.
            strSQL &= " ORDER BY Persone.Cognome, Persone.Nome"
            ' The merge starts only when the data file was written and True came back. The file is
            ' g.docPath & "Attestato.too", the same one the master routine overwrites, so the two
            ' must not run at the same time.
            If ISIStampe.CreaFileStampaUnioneDaSQL(pConn, strSQL, g.docPath & "Attestato.too", pModo) Then
                ISIStampe.ApriStampaWordMailMerge(NomeFileStampa, "Attestato.too", pModo, pUserID)
            End If

        Catch ex As Exception
            ErrorLog.Log("Stampa attestati e crediti formativi per eventi standard.", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Mail-merge certificates for a master edition, filtered like CertificatiCreditoFormativo. It
    ''' returns fewer columns and adds the module name from MasterModuli.
    ''' </summary>
    Public Sub CertificatiCreditoFormativoMaster(ByVal IDEdizione As Integer, ByVal Modo As TipoAperturaStampa, ByVal Conn As OleDb.OleDbConnection, ByVal UserID As String, ByVal PerDocenti As Boolean)
        Try
            Dim NomeFileStampa As String
            ' Lecturers and non-lecturers use different templates, chosen here by PerDocenti.
            If PerDocenti Then
                NomeFileStampa = "CertificatiDocenteCreditoFormativoMaster.doc"
            Else
                NomeFileStampa = "CertificatiCreditoFormativoMaster.doc"
            End If

            Dim strSQL As String
            ' The edition id is tested on both Edizioni and Accrediti. Ordine joins with "+", so
            ' it becomes Null when either part is Null. NumAccrediti is the stored value divided
            ' by 10, while NumCreditiEdizione is passed through undivided.
            strSQL = "SELECT EvForm.CodEvForm AS [CodEventoFormativo], EvForm.TitoloEvForm, Persone.TitoloOn, Persone.TitoloOnEsteso, Persone.Cognome, Persone.Nome, Persone.ComuneNascita, Persone.ProvNascita, Format(Persone.DataNascita,'dd/mm/yyyy') AS DataNascita, Q_CodStatoPersona.TipoOrdine+' di '+Q_CodStatoPersona.ComuneOrdine AS Ordine, (Accrediti.NumCrediti/10) AS NumAccrediti, Edizioni.TipoEdizione, Edizioni.NumAnno AS AnnoFormativo, Accrediti.DataApprovazione, Edizioni.TitoloEdizione, Edizioni.Dove, Edizioni.Quando, Edizioni.NumCrediti AS NumCreditiEdizione, MasterModuli.NomeModulo " & _
                "FROM (((W_tmp_Stampe LEFT JOIN (Accrediti LEFT JOIN (Persone LEFT JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) ON Accrediti.IDPersona = Persone.IDPersona) ON W_tmp_Stampe.ID = Accrediti.IDPersona) LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm) LEFT JOIN MasterModuli ON Edizioni.IDModuloMaster = MasterModuli.IDModulo " & _
                "WHERE (( Not(Accrediti.DataApprovazione) Is Null) AND ((Edizioni.IDEdizione) = " & IDEdizione.ToString & ") AND ((Accrediti.IDEdizione)=" & IDEdizione.ToString & ") AND ((Accrediti.flgDocente)=" & PerDocenti.ToString & ") AND ((Accrediti.StampatoAttestato)=False) AND W_tmp_Stampe.NomeMacchina = '" & System.Environment.MachineName & "')"
            ' In edit mode "AND 1=0" is appended after the closing bracket of the WHERE clause, so
            ' the query matches no rows while keeping the same columns.
            If Modo = TipoAperturaStampa.ModificaStampa Then strSQL &= " AND 1=0 "

            strSQL &= " ORDER BY Persone.Cognome"
            ' Sorting is by surname only, so people with the same surname keep the order the
            ' database returns. The data file must be written before the merge opens, since the
            ' template reads Attestato.too by name.
            If ISIStampe.CreaFileStampaUnioneDaSQL(Conn, strSQL, g.docPath & "Attestato.too", Modo) Then
                ISIStampe.ApriStampaWordMailMerge(NomeFileStampa, "Attestato.too", Modo, UserID)
            End If

        Catch ex As Exception
            ErrorLog.Log("Stampa attestati e crediti formativi per eventi formativi master.", ex, False, "", True, True, False)
        End Try
    End Sub

End Module
