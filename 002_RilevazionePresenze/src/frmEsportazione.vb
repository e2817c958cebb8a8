' Lets the user pick an edition and one of its lessons, then copies that lesson's recorded swipes
' from the local presences database into the remote database and marks the lesson as exported
' locally. Init shows a path dialog and builds two read-only DataTables through OleDb adapters;
' the editions list is filtered by the uceMostraTutti checkbox, and activating an edition row
' reloads the lessons grid, whose Stato column is filled in code. Esporta_Click validates the
' selection and asks for confirmation. In one remote transaction it deletes non-web presences,
' enrolls missing persons, inserts first-entry and last-exit times and updates the lesson. The
' local export record is written only after the commit.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Text
Imports System.Data.OleDb
Imports IXVEBEX
Imports ISIADOLibs

''' <summary>
''' The base SELECT texts below end without a WHERE clause, so LoadDataEdizioni and LoadDataLezioni
''' can append their filters to them and put the result into the adapters' CommandText.
''' </summary>
Public Class frmEsportazione
    ''' <summary>
    ''' Connection passed in by the caller and used only by the LoadSchema calls in InitData; the
    ''' export itself goes through Principale's connections.
    ''' </summary>
    Private LocalDbConn As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Editions shown in ugEventi. dtEdizioni and daEdizioni get their values only from LoadSchema
    ''' in InitData, and LoadDataEdizioni refills the table by changing daEdizioni's CommandText.
    ''' </summary>
    Private dtEdizioni As DataTable
    Private daEdizioni As OleDbDataAdapter
    ''' <summary>
    ''' Lessons of the active edition shown in ugLezioni, plus the Stato column that InitData adds
    ''' and LoadDataLezioni fills.
    ''' </summary>
    Private dtLezioni As DataTable
    Private daLezioni As OleDbDataAdapter

    ''' <summary>
    ''' Subquery text that LoadDataEdizioni inserts inside IN(...) when the "show all" box is
    ''' unchecked.
    ''' </summary>
    Private stSQLlistaIDEdizioneDaEsportare As String

    ''' <summary>
    ''' Base editions query; LoadDataEdizioni appends the WHERE clause.
    ''' </summary>
    Private stSQLlistaEventi As String
    ''' <summary>
    ''' Base lessons query; LoadDataLezioni appends the IDEdizione filter.
    ''' </summary>
    Private stSQLlistaLezioni As String

    Private stSQLlistaLezioniFiltrata As String 'Per eventuali filtri ulteriori
    Private stSQLlistaEventiFiltrata As String  'Per eventuali filtri ulteriori

    ''' <summary>
    ''' Init has to come after InitializeComponent, because it configures and binds the grids and
    ''' checkbox that InitializeComponent creates.
    ''' </summary>
    Public Sub New(ByVal LocalDbConnection As OleDb.OleDbConnection)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata InitializeComponent()
        Me.Init(LocalDbConnection)
    End Sub

    Private Sub Init(ByVal LocalDbConnection As System.Data.OleDb.OleDbConnection)
        LocalDbConn = LocalDbConnection

        ' ------------------------------------------------------------------------------
        ' Carica elenco eventi ed edizioni sul database delle rilevazioni scaricate
        ' ------------------------------------------------------------------------------

        Dim fmOpenDbPathTest As New frmOpenDbPathTest
        ' The dialog is modal, so nothing is queried until it closes, and its result is not
        ' checked. It is disposed at once because a form shown with ShowDialog is not disposed
        ' when it closes.
        fmOpenDbPathTest.ShowDialog()
        fmOpenDbPathTest.Dispose()
        ' The order is required. InitData creates dtEdizioni and daEdizioni, LoadDataEdizioni
        ' needs daEdizioni.SelectCommand, and InitDataBinding binds the tables that now exist.
        Me.InitData()

        Me.LoadDataEdizioni()

        Me.InitDataBinding()
    End Sub

    Private Sub InitDataBinding()
        Try
            ' The InitializeLayout handlers pick columns by the aliases used in the SELECTs
            ' (Codice, Titolo, Data, Stato and so on), so renaming an alias means changing the
            ' matching Case as well.
            Me.ugEventi.DataSource = dtEdizioni
            Me.ugLezioni.DataSource = dtLezioni
        Catch ex As Exception
            ErrorLog.Log("Errore InitDataBinding ", ex, False, "", True, True, False)
        End Try

    End Sub
    Private Sub InitData()
        Try
            ' Keeps an edition only if at least one of its lessons has a row in EdizionePresenze,
            ' and if p_NumLezioniZLezioniEsportate.NumLezioni is smaller than
            ' p_NumLezioniLezioni.NumLezioni. The first value is read as 0 when the LEFT JOIN
            ' finds no row. For example, 3 against 5 keeps the edition, 5 against 5 drops it, and
            ' no matching row against 5 keeps it.
            stSQLlistaIDEdizioneDaEsportare = " SELECT EdizioniRilevate.IDEdizione " & _
                                              " FROM (SELECT DISTINCT Lezioni.IDEdizione FROM EdizionePresenze INNER JOIN Lezioni ON EdizionePresenze.IDLezione = Lezioni.IDLezione) AS EdizioniRilevate INNER JOIN (p_NumLezioniLezioni LEFT JOIN p_NumLezioniZLezioniEsportate ON p_NumLezioniLezioni.IDEdizione = p_NumLezioniZLezioniEsportate.IDEdizione) ON EdizioniRilevate.IDEdizione = p_NumLezioniLezioni.IDEdizione  " & _
                                              " WHERE (((IIf(IsNull([p_NumLezioniZLezioniEsportate].[NumLezioni]),0,[p_NumLezioniZLezioniEsportate].[NumLezioni]))<[p_NumLezioniLezioni].[NumLezioni])) "

            ' The INNER JOIN on Z_EdizioniImportate limits the list to editions listed there. The
            ' LEFT JOINs keep editions that have no EvForm or no p_EdizioniDataInizio row, leaving
            ' Codice or DataInizio null.
            stSQLlistaEventi = " SELECT Edizioni.IDEdizione, Edizioni.IDEvForm, EvForm.CodEvForm AS Codice, Edizioni.NumAnno AS Anno, Edizioni.NumEdizione, " & _
                                       "Edizioni.TitoloEdizione AS Titolo, Edizioni.TipoEdizione AS Tipo, Edizioni.NumOreDurata, Edizioni.Costo, Edizioni.CodModalitaGestioneEvento, " & _
                                       "p_EdizioniDataInizio.DataInizio " & _
                                       " FROM ((Edizioni LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IdEvForm) INNER JOIN Z_EdizioniImportate ON Edizioni.IDEdizione = Z_EdizioniImportate.IDEdizione) LEFT JOIN p_EdizioniDataInizio ON Edizioni.IDEdizione = p_EdizioniDataInizio.IDEdizione "


            ' Before the first load the filtered text is the unfiltered base. dtEdizioni and
            ' daEdizioni are still Nothing when passed in, and LoadSchema is the only place in
            ' this class that gives them a value.
            stSQLlistaEventiFiltrata = stSQLlistaEventi
            IXVEBEX.DataUtils.LoadSchema(LocalDbConn, dtEdizioni, daEdizioni, stSQLlistaEventiFiltrata, True)
            ' Read-only columns plus a view that refuses add, edit and delete make the editions
            ' grid display-only.
            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(dtEdizioni, True)
            dtEdizioni.DefaultView.AllowDelete = False
            dtEdizioni.DefaultView.AllowEdit = False
            dtEdizioni.DefaultView.AllowNew = False

            ' Times are stored as minutes and split with integer division and Mod. For example,
            ' OrarioInizio 545 gives 545\60 = 9 and 545 Mod 60 = 5, shown as "09:05". IsRilevata
            ' is true when the lesson has any EdizionePresenze row, and IsEsportata is true when
            ' it has a Z_LezioniEsportate row.
            stSQLlistaLezioni = " SELECT Lezioni.IDLezione, Lezioni.IDEdizione, Lezioni.DataLezione AS Data, " & _
                                 "Format([Lezioni].[OrarioInizio]\60,'00') & ':' & Format(([Lezioni].[OrarioInizio] Mod 60),'00') AS OraInizio, " & _
                                 "Format([Lezioni].[OrarioFine]\60,'00') & ':' & Format(([Lezioni].[OrarioFine] Mod 60),'00') AS OraFine, " & _
                                 "(Lezioni.NumCreditiLezione) AS Crediti, Lezioni.LuogoLezione AS Luogo, Lezioni.Materia & ' - ' & L_EvFormMaterie.Nome AS Materia, " & _
                                 "CBool(IIf(IsNull([ListaLezioniRilevate].[IDLezione]),False,True)) AS IsRilevata, " & _
                                 "CBool(IIf(IsNull(Z_LezioniEsportate.IDLezione),False,True)) AS IsEsportata " & _
                                 " FROM Z_LezioniEsportate RIGHT JOIN ((Lezioni LEFT JOIN L_EvFormMaterie ON Lezioni.Materia = L_EvFormMaterie.CodMateria) LEFT JOIN [SELECT DISTINCT EdizionePresenze.IDLezione FROM EdizionePresenze ]. AS ListaLezioniRilevate ON Lezioni.IDLezione = ListaLezioniRilevate.IDLezione) ON Z_LezioniEsportate.IDLezione = Lezioni.IDLezione "

            ' Like the editions pair, dtLezioni and daLezioni are assigned only by this LoadSchema
            ' call.
            IXVEBEX.DataUtils.LoadSchema(LocalDbConn, dtLezioni, daLezioni, stSQLlistaLezioni, True)
            ' Stato is added after the schema load, so it is not part of the query. It is added
            ' before the read-only flag is set, so LoadDataLezioni must lift the flag before
            ' writing it.
            dtLezioni.Columns.Add("Stato", GetType(String))
            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(dtLezioni, True)
            dtLezioni.DefaultView.AllowDelete = False
            dtLezioni.DefaultView.AllowEdit = False
            dtLezioni.DefaultView.AllowNew = False
        Catch ex As Exception
            ErrorLog.Log("Errore InitData", ex, False, "", True, True, False)
        End Try

    End Sub

    Private Sub LoadDataEdizioni()
        Try
            ' When the box is unchecked, only editions that still have lessons left to export are
            ' shown (see the subquery in InitData). When it is checked, every edition in
            ' Z_EdizioniImportate is shown.
            If Not uceMostraTutti.Checked Then
                stSQLlistaEventiFiltrata = stSQLlistaEventi & " WHERE Edizioni.IDEdizione IN( " & stSQLlistaIDEdizioneDaEsportare & " ) "
            Else
                stSQLlistaEventiFiltrata = stSQLlistaEventi
            End If

            ' BeginUpdate and SuspendRowSynchronization are undone in the Finally block, so the
            ' grid is restored and redrawn even if the query fails.
            Me.Cursor = Cursors.WaitCursor
            Me.ugEventi.BeginUpdate()
            Me.ugEventi.SuspendRowSynchronization()

            ' Only the command text changes; the adapter and table stay the same objects, so the
            ' grid's binding from InitDataBinding still holds.
            daEdizioni.SelectCommand.CommandText = stSQLlistaEventiFiltrata
            IXVEBEX.DataUtils.LoadData(dtEdizioni, daEdizioni, "", True)
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataEdizioni ", ex, False, "", True, True, False)
        Finally
            ' The nested Try keeps a failure while restoring the grid inside this method, where it
            ' is logged instead of escaping to the caller.
            Try
                Me.Cursor = Cursors.Default
                Me.ugEventi.EndUpdate()
                Me.ugEventi.ResumeRowSynchronization()
                Me.ugEventi.Rows.Refresh(RefreshRow.ReloadData)
            Catch exFinally As Exception
                ErrorLog.Log("Errore LoadDataEdizioni Finally", exFinally, False, "", True, True, False)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' The default -1 stands for no edition. The table is cleared and no query runs, which leaves
    ''' the lessons grid empty.
    ''' </summary>
    Private Sub LoadDataLezioni(Optional ByVal IDEdizione As Integer = -1)
        Try
            Me.ugLezioni.BeginUpdate()
            Me.ugLezioni.SuspendRowSynchronization()

            ' Stato is read-only since InitData, so every column is unlocked while the rows are
            ' reloaded and filled, then locked again at the end.
            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(dtLezioni, False)

            'Pulisco sempre la tabella prima di scaricare i nuovi dati
            dtLezioni.Clear()

            If IDEdizione <> -1 Then
                ' IDEdizione is an Integer, so the appended text is always a plain number, for
                ' example " WHERE Lezioni.IDEdizione = 42".
                stSQLlistaLezioniFiltrata = stSQLlistaLezioni & " WHERE Lezioni.IDEdizione = " & IDEdizione
                daLezioni.SelectCommand.CommandText = stSQLlistaLezioniFiltrata

                '---------------------------------------------------------------------
                '****** CARICA I DATI ******
                IXVEBEX.DataUtils.LoadData(dtLezioni, daLezioni, "", True)
                '---------------------------------------------------------------------

                'Cicla sui record e riempio il campo Stato.
                For lngCnt = 0 To dtLezioni.Rows.Count - 1
                    ' An exported lesson reads "Esportata" even when it also has swipes. Only
                    ' lessons with neither flag get "Non Rilevata". ugLezioni_InitializeRow
                    ' colours rows with the same precedence.
                    If CBool(dtLezioni.Rows(lngCnt).Item("IsEsportata")) Then
                        dtLezioni.Rows(lngCnt).Item("Stato") = "Esportata"
                    ElseIf CBool(dtLezioni.Rows(lngCnt).Item("IsRilevata")) Then
                        dtLezioni.Rows(lngCnt).Item("Stato") = "Rilevata"
                    Else
                        dtLezioni.Rows(lngCnt).Item("Stato") = "Non Rilevata"
                    End If
                Next lngCnt
            End If

            IXVEBEX.DataUtils.DataTableSetColumnsReadOnlyFlag(dtLezioni, True)
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataLezioni ", ex, False, "", True, True, False)
        Finally
            Try
                Me.Cursor = Cursors.Default
                Me.ugLezioni.EndUpdate()
                Me.ugLezioni.ResumeRowSynchronization()
                Me.ugLezioni.Rows.Refresh(RefreshRow.ReloadData)
            Catch exFinally As Exception
                ErrorLog.Log("Errore LoadDataLezioni Finally", exFinally, False, "", True, True, False)
            End Try
        End Try
    End Sub

#Region "Esportazione Dati"
    ''' <summary>
    ''' Exports the active lesson of the active edition. It checks the selection and flags, asks up
    ''' to three confirmations, then does all remote writes through Trans. After the commit it
    ''' records the export in the local Z_LezioniEsportate and reloads the lessons.
    ''' </summary>
    Private Sub Esporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Esporta.Click
        Dim sbTmp As New StringBuilder("")
        Dim lngCnt, IDEdizione, IDLezione As Integer
        Dim Trans As IDbTransaction

        Try
            ' The button stays disabled while the export runs, so a second click cannot start
            ' another one. The Finally block re-enables it on every exit path, including each Exit
            ' Sub below.
            If TypeOf sender Is System.Windows.Forms.Button Then
                DirectCast(sender, System.Windows.Forms.Button).Enabled = False
            End If

            ' These checks read the grids' active rows, which both AfterSelectChange handlers also
            ' keep selected, so the highlighted row is the one exported.
            If IsNothing(Me.ugEventi.ActiveRow) Then
                MsgBox("Selezionare un Evento e riprovare.", vbInformation)
                Exit Sub
            End If
            If IsNothing(Me.ugLezioni.ActiveRow) Then
                MsgBox("Selezionare una Lezione e riprovare.", vbInformation)
                Exit Sub
            End If
            ' IsRilevata false means the lesson has no swipes locally, so there is nothing to
            ' export.
            If Not CBool(Me.ugLezioni.ActiveRow.Cells("IsRilevata").Value) Then
                MsgBox("Attenzione, questa lezione NON ha nessuna rilevazione!" & vbNewLine & vbNewLine & _
                       "Per poter esportare le presenze di una lezione," &
                       " è prima necessario effettuare la rilevazione delle presenze.", vbInformation)
                Exit Sub
            End If
            ' For an already exported lesson this first Yes/No question defaults to No. The second
            ' confirmation below is asked in every case.
            If CBool(Me.ugLezioni.ActiveRow.Cells("IsEsportata").Value) Then
                If vbNo = MsgBox("Attenzione, questa lezione è gia stata ESPORTATA!" & vbCrLf & _
                                 "Se si procede all'esportazione i dati esistenti verranno sovvrascritti." & vbCrLf & _
                                 "Procedere con l'esportazione?", vbCritical + vbQuestion + vbDefaultButton2 + vbYesNo) Then
                    Exit Sub
                End If
            End If

            ' NullToZero with a "" default keeps a null Data, Titolo or Stato from breaking the
            ' concatenation. Stato is upper-cased only for display.
            Dim sMsgEsportazione As String = "E' stata selezionata l'esportazione della lezione del    < " & CStr(ISIVarie.NullToZero(Me.ugLezioni.ActiveRow.Cells("Data").Value, "")) & " >    dell'evento" & vbCrLf & _
                                             "    '" & CStr(ISIVarie.NullToZero(Me.ugEventi.ActiveRow.Cells("Titolo").Value, "")) & "'" & vbCrLf & vbCrLf & _
                                             "Questa lezione, attualmente, risulta: '" & CStr(ISIVarie.NullToZero(Me.ugLezioni.ActiveRow.Cells("Stato").Value, "")).ToUpper & "'" & vbCrLf & vbCrLf & _
                                             "Premere OK Per avviare l'esportazione dati."

            ' Both branches default to Cancel; they differ only in the icon, which is Exclamation
            ' for a re-export and Information otherwise.
            If CBool(Me.ugLezioni.ActiveRow.Cells("IsEsportata").Value) Then
                If vbCancel = MsgBox(sMsgEsportazione, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) Then
                    Exit Sub
                End If
            Else
                If vbCancel = MsgBox(sMsgEsportazione, MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2) Then
                    Exit Sub
                End If
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Both IDs are read from hidden grid columns, which the layout handlers hide but keep
            ' in the row.
            IDEdizione = Me.ugEventi.ActiveRow.Cells("IDEdizione").Value
            IDLezione = Me.ugLezioni.ActiveRow.Cells("IDLezione").Value

            Try
                ' AlboDbISIConn receives every write, and the messages call it the remote
                ' database. PresenzeDbISIConn is the local database holding the swipes and the
                ' saved queries.
                Principale.AlboDbISIConn.OpenConnection(ISIConn.enDBExceptionBehavior.LogAndShow)
                Principale.PresenzeDbISIConn.OpenConnection(ISIConn.enDBExceptionBehavior.LogAndShow)

                Dim sSQL As String
                'Controllo se la Lezione da Importare possiede fra le Presenze
                '  alcuni utenti non classificati come scaricati da Web (flgPresDaWebService = False o Null)
                sSQL = "SELECT COUNT(IDLezione) FROM LezioniPresenze WHERE IDLezione = " & CStr(IDLezione) & "  AND  ( flgPresDaWebService = False  OR  flgPresDaWebService IS NULL) "
                ' Counts presences for this lesson that were not marked as coming from the web
                ' service. Null is counted as "not web", the same as False.
                Dim iCntPres As Integer = CInt(Principale.AlboDbISIConn.ISIExecuteScalar(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result)

                'Controllo se la Lezione da Importare  è stata :
                '  gia Importata (quindi Dati gia presenti) e
                '  contiene delle strisciate di presenza 
                '  Chiedo se Sovrascrivere o Meno i Dati ***
                If iCntPres > 0 Then
                    '  contiene delle strisciate di presenza 
                    sSQL = " SELECT COUNT(IDLezione) FROM LezioniPresenze  " & vbCrLf & _
                            "                               WHERE ( IDLezione =  " & IDLezione.ToString & " )                     AND  " & vbCrLf & _
                            "                                     ( flgPresDaWebService = False  OR  flgPresDaWebService IS NULL)  AND  " & vbCrLf & _
                            "                                     ( " & vbCrLf & _
                            "                                         ((NumCrediti IS NOT NULL) AND (NumCrediti>0))                  OR  " & vbCrLf & _
                            "                                         ((NumMinutiPresenza IS NOT NULL) AND (NumMinutiPresenza>0))    OR  " & vbCrLf & _
                            "                                         (flgCorrezioneManuale = TRUE)                                  OR  " & vbCrLf & _
                            "                                         (flgPresente = TRUE)                                           OR  " & vbCrLf & _
                            "                                         ((NoteCorrezione IS NOT NULL) AND (NoteCorrezione<>''))        OR  " & vbCrLf & _
                            "                                         ((OraEntrata IS NOT NULL) AND (OraEntrata>0))                  OR  " & vbCrLf & _
                            "                                         ((OraUscita IS NOT NULL) AND (OraUscita>0))  " & vbCrLf & _
                            "                                     ) "

                    'Pulirò l'Edizione dagli Utenti non classificati come provenienti da Web e lascio quelli con stato di Rilevati da Web

                    iCntPres = CInt(Principale.AlboDbISIConn.ISIExecuteScalar(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result)

                    ' Only non-web rows that hold some data trigger the last warning: credits,
                    ' minutes, a manual correction, the presente flag, notes, or an entry or exit
                    ' time. Empty non-web rows are deleted without asking.
                    If (iCntPres > 0) Then
                        If MessageBox.Show("ULTIMO AVVISO!" & vbNewLine & vbNewLine & _
                                           "Nel database remoto sono già registrate delle presenze per la lezione selezionata. " & vbNewLine & _
                                           "Continuando verranno sovrascritti tutti i dati memorizzati. " & vbNewLine & vbNewLine & _
                                           "Continuare?", "Esportazione dati, avviso di sovvrascrittura dati nel database remoto", _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            ' This exit comes before any transaction is opened, so nothing needs
                            ' rolling back.
                            Exit Sub
                        End If
                    End If

                    'Pulisco le presenze e inserisco i dati ex-novo
                    Trans = Principale.AlboDbISIConn.ApriTransazione()

                    ' Only non-web rows are removed, so web-service presences stay. An insert
                    ' below for a person who still has such a row can then fail, and the insert
                    ' loop's per-row handler reports it with a message that mentions this case.
                    sSQL = "DELETE FROM LezioniPresenze WHERE IDLezione = " & IDLezione & "  AND  ( flgPresDaWebService = False  OR  flgPresDaWebService IS NULL) "
                    Principale.AlboDbISIConn.ISIExecuteNonQuery(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, True, Trans)
                Else
                    'NON contiene presenze non rilevate da Web
                    Trans = Principale.AlboDbISIConn.ApriTransazione()
                End If

                '****************************************************************************
                ' ESPORTAZIONE EDIZIONE ISCRITTI (SE NECESSARIO)
                '****************************************************************************
                Dim dt As New DataTable
                'cerca nel database remoto se esiste il corso
                sSQL = " SELECT DISTINCT '" & IDEdizione & "' AS IDEdizione, EdizionePresenze.IDPersona, True AS flgImportato " & _
                                           " FROM [MS Access;DATABASE=" & g.PresenzeDbFileName & ";PWD=DB_PASSWORD].EdizionePresenze " & _
                                           " WHERE (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " & _
                                           " FROM Lezioni " & _
                                           " WHERE (Lezioni.IDEdizione=" & IDEdizione & "))) " & _
                                           "AND EdizionePresenze.IDPersona NOT IN " & _
                                                       "(SELECT IDPersona FROM EdizioneIscritti WHERE IDEdizione = " & IDEdizione & ") "

                'apre data adapter e lo compila
                Dim da As ISIConn.ISIDataAdapter = Principale.AlboDbISIConn.CreateISIDataAdapter(dt, sSQL, False)
                ' The SELECT runs on the remote connection but reads EdizionePresenze from the
                ' local file through Jet's bracketed external-database syntax. It returns persons
                ' with a swipe in any lesson of this edition who are not yet in EdizioneIscritti.
                ' Passing Trans makes the read part of the open transaction.
                da.Fill(Trans)

                'Importo le Persone trovate (Iscritti) che NON sono nella tabella EdizioneIscritti, le inserisco
                If dt.Rows.Count > 0 Then
                    ' New enrollments continue the edition's numbering. If the highest
                    ' NumIscrizione is 12, the persons found get 13, 14 and so on.
                    Dim scalarResult As ISIConn.scalarResult = Principale.AlboDbISIConn.ISIExecuteScalar("SELECT Max(NumIscrizione) FROM EdizioneIscritti WHERE IDEdizione = " & IDEdizione, ISIConn.enDBExceptionBehavior.ThrowException, Trans)
                    Dim intProgressivo As Integer = 1
                    ' Max over no rows returns DBNull, and in that case numbering starts at 1.
                    If scalarResult.result.GetType IsNot GetType(DBNull) Then
                        intProgressivo = CInt(scalarResult.result) + 1
                    End If

                    For lngCnt = 0 To dt.Rows.Count - 1
                        ' A failed insert is logged and reported with the person's name, and the
                        ' loop moves on without rolling back the transaction. intProgressivo
                        ' increases only after a successful insert, so a failure leaves no gap in
                        ' the numbers.
                        Try
                            sSQL = "INSERT INTO EdizioneIscritti (IDEdizione, IDPersona, NumIscrizione, flgImportato, flgDaRilevPres, DataIscrizione) VALUES (" & IDEdizione & "," & dt.Rows(lngCnt).Item("IDPersona").ToString & "," & intProgressivo.ToString & ",True, True, Now())"
                            Principale.AlboDbISIConn.ISIExecuteNonQuery(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, True, Trans)
                            intProgressivo += 1
                        Catch iExc As Exception
                            ReallyCommonCommand.Log(iExc, False, "", True, False)
                            MsgBox("Anagrafica di '" & GetNomePersona(ISIVarie.NullToInteger(dt.Rows(lngCnt).Item("IDPersona"))) & "' non trovata", vbExclamation)
                        End Try
                    Next lngCnt
                End If


                '****************************************************************************
                ' ESPORTAZIONE PRESENZE
                '****************************************************************************

                'Alfine di esportare le prime entrate e le ultime uscite di ogni professionista nella data lezione nella tabella delle LezioniPresenze,
                'creo le due QueryDef p_MaxOra e p_MinOra che verranno poi utilizzate dalla query di esportazione

                sSQL = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Min(EdizionePresenze.Ora) AS MinOra" & _
                        " FROM EdizionePresenze " & _
                        " WHERE  (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " & _
                        " FROM Lezioni " & _
                        " WHERE (Lezioni.IDEdizione=" & IDEdizione & ")))" & _
                        "  AND  EdizionePresenze.IDLezione = " & IDLezione & _
                        " GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione"
                ' p_MinOra is recreated in the local database on every export, outside Trans. It
                ' holds each person's earliest Ora for this lesson alone, because the IN subquery
                ' and the IDLezione equality are both applied.
                CreaQueryDef(Principale.PresenzeDbISIConn, sSQL, "p_MinOra")

                ' The option decides who gets an exit time. Off: p_MaxOra has only persons with
                ' more than one swipe, so swipes at 540 and 780 give entry 540 and exit 780, while
                ' a single swipe at 540 gives no exit. On: every person gets a MaxOra, so a single
                ' swipe at 540 becomes entry 540 and exit 540.
                If Not CBool(ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useSingolaStrisciata", "false", False)) Then
                    sSQL = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Max(EdizionePresenze.Ora) AS MaxOra, Count(EdizionePresenze.IDPersona) AS ConteggioDiIDPersona" & _
                            " FROM EdizionePresenze " & _
                            " WHERE  (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " & _
                            " FROM Lezioni " & _
                            " WHERE (Lezioni.IDEdizione=" & IDEdizione & ")))" & _
                            "  AND  EdizionePresenze.IDLezione = " & IDLezione & _
                            " GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione" & _
                            " HAVING (((Count(EdizionePresenze.IDPersona))>1))"
                    CreaQueryDef(Principale.PresenzeDbISIConn, sSQL, "p_MaxOra")
                Else
                    sSQL = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Max(EdizionePresenze.Ora) AS MaxOra                                                           " & _
                            " FROM EdizionePresenze " & _
                            " WHERE  (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " & _
                            " FROM Lezioni " & _
                            " WHERE (Lezioni.IDEdizione=" & IDEdizione & ")))" & _
                            "  AND  EdizionePresenze.IDLezione = " & IDLezione & _
                            " GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione"
                    CreaQueryDef(Principale.PresenzeDbISIConn, sSQL, "p_MaxOra")
                End If

                'Cerca nel database delle presenze per l'Esportazione
                sSQL = "SELECT  DISTINCT" & _
                        " EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Persone.Cognome, Persone.Nome, p_MinOra.MinOra AS Entrata, iif(p_MaxOra.MaxOra is NULL,'',p_MaxOra.MaxOra) AS Uscita" & _
                        " FROM ((EdizionePresenze INNER JOIN Persone ON EdizionePresenze.IDPersona = Persone.IDPersona)" & _
                                " INNER JOIN p_MinOra ON Persone.IDPersona = p_MinOra.IDPersona)" & _
                                " LEFT JOIN p_MaxOra ON Persone.IDPersona = p_MaxOra.IDPersona" & _
                        " WHERE  (EdizionePresenze.IDLezione In " & _
                                            "(SELECT Lezioni.IDLezione " & _
                                              " FROM Lezioni " & _
                                              " WHERE (Lezioni.IDEdizione=" & IDEdizione & ")))" & _
                                              "  AND  EdizionePresenze.IDLezione = " & IDLezione

                ' A new table is needed because dt still holds the enrollee rows. p_MinOra is
                ' joined INNER, since everyone with a swipe has a minimum, and p_MaxOra is joined
                ' LEFT, with iif turning a missing maximum into ''. DISTINCT reduces the
                ' one-row-per-swipe join to one row per person.
                dt = New DataTable

                'apre data adapter e lo compila
                da = Principale.PresenzeDbISIConn.CreateISIDataAdapter(dt, sSQL, False)
                ' This read uses the local connection, so Nothing is passed. Trans belongs to the
                ' remote connection only.
                da.Fill(Nothing)

                'Inserimento presenze per la lezione selezionata
                For lngCnt = 0 To dt.Rows.Count - 1
                    Try
                        ' An empty Uscita (no p_MaxOra row) leads to an insert without OraUscita.
                        ' Otherwise both times are written as the raw Ora values from the swipes.
                        If dt.Rows(lngCnt).Item("Uscita").ToString = "" Then 'Se Uscita non c'è, passo la sola Entrata
                            sSQL = "INSERT INTO LezioniPresenze (IDLezione, IDPersona, flgPresDaRilevPres, OraEntrata) " & _
                                                        "            VALUES (" & IDLezione & "," & dt.Rows(lngCnt).Item("IDPersona").ToString & ", True, " & dt.Rows(lngCnt).Item("Entrata").ToString & ")"
                        Else
                            sSQL = "INSERT INTO LezioniPresenze (IDLezione, IDPersona, flgPresDaRilevPres, OraEntrata, OraUscita) " & _
                                                        " VALUES (" & IDLezione & "," & dt.Rows(lngCnt).Item("IDPersona").ToString & ", True, " & dt.Rows(lngCnt).Item("Entrata").ToString & "," & dt.Rows(lngCnt).Item("Uscita").ToString & ")"
                        End If
                        ' Each presence insert runs inside Trans, so the earlier DELETE and these
                        ' rows are committed or rolled back together. A failed single row is only
                        ' reported, as in the enrollee loop.
                        Principale.AlboDbISIConn.ISIExecuteNonQuery(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, True, Trans)
                    Catch iExc As Exception
                        ReallyCommonCommand.Log(iExc, False, "", True, False)
                        MsgBox("Errore esportazione presenza di '" & GetNomePersona(ISIVarie.NullToInteger(dt.Rows(lngCnt).Item("IDPersona"))) & "'. " & _
                               "(Questo professionista, probabilmente, ha già una presenza scaricata dal sistema FAD.)" _
                               , vbExclamation)
                    End Try
                Next lngCnt

                'Aggiorna la lezione sul database remoto
                Dim intTolleranza As Integer
                ' Both the tolerance and the p_MaxOra variant depend on the same
                ' useSingolaStrisciata option, so the lesson's settings match the way exit times
                ' were produced. TipoRilevazione is always set to 'A'.
                If Not CBool(ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useSingolaStrisciata", "false", False)) Then
                    intTolleranza = 0
                Else
                    intTolleranza = 1380
                End If
                sSQL = "UPDATE Lezioni " & _
                       "SET TipoRilevazione = 'A', " & _
                       "Tolleranza = " & intTolleranza.ToString & _
                       " WHERE IDLezione = " & IDLezione
                Principale.AlboDbISIConn.ISIExecuteNonQuery(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, True, Trans)

                '****************************************************************************
                ' ESPORTAZIONE LEZIONE ESPORTATA (SE NECESSARIO)
                '****************************************************************************

                'CHIUDO TRANSAZIONE DATABASE
                ChiudiTransazione(Trans, True)

                ' This runs only after the commit succeeds. It counts local Z_LezioniEsportate
                ' rows for this edition and lesson to choose UPDATE or INSERT, so exporting the
                ' lesson again refreshes the date instead of adding another row.
                sSQL = "SELECT COUNT(*) FROM Z_LezioniEsportate WHERE IDEdizione = " & IDEdizione & " AND IDLezione = " & IDLezione
                iCntPres = CInt(Principale.PresenzeDbISIConn.ISIExecuteScalar(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result) ' Nel database locale

                Dim dtmDataEsp As DateTime = Now
                ' The date is built as a Jet #month/day/year# literal from today's date, with no
                ' time part, so it does not depend on regional date settings.
                Dim strDataImp As String = "#" & dtmDataEsp.Month.ToString & "/" & dtmDataEsp.Day.ToString & "/" & dtmDataEsp.Year.ToString & "#"
                If iCntPres > 0 Then
                    sSQL = "UPDATE Z_LezioniEsportate SET DataEsportazione = " & strDataImp & " WHERE IDEdizione = " & IDEdizione & " AND IDLezione = " & IDLezione
                Else
                    sSQL = "INSERT INTO Z_LezioniEsportate (IDEdizione,IDLEzione,DataEsportazione) VALUES (" & IDEdizione & "," & IDLezione & "," & strDataImp & ")"
                End If
                ' This goes to the local database outside Trans, so the rollback in the Catch
                ' below does not undo it. It runs only after the commit has succeeded, so any
                ' earlier failure skips it.
                Principale.PresenzeDbISIConn.ISIExecuteNonQuery(sSQL, ISIConn.enDBExceptionBehavior.ThrowException, True, Nothing)
            Catch exIntTrans As Exception
                ' Any failure inside the inner block, including a commit that ChiudiTransazione
                ' rethrows, gets a rollback attempt, is logged, and is then rethrown. The outer
                ' Catch then logs it again, and the success message and lesson reload are skipped.
                ChiudiTransazione(Trans, False)
                ErrorLog.Log("Errore nell'Esportazione dei dati (interno)", exIntTrans, False, "", True, True, False)
                Throw exIntTrans
            End Try

            MsgBox("Esportazione terminata!", vbInformation)

            ' Reloads the lessons so Stato and the row colour show the export. The editions grid
            ' is not reloaded here.
            LoadDataLezioni(IDEdizione)

        Catch ex As Exception
            ErrorLog.Log("Errore nell'Esportazione dei dati", ex, False, "", True, True, False)
        Finally
            ' Runs on every exit, including the Exit Sub paths and failures, and restores the
            ' button and cursor.
            If TypeOf sender Is System.Windows.Forms.Button Then
                DirectCast(sender, System.Windows.Forms.Button).Enabled = True
            End If
            Try
                Me.Cursor = Cursors.Default
            Catch exFinally As Exception
                ErrorLog.Log("Errore Finally", exFinally, False, "", True, True, False)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Commits or rolls back trans. A failed rollback, including one from a Nothing trans, is only
    ''' written to the console and not rethrown. A failed commit is written and then rethrown.
    ''' </summary>
    Private Sub ChiudiTransazione(ByVal trans As IDbTransaction, ByVal commit As Boolean)
        Try
            If commit Then
                trans.Commit()
            Else
                trans.Rollback()
            End If
        Catch exTrans As Exception
            Console.WriteLine("Eccezione in ChiudiTransazione: messaggio: " & exTrans.Message)
            ' Throw without an argument rethrows the original commit exception with its stack
            ' trace intact.
            If commit Then Throw
        End Try
    End Sub

#End Region

#Region "Utility"
    ''' <summary>
    ''' Replaces the saved query NomeQuery with SQL, and does nothing unless Conn is an OLE DB (Jet)
    ''' connection, as in frmNascondiLezione. A failed CREATE is logged here, not rethrown.
    ''' </summary>
    Private Function CreaQueryDef(ByVal Conn As ISIADOLibs.ISIConn, ByVal SQL As String, ByVal NomeQuery As String) As Boolean
        If Conn.ConnectionType <> ISIADOLibs.ISIConn.enConnectionType.dbcOLEDB Then
            Return False
        End If

        ' per l'engine DAO si crea una query definita
        Dim sSqlDel, sSql As String
        ' Dropping first lets the CREATE succeed on every export. The DROP's own error, raised
        ' when the query does not exist yet, is ignored by IgnoreException.
        sSqlDel = "DROP PROCEDURE " & NomeQuery
        sSql = "CREATE PROCEDURE " & NomeQuery & " as " & SQL

        Try
            Conn.ISIExecuteNonQuery(sSqlDel, ISIConn.enDBExceptionBehavior.IgnoreException, False, Nothing)
            ' The CREATE uses ThrowException so its failure reaches the Catch below and is logged
            ' there.
            Conn.ISIExecuteNonQuery(sSql, ISIConn.enDBExceptionBehavior.ThrowException, False, Nothing)
        Catch ex As Exception
            ErrorLog.Log("StampeDB.CreaQueryDef" & vbCrLf & NomeQuery, ex, False, "", True, True, False)
        End Try
    End Function

#End Region

#Region "Gestori Eventi"
    ''' <summary>
    ''' Lays out the editions grid. Every column is first disabled and given visible position 100,
    ''' then each known key gets its width, order and caption. Every other column is hidden,
    ''' including IDEdizione and CodModalitaGestioneEvento, which stay readable through Cells.
    ''' </summary>
    Private Sub ugEventi_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugEventi.InitializeLayout
        Try
            With e.Layout
                .CaptionAppearance.BackColor = System.Drawing.Color.FromArgb(19, 0, 175)
                .CaptionAppearance.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255)
                .CaptionAppearance.FontData.Name = "Arial"
                .CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                .CaptionAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
                .CaptionAppearance.FontData.SizeInPoints = 15

                .Override.HeaderAppearance.FontData.Name = "Arial"
                .Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                .Override.HeaderAppearance.FontData.SizeInPoints = 9

                .Override.RowAppearance.FontData.Name = "Arial"
                .Override.RowAppearance.FontData.SizeInPoints = 10
                .Override.RowAppearance.BorderColor = Color.FromArgb(150, 150, 150)

                .Override.AllowColSizing = AllowColSizing.Free

                .ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                .Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
                .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            End With

            ' Aumenta l'altezza delle righe
            With CType(sender, UltraGrid)
                .DisplayLayout.Override.MinRowHeight = 28
                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End With

            'Formatta le colonne
            Dim col As UltraGridColumn
            ' Columns are matched by their SELECT aliases, so Codice shows first, then
            ' NumEdizione, Anno, Titolo, Tipo, NumOreDurata, Costo and DataInizio.
            For Each col In ugEventi.DisplayLayout.Bands(0).Columns
                col.CellActivation = Activation.Disabled
                col.Header.VisiblePosition = 100
                col.CellAppearance.TextVAlign = VAlign.Middle

                Select Case col.Key
                    Case "Codice"
                        col.Width = 65
                        col.Header.VisiblePosition = 1
                        col.Header.Caption = "Codice"
                        col.CellAppearance.TextHAlign = HAlign.Left
                    Case "Anno"
                        col.Width = 45
                        col.Header.VisiblePosition = 3
                        col.Header.Caption = "Anno"
                        col.CellAppearance.TextHAlign = HAlign.Center
                    Case "NumEdizione"
                        col.Width = 40
                        col.Header.VisiblePosition = 2
                        col.Header.Caption = "Ediz."
                        col.CellAppearance.TextHAlign = HAlign.Center
                    Case "Titolo"
                        col.Width = 305
                        col.Header.VisiblePosition = 4
                        col.Header.Caption = "Titolo"
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.TextHAlign = HAlign.Left
                    Case "Tipo"
                        col.Width = 95
                        col.Header.VisiblePosition = 5
                        col.Header.Caption = "Tipo"
                        col.CellAppearance.TextHAlign = HAlign.Left
                    Case "NumOreDurata"
                        col.Width = 40
                        col.Header.VisiblePosition = 6
                        col.Header.Caption = "Ore"
                        col.CellAppearance.TextHAlign = HAlign.Right
                    Case "Costo"
                        col.Width = 75
                        col.Header.VisiblePosition = 7
                        col.Header.Caption = "Costo"
                        col.CellAppearance.TextHAlign = HAlign.Right
                    Case "DataInizio"
                        col.Width = 84
                        col.Header.VisiblePosition = 8
                        col.Header.Caption = "Data Inizio"
                        col.CellAppearance.TextHAlign = HAlign.Right
                    Case Else
                        col.Hidden = True
                        Continue For
                End Select

            Next
        Catch ex As Exception
            ErrorLog.Log("Errore GridLayout ", ex, False, "", True, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the active row selected after a selection change, so the highlighted row is the one
    ''' Esporta_Click reads through ActiveRow.
    ''' </summary>
    Private Sub ugEventi_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugEventi.AfterSelectChange
        Try
            If IsNothing(CType(sender, UltraGrid).ActiveRow) Then Exit Sub

            CType(sender, UltraGrid).ActiveRow.Selected = True
        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Activating an edition reloads its lessons and then shows the Crediti column only when
    ''' CodModalitaGestioneEvento is "L".
    ''' </summary>
    Private Sub ugEventi_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugEventi.AfterRowActivate
        Try
            If IsNothing(CType(sender, UltraGrid).ActiveRow) Then Exit Sub

            CType(sender, UltraGrid).ActiveRow.Selected = True

            Dim IDEdizione As Integer
            IDEdizione = Me.ugEventi.ActiveRow.Cells("IDEdizione").Value

            Me.LoadDataLezioni(IDEdizione)

            ' A null code arrives as DBNull, whose ToString is "", so Crediti is hidden for it
            ' just as for any code other than "L".
            If Not Me.ugEventi.ActiveRow.Cells("CodModalitaGestioneEvento").Value.ToString.Equals("L") Then
                Me.ugLezioni.DisplayLayout.Bands(0).Columns("Crediti").Hidden = True
            Else
                Me.ugLezioni.DisplayLayout.Bands(0).Columns("Crediti").Hidden = False
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the lessons grid in the same way as the editions grid. Stato takes position 0 so it
    ''' shows first, and Data gets an ascending sort indicator.
    ''' </summary>
    Private Sub ugLezioni_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLezioni.InitializeLayout
        Try
            With e.Layout
                .CaptionAppearance.BackColor = System.Drawing.Color.FromArgb(19, 0, 175)
                .CaptionAppearance.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255)
                .CaptionAppearance.FontData.Name = "Arial"
                .CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                .CaptionAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
                .CaptionAppearance.FontData.SizeInPoints = 13

                .Override.HeaderAppearance.FontData.Name = "Arial"
                .Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                .Override.HeaderAppearance.FontData.SizeInPoints = 9

                .Override.RowAppearance.FontData.Name = "Arial"
                .Override.RowAppearance.FontData.SizeInPoints = 10
                .Override.RowAppearance.BorderColor = Color.FromArgb(150, 150, 150)

                .Override.AllowColSizing = AllowColSizing.Free

                .ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                .Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
                .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle

                ' Looking up "Data" throws if that alias disappears from the lessons SELECT. The
                ' Catch then logs the error and the rest of the layout is skipped.
                .Bands(0).Columns("Data").SortIndicator = SortIndicator.Ascending
            End With

            ' Aumenta l'altezza delle righe
            With CType(sender, UltraGrid)
                .DisplayLayout.Override.MinRowHeight = 28
                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End With

            'Formatta le colonne
            Dim col As UltraGridColumn
            ' Keys not listed are hidden, including IDLezione, IDEdizione, IsRilevata and
            ' IsEsportata. They stay in the row for Esporta_Click and InitializeRow.
            For Each col In ugLezioni.DisplayLayout.Bands(0).Columns
                col.CellActivation = Activation.Disabled
                col.Header.VisiblePosition = 100
                col.CellAppearance.TextVAlign = VAlign.Middle

                Select Case col.Key
                    Case "Data"
                        col.Width = 84
                        col.Header.VisiblePosition = 1
                        col.Header.Caption = "Data"
                        col.CellAppearance.TextHAlign = HAlign.Center
                    Case "Stato"
                        col.Width = 115
                        col.Header.VisiblePosition = 0
                        col.Header.Caption = "Stato"
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.FontData.SizeInPoints = 12
                        col.CellAppearance.TextHAlign = HAlign.Left
                    Case "OraInizio"
                        col.Width = 45
                        col.Header.VisiblePosition = 2
                        col.Header.Caption = "Inizio"
                        col.CellAppearance.TextHAlign = HAlign.Center
                    Case "OraFine"
                        col.Width = 45
                        col.Header.VisiblePosition = 3
                        col.Header.Caption = "Fine"
                        col.CellAppearance.TextHAlign = HAlign.Center
                    Case "Luogo"
                        col.Width = 230
                        col.Header.VisiblePosition = 4
                        col.Header.Caption = "Luogo"
                        col.CellAppearance.TextHAlign = HAlign.Left
                    Case "Materia"
                        col.Width = 180
                        col.Header.VisiblePosition = 5
                        col.Header.Caption = "Materia"
                        col.CellAppearance.TextHAlign = HAlign.Left
                    Case "Crediti"
                        col.Width = 42
                        col.Header.VisiblePosition = 6
                        col.Header.Caption = "Cred."
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.TextHAlign = HAlign.Right
                    Case Else
                        col.Hidden = True
                        Continue For
                End Select
            Next
        Catch ex As Exception
            ErrorLog.Log("Errore GridLayout ", ex, False, "", True, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Same as for ugEventi: the active lesson row is kept selected.
    ''' </summary>
    Private Sub ugLezioni_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugLezioni.AfterSelectChange
        Try
            If IsNothing(CType(sender, UltraGrid).ActiveRow) Then Exit Sub

            CType(sender, UltraGrid).ActiveRow.Selected = True
        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Colours exported rows first and recorded rows second, the same precedence as Stato. Rows
    ''' with neither flag keep the default appearance.
    ''' </summary>
    Private Sub ugLezioni_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugLezioni.InitializeRow
        Try
            If CBool(e.Row.Cells("IsEsportata").Value) Then
                e.Row.Appearance.BackColor = System.Drawing.Color.FromArgb(154, 255, 154)
                e.Row.Appearance.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
            ElseIf CBool(e.Row.Cells("IsRilevata").Value) Then
                e.Row.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 214, 102)
                e.Row.Appearance.ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore ugLezioni_InitializeRow", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Esci.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog.Log("Errore Esci_Click ", ex, False, "", True, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the editions list with the new filter each time the box changes. The lessons grid
    ''' keeps what LoadDataLezioni last loaded until a row is activated.
    ''' </summary>
    Private Sub uceMostraTutti_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceMostraTutti.CheckStateChanged
        Try
            Me.LoadDataEdizioni()
        Catch ex As Exception
            ErrorLog.Log("Errore uceMostraTutti_CheckStateChanged ", ex, False, "", True, True, False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Used only to name a person in Esporta_Click's per-row error messages. It reads Persone from
    ''' the local file through the remote connection, using the same external-database syntax as the
    ''' enrollee query.
    ''' </summary>
    Private Function GetNomePersona(ByVal pIdPersona As Integer) As String
        Try
            Dim sSQL As String
            Dim dr As DataTable
            Dim dm As ISIConn.ISIDataAdapter

            sSQL = " SELECT Cognome, Nome, CodiceFiscale " & _
                   " FROM [MS Access;DATABASE=" & g.PresenzeDbFileName & ";PWD=DB_PASSWORD].Persone " & _
                   " WHERE IDPersona = " & pIdPersona.ToString

            dm = Principale.AlboDbISIConn.CreateISIDataAdapter(dr, sSQL, False)
            dm.Fill(Nothing)

            ' Returns Cognome, Nome and CodiceFiscale joined by single spaces, with nulls as "".
            ' It returns "" when no row matches or any error occurs, so building the message never
            ' throws.
            If dr.Rows.Count > 0 Then
                Return ISIVarie.NullToString(dr.Rows(0).Item("Cognome"), "") & " " & ISIVarie.NullToString(dr.Rows(0).Item("Nome"), "") & " " & ISIVarie.NullToString(dr.Rows(0).Item("CodiceFiscale"), "")
            Else
                Return ""
            End If

        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, False)
            Return ""
        End Try
    End Function

End Class
