''' <summary>
''' Lists remote training editions in an Infragistics grid and imports the selected one into the
''' local attendance database. Init opens the remote connection and then calls InitData, LoadData,
''' InitDataBinding and ApplicaFiltro in that order; each step relies on the tables or bindings the
''' previous one built. Importa_Click copies some option values into the local store, closes the
''' shared ISI connections, and opens a DAO session on LocalDbPath. Through that session it clears
''' the edition's earlier data, re-copies the reference tables and this edition's subscribers, and
''' records the import locally and remotely. It then syncs profile photos and closes the form.
''' </summary>
Public Class frmImportazione

    ''' <summary>
    ''' Supplied by the caller and only read from here, to load Z_EdizioniImportate; Closing leaves
    ''' it open.
    ''' </summary>
    Private LocalDbConn As OleDb.OleDbConnection
    ''' <summary>
    ''' Created and opened in Init and disposed in the Closing handler; it backs both remote data
    ''' adapters.
    ''' </summary>
    Private RemoteDbConn As OleDb.OleDbConnection
    ''' <summary>
    ''' File the DAO session opens during import; every local write in Importa_Click goes through
    ''' that session, not through LocalDbConn.
    ''' </summary>
    Private LocalDbPath As String
    Private RemoteDbPath As String


    ''' <summary>
    ''' IDs of editions already imported locally; LoadData uses them to set the GiaImportata flag on
    ''' each remote edition row.
    ''' </summary>
    Private LocDt_EdizioniImportate As DataTable
    Private LocDa_EdizioniImportate As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Grid data source: the remote edition query plus two computed Boolean columns, GiaImportata
    ''' and DoNotShow, filled in LoadData.
    ''' </summary>
    Private RmtDt_Edizioni As DataTable
    Private RmtDa_Edizioni As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' One row per lesson since the configured year, kept only for counting lesson types per
    ''' edition in InitData.
    ''' </summary>
    Private RmtDt_Lezioni As DataTable
    Private RmtDa_Lezioni As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Maps an edition ID to True when every one of its lessons is VOD or STREAM. InitData fills it
    ''' and LoadData reads it, so it must be complete before LoadData runs.
    ''' </summary>
    Private editionDoNotShow As Generic.Dictionary(Of Integer, Boolean)
    ''' <summary>
    ''' Reset to False on each Importa click and set from the options dialog only for editions
    ''' imported before. When True, attendance rows are also deleted before re-import.
    ''' </summary>
    Private mustDeletePrecData As Boolean

    Public Sub New(ByVal LocalDbConnection As OleDb.OleDbConnection, ByVal LocalDbPath_ As String, ByVal RemoteDbPath_ As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Init(LocalDbConnection, LocalDbPath_, RemoteDbPath_)
    End Sub


    ''' <summary>
    ''' Runs the setup steps in a fixed order: InitData builds schemas and the lesson-type map,
    ''' LoadData fills rows and computed columns, InitDataBinding gives the grid its bands, and
    ''' ApplicaFiltro needs those bands to exist.
    ''' </summary>
    Private Sub Init(ByVal LocalDbConnection As OleDb.OleDbConnection, ByVal LocalDbPath_ As String, ByVal RemoteDbPath_ As String)
        LocalDbConn = LocalDbConnection
        LocalDbPath = LocalDbPath_
        RemoteDbPath = RemoteDbPath_
        ' The dialog runs modally and is disposed before the remote connection is built, so the
        ' connection string is read only after it closes.
        Dim Frm As New frmOpenDbPathTest()
        Frm.ShowDialog()
        Frm.Dispose()
        ' The remote connection string comes from Principale rather than from RemoteDbPath. The
        ' connection stays open for the form's lifetime.
        RemoteDbConn = New OleDb.OleDbConnection( _
                       Principale.GetDbConnectionString(g.enDbTypes.AlboDb))
        RemoteDbConn.Open()

        ' Must exist before InitData's loop adds entries to it.
        editionDoNotShow = New Generic.Dictionary(Of Integer, Boolean)
        mustDeletePrecData = False

        InitData()

        LoadData()

        InitDataBinding()

        ApplicaFiltro()

    End Sub

    Private Sub InitData()
        Try
            Dim sqlText As String
            ' TraNgiorni is the day count from today to the start date, for example 5 for an
            ' edition starting in five days and negative for past ones; ApplicaFiltro filters on
            ' it. Only editions with a known start date in or after the configured year are
            ' listed. That year comes from an option and falls back to the default given in the
            ' call.
            sqlText = " SELECT Edizioni.IDEdizione, Edizioni.IDEvForm, p_EdizioniDataInizio.DataInizio, DateDiff('d',DateValue(Now()),[DataInizio]) AS TraNgiorni, EvForm.CodEvForm, Edizioni.NumEdizione, Edizioni.NumAnno, Edizioni.TitoloEdizione, Edizioni.TipoEdizione, Edizioni.NumCrediti, Edizioni.NumOreDurata, Edizioni.Costo " & _
                      " FROM (Edizioni LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IDEvForm) LEFT JOIN p_EdizioniDataInizio ON Edizioni.IDEdizione = p_EdizioniDataInizio.IDEdizione " & _
                      " WHERE (p_EdizioniDataInizio.DataInizio IS NOT NULL) And (YEAR(p_EdizioniDataInizio.DataInizio) >= " & CInt(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "YearFromLoadEditionEvents", "2022", False)) & ") "

            ' Prende il numero di lezioni totali e di streaming
            ' per poter individuare quelle che non sono da mostrare per gli eventi FaD (100% streaming)
            Dim sqlText_NumLezSt As String
            ' Sorting by IDEdizione is required: the grouping loop below closes an edition's
            ' counts as soon as the ID changes. An unsorted result would split one edition into
            ' several groups and make Add throw on the repeated key.
            sqlText_NumLezSt = "SELECT [Lezioni].[IDLezione], [Lezioni].[IDEdizione], [Lezioni].[CodTipoLezione] FROM [Lezioni] WHERE (YEAR([Lezioni].[DataLezione])>= " & CInt(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "YearFromLoadEditionEvents", "2022", False)) & ") ORDER BY [Lezioni].[IDEdizione], [Lezioni].[IDLezione]"

            ' Only the schema is loaded here; LoadData fills the rows once the extra columns
            ' exist.
            IXVEBEX.DataUtils.LoadSchema(RemoteDbConn, RmtDt_Edizioni, RmtDa_Edizioni, sqlText, True)
            ' Computed columns with no source field; LoadData writes them per row after each fill.
            RmtDt_Edizioni.Columns.Add("GiaImportata", GetType(Boolean))
            RmtDt_Edizioni.Columns.Add("DoNotShow", GetType(Boolean))
            ' Grid and view are made read-only; LoadData briefly lifts the flag to write the
            ' computed columns.
            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(RmtDt_Edizioni, True)
            RmtDt_Edizioni.DefaultView.AllowDelete = False
            RmtDt_Edizioni.DefaultView.AllowEdit = False
            RmtDt_Edizioni.DefaultView.AllowNew = False

            ' Prende il numero di lezioni totali e di streaming
            IXVEBEX.DataUtils.LoadSchemaAndData(RemoteDbConn, RmtDt_Lezioni, RmtDa_Lezioni, sqlText_NumLezSt, "", True, CommandType.Text, Nothing, Nothing)

            ' Control-break state: the current edition ID (-1 before the first row) and its VOD,
            ' STREAM and total lesson counts.
            Dim idEdizioneLezione As Integer
            idEdizioneLezione = -1
            Dim numLezVod As Integer
            numLezVod = 0
            Dim numLezStr As Integer
            numLezStr = 0
            Dim numLezTot As Integer
            numLezTot = 0

            ' Si assume che la tabella 'RmtDt_Lezioni' sia ordinata per 'IDEdizione'
            For Each riga As DataRow In RmtDt_Lezioni.Rows
                ' Se cambia l'ID dell'edizione che sta trattando
                Dim idEdizione As Integer = CInt(riga("IDEdizione"))
                ' Closes a group when the edition ID changes. Example: rows for edition 5 (VOD,
                ' STREAM) followed by edition 7 (Aula). On the first row of 7, the entry 5 →
                ' (1+1)=2 → True is stored. The -1 test keeps the initial sentinel from being
                ' stored.
                If idEdizioneLezione <> idEdizione And idEdizioneLezione <> -1 Then
                    editionDoNotShow.Add(idEdizioneLezione, (numLezVod + numLezStr) = numLezTot)
                    numLezVod = 0
                    numLezStr = 0
                    numLezTot = 0
                End If

                'NB: in questo caso uso un sistema semplice ed aumenttio sempre uno e non controllo il 'flgStreamingInPresenza', che non è indicativo per conteggiare le lezioni Streaming.
                If riga("CodTipoLezione").ToString.Trim.ToUpper.Equals("VOD") Then numLezVod += 1
                If riga("CodTipoLezione").ToString.Trim.ToUpper.Equals("STREAM") Then numLezStr += 1
                numLezTot += 1
                idEdizioneLezione = idEdizione

            Next
            ' Stores the last group, which the loop never closes because no later ID change
            ' follows it.
            editionDoNotShow.Add(idEdizioneLezione, (numLezVod + numLezStr) = numLezTot)

            ' Only the ID and description of imported editions are read; the table also stays
            ' read-only.
            IXVEBEX.DataUtils.LoadSchema(LocalDbConn, LocDt_EdizioniImportate, LocDa_EdizioniImportate, " SELECT Z_EdizioniImportate.IDEdizione, Z_EdizioniImportate.Descrizione " & _
                                                                                                     " FROM Z_EdizioniImportate ", True)
            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(LocDt_EdizioniImportate, True)
            LocDt_EdizioniImportate.DefaultView.AllowDelete = False
            LocDt_EdizioniImportate.DefaultView.AllowEdit = False
            LocDt_EdizioniImportate.DefaultView.AllowNew = False

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore InitData", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub LoadData()
        Try

            ' Both tables are filled before the loop because each remote row is checked against
            ' the local list.
            IXVEBEX.DataUtils.LoadData(RmtDt_Edizioni, RmtDa_Edizioni, "", True)
            IXVEBEX.DataUtils.LoadData(LocDt_EdizioniImportate, LocDa_EdizioniImportate, "", True)

            ' Aggiorna la colonna GiaImportata
            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(RmtDt_Edizioni, False)
            RmtDt_Edizioni.DefaultView.AllowEdit = True
            For idx As Integer = 0 To RmtDt_Edizioni.Rows.Count - 1
                ' Builds a DataTable.Select filter such as "IDEdizione = 42". Any match marks the
                ' edition as already imported, and uGrid_InitializeRow colours it.
                If LocDt_EdizioniImportate.[Select]("IDEdizione = " & RmtDt_Edizioni.Rows(idx)("IDEdizione").ToString).Length > 0 Then
                    RmtDt_Edizioni.Rows(idx)("GiaImportata") = True
                Else
                    RmtDt_Edizioni.Rows(idx)("GiaImportata") = False
                End If
                ' Looks up the lesson-type flag by edition ID; uGrid_InitializeRow hides rows
                ' where it is True.
                RmtDt_Edizioni.Rows(idx)("DoNotShow") = editionDoNotShow(CInt(RmtDt_Edizioni.Rows(idx)("IDEdizione")))
            Next
            RmtDt_Edizioni.DefaultView.AllowEdit = False
            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(RmtDt_Edizioni, True)

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LoadData ", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub InitDataBinding()
        Try
            ' Binding raises InitializeLayout, which hides every column not listed there,
            ' including the ID and computed columns that the code still reads.
            uGrid.DataSource = RmtDt_Edizioni


        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore InitDataBinding ", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Imports the active grid edition. Any step that fails after the DAO session opens closes it
    ''' and reports through ImpFailed; only success shows the completion message and closes the
    ''' form.
    ''' </summary>
    Private Sub Importa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Importa.Click
        Dim ok_anag_iscr As Boolean = True
        Dim daoAperto As Boolean = False
        Dim StrLogerrore As New System.Text.StringBuilder("")

        Try
            ' Disabling the clicked button blocks a second click during the long import; Finally
            ' enables it again on every exit path.
            If TypeOf sender Is Button Then CType(sender, Button).Enabled = False

            If IsNothing(uGrid.ActiveRow) Then
                MsgBox("Selezionare un evento e riprovare.", MsgBoxStyle.Information)
                Return
            End If

            ' The grid filters by appearance only, so rows outside the filter stay visible and
            ' clickable; this check stops them from being imported.
            If uGrid.ActiveRow.IsFilteredOut Then
                MsgBox("Selezionare un evento e riprovare.", MsgBoxStyle.Information)
                Return
            End If

            ' Reset on every click, so an earlier choice never carries over to a different
            ' edition.
            mustDeletePrecData = False
            ' The options dialog and confirmation appear only for editions already imported; a new
            ' edition goes straight to import.
            If CBool(uGrid.ActiveRow.Cells("GiaImportata").Value) Then
                Dim frm As New frmImportOption()
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.ShowDialog()

                ' This is set only when the edition was imported before. Otherwise the field keeps
                ' the False set at the start of this click.
                mustDeletePrecData = frm.overwriteData

                ' Cancel in the options dialog ends the click; Finally still restores the button
                ' and cursor.
                If frm.cancelImport Then
                    Return
                End If

                Dim msg As String = "Premere [Sì] per avviare l'importazione dell'evento" & vbNewLine & "'" & IXVEBEX.ISIVarie.NullToZero(uGrid.ActiveRow.Cells("TitoloEdizione").Value, "") & "'" & "   DataInizio: " & IXVEBEX.ISIVarie.NullToZero(uGrid.ActiveRow.Cells("DataInizio").Value, "")
                ' The confirmation text reflects the overwrite choice, so the user sees whether
                ' existing data will be deleted or kept.
                If frm.overwriteData Then
                    msg = msg & vbNewLine & "ELIMINANDO i dati esistenti?"
                Else
                    msg = msg & vbNewLine & "MANTENENDO i dati esistenti?"
                End If

                If MsgBoxResult.No = MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) Then
                    Return
                End If
            End If

            ' Finally restores the default cursor on every exit path.
            Me.Cursor = Cursors.WaitCursor

            Dim sqlText As String
            ' Read from a hidden grid column, which still holds its value.
            Dim IDEdizione As Int32 = CInt(uGrid.ActiveRow.Cells("IDEdizione").Value)

            '------------------------------------------------------------------
            'Importazione tutti gli eventi
            '------------------------------------------------------------------

            '--------------------------------------------------
            'Chiusura delle connessioni aperte
            '--------------------------------------------------

            Dim ReadTesserinoSanitarioValue As Boolean
            ' Each option read from the Albo store's "Formazione" section is written as a Boolean
            ' string into the Presenze store's "RilevazionePresenze" section. It must be done
            ' here, while both ISI connections are still open.
            ReadTesserinoSanitarioValue = CBool(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.AlboDbISIConn, "Formazione", "ReadTesserinoSanitario", "False", False))
            ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "ReadTesserinoSanitario", ReadTesserinoSanitarioValue.ToString, "", " ", False)
            ISIBadge.ReadTesserinoSanitario(True)
            ISIBarcode.ReadTesserinoSanitario(True)

            Dim DontReadTesserinoSanitarioInterniSenzaBadgeValue As Boolean
            DontReadTesserinoSanitarioInterniSenzaBadgeValue = CBool(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.AlboDbISIConn, "Formazione", "DontReadTesserinoSanitarioInterniSenzaBadge", "False", False))
            ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "DontReadTesserinoSanitarioInterniSenzaBadge", DontReadTesserinoSanitarioInterniSenzaBadgeValue.ToString, "", " ", False)

            Dim BadgeContactlessMifareValue As Boolean
            BadgeContactlessMifareValue = CBool(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.AlboDbISIConn, "Formazione", "BadgeContactlessMifare", "False", False))
            ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "BadgeContactlessMifare", BadgeContactlessMifareValue.ToString, "", " ", False)
            ISIBadge.ReadMifare1k(True)

            ' Both ISI connections are closed here before the DAO session starts; the Albo one is
            ' reopened only after the DAO session ends.
            Principale.AlboDbISIConn.CloseConnection()
            Principale.PresenzeDbISIConn.CloseConnection()
            ISIADOLibs.ISIConn.CloseOpenDbConnectionFORCED(0)

            '--------------------------------------------------
            'APERTURA LAVORO CON DAO
            '--------------------------------------------------
            Try
                ' DAO OpenDatabase with Options False (not exclusive) and ReadOnly False opens the
                ' local file shared and writable. daoAperto tells the outer Catch whether a close
                ' is needed.
                Principale.PresenzeDbDAOConn = Principale.PresenzeDbDAOEngine.OpenDatabase(LocalDbPath, False, False, ";pwd=<password>")
                daoAperto = True
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore apertura connessione DAO al database LOCALE", ex, False, "", True, True, False)
                CloseDAOconnections()
                ImpFailed(StrLogerrore.ToString)
                Return
            End Try


            '--------------------------------------------------
            'CONTROLLO SE PER L'EVENTO ESISTONO GIA' LA PRESENZE O GLI ISCRIITI
            '--------------------------------------------------
            Dim EsistenoDatiPrecedenti As Boolean = False
            ' One snapshot recordset is reused for both existence checks and closed after each.
            Dim rs As DAO.Recordset

            'Presenze
            sqlText = " SELECT Lezioni.IDEdizione " & _
                      " FROM EdizionePresenze INNER JOIN Lezioni ON EdizionePresenze.IDLezione = Lezioni.IDLezione " & _
                      " WHERE Lezioni.IDEdizione = " & CStr(IDEdizione)

            rs = Principale.PresenzeDbDAOConn.OpenRecordset(sqlText, DAO.RecordsetTypeEnum.dbOpenSnapshot)
            ' One matching attendance row is enough to mark prior data; the recordset is closed
            ' right away.
            If Not rs.EOF Then EsistenoDatiPrecedenti = EsistenoDatiPrecedenti Or ok_anag_iscr
            rs.Close()

            'Iscritti
            sqlText = " SELECT IDEdizione " & _
                      " FROM EdizioneIscritti " & _
                      " WHERE IDEdizione = " & CStr(IDEdizione)

            rs = Principale.PresenzeDbDAOConn.OpenRecordset(sqlText, DAO.RecordsetTypeEnum.dbOpenSnapshot)
            If Not rs.EOF Then EsistenoDatiPrecedenti = EsistenoDatiPrecedenti Or ok_anag_iscr
            rs.Close()


            '--------------------------------------------------
            'CANCELLAZIONE EVENTUALI DATI PRECEDENTE
            '--------------------------------------------------
            If EsistenoDatiPrecedenti Then

                ' Attendance rows are deleted only when the user chose overwrite. Subscriber rows
                ' below are deleted whenever any prior data exists, because the import rewrites
                ' them anyway.
                If mustDeletePrecData Then
                    'Eliminare i dati della presenze
                    sqlText = " DELETE *  FROM EdizionePresenze  WHERE (((EdizionePresenze.IDLezione) In (SELECT Lezioni.IDLezione  FROM Lezioni  WHERE (((Lezioni.IDEdizione)=" & CStr(IDEdizione) & "))  ))) "
                    Try
                        Principale.PresenzeDbDAOConn.Execute(sqlText)
                    Catch ex As Exception
                        IXVEBEX.ErrorLog.Log("Errore nella cancellazioni dei dati dalla tabella ""EdizionePresenze""", ex, False, "", True, True, False)
                        CloseDAOconnections()
                        ImpFailed(StrLogerrore.ToString)
                        Return
                    End Try
                End If

                'Eliminare i dati da EdizioneIscritti
                sqlText = " DELETE *  FROM EdizioneIscritti  WHERE EdizioneIscritti.IDEdizione = " & CStr(IDEdizione) & " "
                ' A failure here stops the import before any table is copied.
                Try
                    Principale.PresenzeDbDAOConn.Execute(sqlText)
                Catch ex As Exception
                    IXVEBEX.ErrorLog.Log("Errore nella cancellazioni dei dati dalla tabella ""EdizioneIscritti""", ex, False, "", True, True, False)
                    CloseDAOconnections()
                    ImpFailed(StrLogerrore.ToString)
                    Return
                End Try

            End If


            '--------------------------------------------------
            'IMPORTAZIONE DELLE TABELLE
            '--------------------------------------------------
            Dim listImportTable As String() = {"Persone", "Q_CodStatoPersona", "EvForm", "Badges", "LezioneDocenti", "tb_clienti", "tb_tipi_ordine", "Z_Ordini", "Edizioni", "Lezioni", "U_Utenti"}
            ' Collects failures across all tables instead of stopping at the first one; the check
            ' after the subscriber import acts on it.
            Dim OK_STATUS As Boolean = True

            For Each tableName In listImportTable
                ' Each table is first copied into the existing local table. OrElse runs the
                ' drop-and-recreate attempt only if that fails. These calls pass -1, so every row
                ' of each table is replaced, not just this edition's rows.
                If Not (ImportDaoTable(tableName, g.AlboDbFileName, Principale.PresenzeDbDAOConn, False) OrElse ImportDaoTable(tableName, g.AlboDbFileName, Principale.PresenzeDbDAOConn, True)) Then
                    StrLogerrore.AppendLine("Errore import tabella " & tableName)
                    OK_STATUS = False
                End If
            Next

            ' Va copiata solo la parte dalla prima lezione in poi
            Dim anagraficaCamposelect As String = " IDEdizione, IDPersona, NumIscrizione, DataIscrizione, flgPrenotazione, flgConfermaPagamento, flgDocente, flgTutor, Descrizione, EuroQuotaIscrizione, flgStampaCertificato, DataStampaCertificato, UtenteStampaCertificato, NomeQuota, flgImportato, flgDaPortale, PortaleIDIscrizione, flgCoordinatore, flgDaXML "
            ' Se non riesci ad importare una tabella prova ad ELIMINARE la tabella locale e ad inportarla direttamente estrapolandola dal mdb remoto.
            ' Perdo certamente le edizioni precedentemente importate ma continuare con l'importazione probabilmente è meglio che non fare nulla.
            If Not ImportDaoTableEdizione("EdizioneIscritti", IDEdizione, g.AlboDbFileName, Principale.PresenzeDbDAOConn, False, anagraficaCamposelect) Then
                ' Offers a drop-and-recreate fallback only after the edition-scoped import fails,
                ' and needs Yes and then OK. Any other answer records the failure and leaves the
                ' table as it is.
                If MsgBox("Errore durante l'importazione della tabella EdizioneIscritti" & vbNewLine & vbNewLine & "Provo ad ELIMINARE la tabella prima di importarla?" & vbNewLine & vbNewLine & "Note: Questa operazione POTREBBE COMPORTARE LA PERDITA DI DATI", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    If MsgBox("Premere OK per ELIMINARE e ricreare la tabella EdizioneIscritti." & vbNewLine & vbNewLine & "Questa operazione POTREBBE COMPORTARE LA PERDITA DI DATI", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok Then
                        ' The fallback uses ImportDaoTable, so it recreates the table with all
                        ' editions' subscriber rows, limited to the listed columns.
                        If Not ImportDaoTable("EdizioneIscritti", g.AlboDbFileName, Principale.PresenzeDbDAOConn, True, anagraficaCamposelect) Then
                            StrLogerrore.AppendLine("Errore import tabella EdizioneIscritti")
                            OK_STATUS = False
                        End If
                    Else
                        StrLogerrore.AppendLine("Errore import tabella EdizioneIscritti, Tabella non importata")
                        OK_STATUS = False
                    End If
                Else
                    StrLogerrore.AppendLine("Errore import tabella EdizioneIscritti, Tabella non importata")
                    OK_STATUS = False
                End If
            End If

            ' Any failed table ends the import here, before the edition is recorded as imported.
            If Not OK_STATUS Then
                CloseDAOconnections()
                ImpFailed(StrLogerrore.ToString)
                Return
            End If

            'Correzioni bachi
            Try
                ' Deleting before inserting keeps one Z_EdizioniImportate row per edition, even on
                ' re-import.
                Dim lestSqlText As String = "DELETE FROM Z_EdizioniImportate WHERE IDEdizione = " & IDEdizione
                Principale.PresenzeDbDAOConn.Execute(lestSqlText)

                ' Single quotes in the title are doubled so the string literal stays valid, e.g.
                ' O'Neil → O''Neil.
                lestSqlText = "INSERT INTO Z_EdizioniImportate (IDEdizione, Descrizione) VALUES (" & IDEdizione & ",'" & CStr(IXVEBEX.ISIVarie.NullToZero(uGrid.ActiveRow.Cells("TitoloEdizione").Value, "")).Replace("'", "''") & "')"
                Principale.PresenzeDbDAOConn.Execute(lestSqlText)

                ' Clears this edition's rows in Z_LezioniEsportate after the lessons have been
                ' re-copied.
                Principale.PresenzeDbDAOConn.Execute("DELETE FROM Z_LezioniEsportate WHERE IDEdizione = " & IDEdizione)

            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore nel salvataggio delle informazioni sull'evento importato ", ex, False, "", True, True, False)
                CloseDAOconnections()
                ImpFailed(StrLogerrore.ToString)
                Return
            End Try


            ' The DAO session ends here on the success path; the steps below use the ISI
            ' connection or the file system.
            CloseDAOconnections()

            'Segnalazione dell'effettuata importazione all'interno del DB Principale della DRAVOLIX
            Try
                ' Failing to set flgEsportatoInRilevPres on the remote edition is only logged; the
                ' import still counts as done.
                Principale.AlboDbISIConn.OpenConnection()
                Dim lestSqlText As String = " UPDATE Edizioni " & _
                                            "   SET  flgEsportatoInRilevPres = True " & _
                                            "  WHERE IDEdizione = " & IDEdizione
                Principale.AlboDbISIConn.ISIExecuteNonQuery(lestSqlText)
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore nell'aggiornamento dell'evento sul DB Principale della DRAVOLIX (impossibile spuntare l'evento come importato in Rilevazione Presenze)", ex, False, "", True, True, False)
            End Try

            'Importazione foto tesserini
            StrLogerrore.Append(vbNewLine & "Importazione foto tesserini...")
            Try

                ' Both paths are made by plain concatenation, so each base path has to end with a
                ' separator for the result to be the FotoProfessionisti subfolder.
                Dim AlboFotoProfDirInfo As New IO.DirectoryInfo(g.AlboDbPath & "FotoProfessionisti")
                Dim PresenzeFotoProfDirInfo As New IO.DirectoryInfo(g.PresenzeDbPath & "FotoProfessionisti")

                If Not AlboFotoProfDirInfo.Exists Then
                    StrLogerrore.Append("non trovate" & vbNewLine)
                Else
                    ' The local photo folder is created on first use, so a missing target folder
                    ' never blocks the copy.
                    If Not PresenzeFotoProfDirInfo.Exists Then PresenzeFotoProfDirInfo.Create()

                    ' Both listings are taken once, before copying, so files copied in this run do
                    ' not show up in presenzeFiles.
                    Dim AlboFiles As IO.FileInfo() = AlboFotoProfDirInfo.GetFiles("*.jpg")
                    Dim presenzeFiles As IO.FileInfo() = PresenzeFotoProfDirInfo.GetFiles("*.jpg")
                    Dim idx As Integer = -1
                    Dim copiateAggiornate As Integer = 0
                    For AlboIndice = 0 To AlboFiles.Length - 1
                        idx = -1
                        ' Linear search by file name; idx keeps the last match, and -1 means no
                        ' local file has that name.
                        For presenzeIndice = 0 To presenzeFiles.Length - 1
                            If presenzeFiles(presenzeIndice).Name = AlboFiles(AlboIndice).Name Then idx = presenzeIndice
                        Next

                        ' A photo missing locally is copied with overwrite on.
                        If idx = -1 Then
                            AlboFiles(AlboIndice).CopyTo(PresenzeFotoProfDirInfo.FullName & "\" & AlboFiles(AlboIndice).Name, True)
                            copiateAggiornate += 1
                            Dim fi As New IO.FileInfo(PresenzeFotoProfDirInfo.FullName & "\" & AlboFiles(AlboIndice).Name)
                            ' Both timestamps are set to the source's values so the next run's
                            ' comparison sees the files as identical.
                            fi.CreationTime = AlboFiles(AlboIndice).CreationTime
                            fi.LastWriteTime = AlboFiles(AlboIndice).LastWriteTime
                        Else
                            ' A photo is skipped only when creation time, last write time and
                            ' length all match. Any difference, such as a newer LastWriteTime at
                            ' the same size, recopies it with the source timestamps.
                            If AlboFiles(AlboIndice).CreationTime = presenzeFiles(idx).CreationTime And _
                            AlboFiles(AlboIndice).LastWriteTime = presenzeFiles(idx).LastWriteTime And _
                            AlboFiles(AlboIndice).Length = presenzeFiles(idx).Length Then
                                ' identici => non copiare
                            Else
                                AlboFiles(AlboIndice).CopyTo(PresenzeFotoProfDirInfo.FullName & "\" & AlboFiles(AlboIndice).Name, True)
                                copiateAggiornate += 1
                                Dim fi As New IO.FileInfo(PresenzeFotoProfDirInfo.FullName & "\" & AlboFiles(AlboIndice).Name)
                                fi.CreationTime = AlboFiles(AlboIndice).CreationTime
                                fi.LastWriteTime = AlboFiles(AlboIndice).LastWriteTime
                            End If
                        End If
                    Next AlboIndice

                    ' copiateAggiornate counts new and refreshed photos together; the text goes
                    ' into StrLogerrore, which is not shown on success.
                    StrLogerrore.Append("fatto. File copiati/aggiornati=" & copiateAggiornate.ToString & vbNewLine)
                End If

            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore nell'importazione delle foto dei tesserini ", ex, False, "", True, True, False)
                ' A photo-copy error is only logged and added to the text; the completion message
                ' and Close below still follow.
                StrLogerrore.Append("fallito." & vbNewLine & """" & ex.Message & """")
            End Try


            MsgBox("Importazione terminata!", MsgBoxStyle.Information)
            Close()

        Catch ex As Exception
            ' Catches errors not handled by the inner Try blocks; the DAO session is closed only
            ' if it was opened.
            IXVEBEX.ErrorLog.Log("Errore nell'importazione dei dati", ex, False, "", True, True, False)
            If daoAperto Then CloseDAOconnections()

        Finally
            ' Re-enabling happens even after Close, and even on the early returns from the
            ' validation checks.
            If TypeOf sender Is Button Then CType(sender, Button).Enabled = True
            Try
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Finally", ex, False, "", True, True, False)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Writes the accumulated table errors to the log and shows one failure message; an error while
    ''' reporting is logged, not rethrown.
    ''' </summary>
    Private Sub ImpFailed(ByVal stLogErrore As String)
        Try
            IXVEBEX.ErrorLog.Log("Errore nell'importazione dei dati", Nothing, False, stLogErrore, True, False, False)
            MsgBox("Importazione Dati FALLITA!", MsgBoxStyle.Critical, "Errore!")

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore ImpFailed", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Swallows any error on close, so the many failure paths can call it without tracking whether
    ''' the session is still open.
    ''' </summary>
    Private Sub CloseDAOconnections()
        Try
            Principale.PresenzeDbDAOConn.Close()
        Catch ex As Exception
            'ho cercareto di chiudere una connessione già chiusa
        End Try
    End Sub


    ''' <summary>True when the DAO database has a table (or saved query) of that name.</summary>
    Private Function ExistDaoTable(ByVal pTableName As String, ByVal pDaoDb As DAO.Database) As Boolean
        Try
            ' WHERE 1=0 returns no rows, so only the name is tested. Any error, such as an unknown
            ' table, is read as "does not exist".
            pDaoDb.OpenRecordset("SELECT * FROM [" & pTableName & "] WHERE 1=0", DAO.RecordsetTypeEnum.dbOpenSnapshot).Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refreshes one local table from the source file in three phases, each in its own Try: delete
    ''' rows, optionally drop the table, then copy. A positive pIdEdizione limits the delete and
    ''' copy to that edition; zero or less means the whole table. It returns False at the first
    ''' failing phase.
    ''' </summary>
    Private Function ImportDaoTableEdizione(ByVal pTableName As String, _
                                            ByVal pIdEdizione As Integer, _
                                            ByVal pSourceMdbPathName As String, _
                                            ByVal pDaoDbDest As DAO.Database, _
                                            ByVal pEliminaEricreaLaTabellaDestinazione As Boolean, _
                                            Optional ByVal pCampiSelect As String = " * ") As Boolean
        'NB: Try-Catch è interno perchè altrimenti per un errore
        ' restituirebbe False ed uscebbe dalla sub ImportDataTable


        'NB: l'input pSourceTable può essere del tipo:
        ' Lezioni
        ' oppure
        ' MS Access;DATABASE=C:\sasas\sasas.mdb;PWD=<password>].[Lezioni


        '-------------------------------------
        ' Dichiarazione Variabili Locali
        '-------------------------------------
        Dim sqlText As String

        '-------------------------------------
        ' ELIMINAZIONE DEI DATI
        '-------------------------------------
        Try
            'Se la tablla esiste
            If ExistDaoTable(pTableName, pDaoDbDest) Then
                ' For example, pIdEdizione 42 gives "DELETE * FROM EdizioneIscritti WHERE
                ' IDEdizione = 42"; -1 empties the whole table.
                sqlText = "DELETE * FROM " & pTableName
                If pIdEdizione > 0 Then sqlText &= " WHERE IDEdizione = " & pIdEdizione
                pDaoDbDest.Execute(sqlText)
            End If

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore nella cancellazione dei dati dalla tablla da copiare '" & pTableName & "'", ex, False, "", True, True, False)
            Return False
        End Try

        'ELIMINAZIONE DELLA TABELLA DI DESTINAZIONE
        If pEliminaEricreaLaTabellaDestinazione Then
            ' Runs only on request, after rows were already deleted, so a failed drop leaves the
            ' table empty.
            Try

                'Se esite la tabella
                If ExistDaoTable(pTableName, pDaoDbDest) Then
                    ' After the drop, the existence check below fails, so the copy takes the
                    ' SELECT INTO branch and recreates the table with the source's column set.
                    pDaoDbDest.TableDefs.Delete(pTableName)
                End If

            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore nel'eliminazione della tabella da copiare '" & pTableName & "'", ex, False, "", True, True, False)
                Return False
            End Try
        End If

        '-------------------------------------
        ' IMPORTAZIONE E CREAZIONE
        '-------------------------------------
        Try

            'Se il DB di dest ha la tabella
            If ExistDaoTable(pTableName, pDaoDbDest) Then

                ' Lessons get an extra filter: only lessons without a final check whose type is
                ' empty, null, 'Aula' or 'StreamEdAula' are copied. VOD and STREAM lessons never
                ' reach the local table.
                If pTableName = "Lezioni" Then
                    ' The source table is named with Jet's bracketed external-database syntax, so
                    ' no separate connection to the source file is opened.
                    sqlText = "INSERT INTO [" & pTableName & "] " & _
                            " SELECT   " & pCampiSelect & _
                            "  FROM [MS Access;DATABASE=" & pSourceMdbPathName & ";PWD=<password>].[" & pTableName & "]" & _
                            " WHERE ([" & pTableName & "].[flgVerificaFinale] = False)  " & _
                            " AND  " & _
                            " ( Lezioni.CodTipoLezione = ''  OR " & _
                            " Lezioni.CodTipoLezione = 'Aula'  OR " & _
                            " Lezioni.CodTipoLezione = 'StreamEdAula'  OR  " & _
                            " Lezioni.CodTipoLezione IS NULL " & _
                            " ) "
                    ' Appended with AND because the Lezioni branch already has a WHERE clause; the
                    ' other branch below starts one.
                    If pIdEdizione > 0 Then sqlText &= " AND  IDEdizione = " & pIdEdizione
                Else
                    sqlText = "INSERT INTO [" & pTableName & "] " & _
                    " SELECT   " & pCampiSelect & _
                    "  FROM [MS Access;DATABASE=" & pSourceMdbPathName & ";PWD=<password>].[" & pTableName & "]"
                    If pIdEdizione > 0 Then sqlText &= " WHERE IDEdizione = " & pIdEdizione
                End If
                ' INSERT INTO appends to the existing table, so its columns must accept those
                ' chosen by pCampiSelect.
                pDaoDbDest.Execute(sqlText)

            Else 'Altrimenti andartela crearla

                If pTableName = "Lezioni" Then
                    sqlText = "SELECT " & pCampiSelect & " INTO [" & pTableName & "] " & _
                            " FROM [MS Access;DATABASE=" & pSourceMdbPathName & ";PWD=<password>].[" & pTableName & "]" & _
                            " WHERE ([" & pTableName & "].[flgVerificaFinale] = False)  " & _
                            " AND  " & _
                            " ( Lezioni.CodTipoLezione = ''  OR " & _
                            " Lezioni.CodTipoLezione = 'Aula'  OR " & _
                            " Lezioni.CodTipoLezione = 'StreamEdAula'  OR  " & _
                            " Lezioni.CodTipoLezione IS NULL " & _
                            " ) "

                    If pIdEdizione > 0 Then sqlText &= " AND  IDEdizione = " & pIdEdizione
                Else
                    ' SELECT INTO creates the table from the selected columns, so a table
                    ' recreated through the EdizioneIscritti fallback has only the listed fields.
                    sqlText = "SELECT " & pCampiSelect & " INTO [" & pTableName & "] " & _
                    " FROM [MS Access;DATABASE=" & pSourceMdbPathName & ";PWD=<password>].[" & pTableName & "]"

                    If pIdEdizione > 0 Then sqlText &= " WHERE IDEdizione = " & pIdEdizione
                End If

                pDaoDbDest.Execute(sqlText)

            End If

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore nell'importazione dei dati della tabella '" & pTableName & "'", ex, False, "", True, False, False)
            Return False
        End Try

        ' Reached only when all three phases succeeded.
        Return True
    End Function

    Private Function ImportDaoTable(ByVal pTableName As String, _
                                     ByVal pSourceMdbPathName As String, _
                                     ByVal pDaoDbDest As DAO.Database, _
                                     ByVal pEliminaEricreaLaTabellaDestinazione As Boolean, _
                                     Optional ByVal pCampiSelect As String = " * ") As Boolean

        ' Passing -1 turns off the edition filter, so the whole table is deleted and copied.
        Return ImportDaoTableEdizione(pTableName, -1, pSourceMdbPathName, pDaoDbDest, pEliminaEricreaLaTabellaDestinazione, pCampiSelect)

    End Function


    ''' <summary>
    ''' Styles the grid once when it is bound. Every column gets NoEdit and position 100, so columns
    ''' not named in the Select are hidden and sorted last, while listed ones get positions 1 to 9.
    ''' </summary>
    Private Sub uGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles uGrid.InitializeLayout
        Try

            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 9

            e.Layout.Override.RowAppearance.FontData.Name = "Arial"
            e.Layout.Override.RowAppearance.FontData.SizeInPoints = 10
            e.Layout.Override.RowAlternateAppearance.BackColor = Color.FromArgb(240, 240, 240)
            e.Layout.Override.RowAppearance.BorderColor = Color.FromArgb(150, 150, 150)

            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate

            ' Users have no filter UI; ApplicaFiltro alone sets the filter conditions.
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            ' Filtered-out rows stay visible and only change appearance, which is why
            ' Importa_Click checks IsFilteredOut.
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            ' Shows ascending order on DataInizio in the header as the initial sort.
            e.Layout.Bands(0).Columns("DataInizio").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

            With CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
                .DisplayLayout.Override.MinRowHeight = 28
                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                Dim enumColumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                enumColumn = .DisplayLayout.Bands(0).Columns.GetEnumerator
                Do While enumColumn.MoveNext()
                    col = enumColumn.Current
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    col.Header.VisiblePosition = 100
                    col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    Select Case col.Key
                        Case "DataInizio"
                            col.Width = 82
                            col.Header.VisiblePosition = 1
                            col.Header.Caption = "Data Inizio"
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                        Case "CodEvForm"
                            col.Width = 55
                            col.Header.VisiblePosition = 2
                            col.Header.Caption = "Codice"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "NumEdizione"
                            col.Width = 35
                            col.Header.VisiblePosition = 3
                            col.Header.Caption = "Ediz."
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                        Case "NumAnno"
                            col.Width = 40
                            col.Header.VisiblePosition = 4
                            col.Header.Caption = "Anno"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                        Case "TitoloEdizione"
                            col.Width = 340
                            col.Header.VisiblePosition = 5
                            col.Header.Caption = "Titolo"
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "TipoEdizione"
                            col.Width = 80
                            col.Header.VisiblePosition = 6
                            col.Header.Caption = "Tipo"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "NumCrediti"
                            col.Width = 50
                            col.Header.VisiblePosition = 7
                            col.Header.Caption = "Crediti"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Hidden = True

                        Case "NumOreDurata"
                            col.Width = 36
                            col.Header.VisiblePosition = 8
                            col.Header.Caption = "Ore"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                        Case "Costo"
                            col.Width = 70
                            col.Header.VisiblePosition = 9
                            col.Header.Caption = "Costo"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                        ' Hides IDEdizione, TraNgiorni, GiaImportata, DoNotShow and any other
                        ' unlisted column; they stay readable through Cells.
                        Case Else
                            col.Hidden = True
                    End Select

                Loop

            End With

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore GridLayout ", ex, False, "", True, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Runs for each row as it is created or refreshed, applying the two computed flags from
    ''' LoadData.
    ''' </summary>
    Private Sub uGrid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles uGrid.InitializeRow
        Try
            If CBool(e.Row.Cells("GiaImportata").Value) Then
                e.Row.Appearance.BackColor = Color.FromArgb(175, 228, 255)
                e.Row.Appearance.ForeColor = Color.FromArgb(0, 0, 0)
            End If

            ' Hides editions whose lessons are all VOD or STREAM, since none of their lessons
            ' would be imported.
            If CBool(e.Row.Cells("DoNotShow").Value) Then
                e.Row.Hidden = True
            End If

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore uGrid_InitializeRow", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the active row selected after any selection change.
    ''' </summary>
    Private Sub uGrid_AfterSelectChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles uGrid.AfterSelectChange
        Try
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then Return
            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected = True
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the TraNgiorni filter from the uosFiltro value. Example: a value of 30 with any
    ''' index but 5 keeps editions starting from today up to 30 days ahead. Index 5 drops the lower
    ''' bound, so past editions also pass, and the first row is activated.
    ''' </summary>
    Private Sub ApplicaFiltro()
        Try

            ' Returns early while the edition table is not built yet, which covers a ValueChanged
            ' raised before Init finishes.
            If IsNothing(RmtDt_Edizioni) Then Return
            Me.Cursor = Cursors.WaitCursor

            Dim cf As Infragistics.Win.UltraWinGrid.ColumnFiltersCollection = uGrid.DisplayLayout.Bands(0).ColumnFilters
            cf.ClearAllFilters()

            ' CInt on uosFiltro.Value means every option value must convert to an integer.
            cf("TraNgiorni").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThanOrEqualTo, CInt(uosFiltro.Value))
            If uosFiltro.CheckedIndex <> 5 Then
                cf("TraNgiorni").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThanOrEqualTo, 0)
            Else
                ' DoEvents lets pending UI messages run before the first grid row is made active.
                Application.DoEvents()
                If uGrid.Rows.Count > 0 Then uGrid.ActiveRow = uGrid.Rows(0)
            End If

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore ApplicaFiltro ", ex, False, "", True, True, False)
        Finally
            Try
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore ApplicaFiltro Finally", ex, False, "", True, True, False)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Disposes only the connection this form opened; LocalDbConn belongs to the caller and stays
    ''' open.
    ''' </summary>
    Private Sub frmImportazione_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If RemoteDbConn IsNot Nothing Then RemoteDbConn.Dispose()

    End Sub

    ''' <summary>
    ''' Closing the form raises the Closing handler, which disposes the remote connection.
    ''' </summary>
    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Esci.Click
        Try
            Me.Close()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Esci_Click ", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Each change of the filter option rebuilds the grid filter straight away.
    ''' </summary>
    Private Sub uosFiltro_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uosFiltro.ValueChanged
        Try
            ApplicaFiltro()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore uosFiltro_ValueChanged ", ex, False, "", True, True, False)
        End Try
    End Sub

End Class
