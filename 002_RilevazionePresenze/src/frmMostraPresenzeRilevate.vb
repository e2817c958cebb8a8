' Shows a read-only list of the people recorded as present at one lesson of one edition, with
' their earliest time as Entrata and their latest as Uscita. Construction needs an edition ID and
' a lesson ID, and if either is -1 a frmSceltaLezione dialog asks for them. Init runs InitData,
' which builds the p_MinOra and p_MaxOra queries and loads the list schema into dtPresenze, then
' LoadDataEdizioni, which rebuilds those queries for the current IDs and fills the table, and then
' binds the table to ugPresenze. Picking another lesson later runs only LoadDataEdizioni again,
' and the grid can be exported to Excel.
Imports System.Data.OleDb
Imports IXVEBEX
Imports System.IO
Imports ISIADOLibs


Public Class frmMostraPresenzeRilevate
    ''' <summary>
    ''' Connection, table, adapter and base SELECT shared by InitData and LoadDataEdizioni; the base
    ''' SELECT has no WHERE clause, so LoadDataEdizioni can append one per lesson.
    ''' </summary>
    Dim LocalDbConn As OleDbConnection, dtPresenze As DataTable, daPresenze As OleDbDataAdapter , stSQLlistaPresenze As String
    ''' <summary>
    ''' -1 means no edition or lesson has been chosen yet; Init tests this value to decide whether
    ''' to show the selection dialog.
    ''' </summary>
    Public IDEdizione As Integer = -1
    Public IDLezione As Integer = -1


    ''' <summary>
    ''' With no IDs given, both fields keep their -1 initial values, so Init always shows the lesson
    ''' selection dialog.
    ''' </summary>
    Sub New(ByVal LocalDbConnection As OleDbConnection)
        MyBase.New()
        Me.InitializeComponent()
        Init(LocalDbConnection)
    End Sub

    ''' <summary>
    ''' If either passed ID is -1, Init still falls back to the selection dialog.
    ''' </summary>
    Sub New(ByVal LocalDbConnection As OleDbConnection, ByVal IDEdizione As Integer, ByVal IDLezione As Integer)
        MyBase.New()
        Me.InitializeComponent()
        Init(LocalDbConnection, IDEdizione, IDLezione)
    End Sub

    ''' <summary>
    ''' The IDs must be stored before the shared Init runs, because that overload reads them to
    ''' decide whether a dialog is needed.
    ''' </summary>
    Private Sub Init(ByVal LocalDbConnection As OleDbConnection, ByVal pIDEdizione As Integer, ByVal pIDLezione As Integer)
        Me.IDEdizione = pIDEdizione
        Me.IDLezione = pIDLezione
        Init(LocalDbConnection)
    End Sub

    Private Sub Init(ByVal LocalDbConnection As OleDbConnection)
        LocalDbConn = LocalDbConnection

        ' Either ID missing is enough to ask again for both, since the queries need the edition
        ' and the lesson together.
        If IDEdizione = -1 Or IDLezione = -1 Then
            Dim LezioneScelta As New frmSceltaLezione(LocalDbConn)
            LezioneScelta.ShowWarning = False
            Dim p As Point
            p.X = 0 : p.Y = 0
            LezioneScelta.Location = p

            LezioneScelta.ShowDialog()
            IDEdizione = LezioneScelta.IDEdizione
            IDLezione = LezioneScelta.IDLezione
            ugPresenze.Text = LezioneScelta.Desc
            ' The dialog is taken as cancelled when it hands back -1 for either ID.
            If IDEdizione = -1 Or IDLezione = -1 Then
                LezioneScelta.Close() : LezioneScelta.Dispose()
                ' Throwing from the constructor means the caller never gets a form without a
                ' lesson, so callers must be ready to catch this exception.
                Throw New Exception("Operazione Annullata dall'utente!")
            End If
            LezioneScelta.Dispose()
        End If

        ' The order matters: InitData creates dtPresenze and daPresenze through LoadSchema,
        ' LoadDataEdizioni sets the adapter's command and fills the table, and only then is the
        ' table bound to the grid.
        InitData()
        LoadDataEdizioni()

        InitDataBinding()

    End Sub

    Private Sub InitDataBinding()
        Try
            ugPresenze.DataSource = dtPresenze
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore InitDataBinding ", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the two helper queries before loading the schema, because the list SELECT joins
    ''' p_MinOra and p_MaxOra by name. Errors are logged, not thrown, so a failure here leaves the
    ''' table unset and the following steps fail and log in turn.
    ''' </summary>
    Private Sub InitData()
        Try
            Dim sSQL As String


            'creo le query per la Min UscitaOK
            sSQL = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Min(EdizionePresenze.Ora) AS MinOra " _
                         & "FROM EdizionePresenze " _
                         & "WHERE " _
                         & " (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " _
                         & " FROM Lezioni " _
                         & " WHERE (Lezioni.IDEdizione=" & IDEdizione & "))) " _
                         & " AND " _
                         & " EdizionePresenze.IDLezione = " & IDLezione _
                         & " GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione"
            ' Each person's smallest Ora for the chosen lesson becomes MinOra, which feeds
            ' Entrata.
            CreaQueryDef(PresenzeDbISIConn, sSQL, "p_MinOra")

            'creo le query per la Max UscitaOK
            sSQL = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Max(EdizionePresenze.Ora) AS MaxOra, Count(EdizionePresenze.IDPersona) AS ConteggioDiIDPersona " _
                         & "FROM EdizionePresenze " _
                         & "WHERE  " _
                         & " (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " _
                         & " FROM Lezioni " _
                         & " WHERE (Lezioni.IDEdizione=" & IDEdizione & "))) " _
                         & " AND " _
                         & " EdizionePresenze.IDLezione = " & IDLezione _
                         & " GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione HAVING (((Count(EdizionePresenze.IDPersona))>1))"
            ' The HAVING Count > 1 keeps only people with at least two records, so anyone recorded
            ' once has no p_MaxOra row and gets an empty Uscita.
            CreaQueryDef(PresenzeDbISIConn, sSQL, "p_MaxOra")

            ' Ora is in minutes: for Ora 545, 545\60 gives 9 and 545 MOD 60 gives 5 formatted
            ' '05', so the cell shows 9:05. The LEFT JOIN keeps people who are missing from
            ' p_MaxOra.
            stSQLlistaPresenze = " SELECT DISTINCT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Persone.Cognome, Persone.Nome, Persone.CodiceFiscale, " _
                & "(p_MinOra.MinOra\60) & ':' & Format((p_MinOra.MinOra MOD 60),'00') AS Entrata, " _
                & "iif(p_MaxOra.MaxOra is NULL,'',( p_MaxOra.MaxOra\60) & ':' & Format(( p_MaxOra.MaxOra MOD 60),'00')) AS Uscita " _
                & " FROM ((EdizionePresenze INNER JOIN Persone ON EdizionePresenze.IDPersona = Persone.IDPersona) INNER JOIN p_MinOra ON Persone.IDPersona = p_MinOra.IDPersona) LEFT JOIN p_MaxOra ON Persone.IDPersona = p_MaxOra.IDPersona"


            ' dtPresenze and daPresenze are not assigned anywhere else in this class, so every
            ' later use of them depends on this call having filled them.
            DataUtils.LoadSchema(LocalDbConn, dtPresenze, daPresenze, stSQLlistaPresenze, True)
            ' Read-only columns and a view that allows no delete, edit or add make the list
            ' display-only.
            DataUtils.DataTableSetColumnsReadOnlyFlag(dtPresenze, True)
            dtPresenze.DefaultView.AllowDelete = False
            dtPresenze.DefaultView.AllowEdit = False
            dtPresenze.DefaultView.AllowNew = False


        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore InitData", ex, False, "", True, True, False)
        End Try
    End Sub


    ''' <summary>
    ''' Returns False at once for any connection type other than SQLAzure, without touching the
    ''' database. Otherwise it replaces a stored procedure named NomeQuery whose body is the given
    ''' SELECT.
    ''' </summary>
    Private Function CreaQueryDef(ByVal Conn As ISIConn, ByVal SQL As String, ByVal NomeQuery As String) As Boolean
        'crea una query temporanea
        If Conn.ConnectionType <> ISIConn.enConnectionType.SQLAzure Then Return False

        ' The drop comes first because creating a procedure under a name that already exists would
        ' fail.
        Dim SQLDrop As String = "DROP PROCEDURE " & NomeQuery
        Dim SQLCreate As String = "CREATE PROCEDURE " & NomeQuery & " as " & SQL
        Try
            ' Errors from the drop are not thrown, so a missing procedure (as on first use) does
            ' not stop the create step.
            Conn.ISIExecuteNonQuery(SQLDrop, ISIConn.enDBExceptionBehavior.ThrowNoException, False, Nothing)
            ' Unlike the drop, a failing create throws, and the Catch below logs it together with
            ' the query name.
            Conn.ISIExecuteNonQuery(SQLCreate, ISIConn.enDBExceptionBehavior.ThrowException, False, Nothing)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("StampeDB.CreaQueryDef" & vbCrLf & NomeQuery, ex, False, "", True, True, False)
        End Try
    End Function

    Private Sub LoadDataEdizioni()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Grid painting and row synchronization are paused while the table refills, and the
            ' Finally block always resumes them.
            ugPresenze.BeginUpdate()
            ugPresenze.SuspendRowSynchronization()

            Dim sSQL As String

            'ricreo le query per la Min UscitaOK
            sSQL = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Min(EdizionePresenze.Ora) AS MinOra " _
                         & "FROM EdizionePresenze " _
                         & "WHERE " _
                         & " (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " _
                         & " FROM Lezioni " _
                         & " WHERE (Lezioni.IDEdizione=" & IDEdizione & "))) " _
                         & " AND " _
                         & " EdizionePresenze.IDLezione = " & IDLezione _
                         & " GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione"
            ' The queries must be rebuilt on every load because the edition and lesson IDs are
            ' embedded in their text as literals, and ScegliLezione can change them.
            CreaQueryDef(PresenzeDbISIConn, sSQL, "p_MinOra")

            'ricreo le query per la Max UscitaOK
            sSQL = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, Max(EdizionePresenze.Ora) AS MaxOra, Count(EdizionePresenze.IDPersona) AS ConteggioDiIDPersona " _
                         & "FROM EdizionePresenze " _
                         & "WHERE  " _
                         & " (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " _
                         & " FROM Lezioni " _
                         & " WHERE (Lezioni.IDEdizione=" & IDEdizione & "))) " _
                         & " AND " _
                         & " EdizionePresenze.IDLezione = " & IDLezione _
                         & " GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione HAVING (((Count(EdizionePresenze.IDPersona))>1))"
            CreaQueryDef(PresenzeDbISIConn, sSQL, "p_MaxOra")


            ' Adds the same edition-and-lesson filter to the base list, so only the chosen
            ' lesson's records are joined.
            sSQL = stSQLlistaPresenze & " WHERE " _
                        & " (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " _
                        & " FROM Lezioni " _
                        & " WHERE (Lezioni.IDEdizione=" & IDEdizione & " ))) " _
                        & " AND " _
                        & " EdizionePresenze.IDLezione = " & IDLezione

            ' The adapter built by LoadSchema is reused; only its command text changes between
            ' lessons.
            daPresenze.SelectCommand.CommandText = sSQL
            DataUtils.LoadData(dtPresenze, daPresenze, "Cognome, Nome", True)


        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LoadDataEdizioni ", ex, False, "", True, True, False)
        Finally
            ' Its own Try means a failure while restoring the cursor or the grid is logged instead
            ' of replacing an exception from the main block.
            Try
                Me.Cursor = Cursors.Default
                ugPresenze.EndUpdate()
                ugPresenze.ResumeRowSynchronization()
                ' ReloadData makes the grid reread the cells from the table just refilled.
                ugPresenze.Rows.Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.ReloadData)
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore LoadDataEdizioni Finally", ex, False, "", True, True, False)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Sets caption, header and row styles, makes every cell non-editable, and shows only four
    ''' columns.
    ''' </summary>
    Private Sub ugPresenze_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugPresenze.InitializeLayout
        Try
            e.Layout.CaptionAppearance.BackColor = Color.FromArgb(19, 150, 0)
            e.Layout.CaptionAppearance.ForeColor = Color.FromArgb(255, 255, 255)
            e.Layout.CaptionAppearance.FontData.Name = "Arial"
            e.Layout.CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.CaptionAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
            e.Layout.CaptionAppearance.FontData.SizeInPoints = 10


            ' Setting header style
            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 9
            ' Setting uniqe style for every second row
            e.Layout.Override.RowAppearance.FontData.Name = "Arial"
            e.Layout.Override.RowAppearance.FontData.SizeInPoints = 8
            e.Layout.Override.RowAlternateAppearance.BackColor = Color.FromArgb(242, 242, 242)
            e.Layout.Override.RowAppearance.BorderColor = Color.FromArgb(160, 160, 160)

            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.HideFilteredOutRows
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle

            With CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
                .DisplayLayout.Override.MinRowHeight = 25
                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                'Format the columns
                For Each col In .DisplayLayout.Bands(0).Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    ' Every column first gets position 100, so the four named below (positions 1
                    ' to 4) come first.
                    col.Header.VisiblePosition = 100
                    col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    Select Case col.Key
                        Case "Cognome"
                            col.Width = 190
                            col.Header.VisiblePosition = 1
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case "Nome"
                            col.Width = 190
                            col.Header.VisiblePosition = 2
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Case "Entrata"
                            col.Width = 60
                            col.Header.VisiblePosition = 3
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Case "Uscita"
                            col.Width = 60
                            col.Header.VisiblePosition = 4
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ' Any other column, such as IDPersona, IDLezione or CodiceFiscale, is
                        ' hidden but stays in the table.
                        Case Else
                            col.Hidden = True
                    End Select
                Next

            End With

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore GridLayout ", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the selection in step with the active row, and does nothing when there is no active
    ''' row.
    ''' </summary>
    Private Sub ugPresenze_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugPresenze.AfterSelectChange
        Try
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then
                Exit Sub
            Else
                CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected = True
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike Init, cancelling here throws nothing: the IDs are replaced and the data reloaded only
    ''' when the dialog returns both IDs, so otherwise the current lesson stays shown.
    ''' </summary>
    Private Sub ScegliLezione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScegliLezione.Click
        Dim LezioneScelta As New frmSceltaLezione(LocalDbConn)

        LezioneScelta.ShowWarning = False
        LezioneScelta.ShowDialog()
        If LezioneScelta.IDEdizione <> -1 And LezioneScelta.IDLezione <> -1 Then
            IDEdizione = LezioneScelta.IDEdizione
            IDLezione = LezioneScelta.IDLezione
            ugPresenze.Text = LezioneScelta.Desc
            LoadDataEdizioni()
        End If
        LezioneScelta.Dispose()
    End Sub

    Private Sub Esci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Esci.Click
        Try
            Me.Close()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Esci_Click ", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid as currently displayed; any error from the export is logged rather than
    ''' shown as an unhandled exception.
    ''' </summary>
    Private Sub btnExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExportExcel.Click
        Try
            Dim exp As New ExcelExporter(Me.ugPresenze, "Dati Esportati", True, True, True, True, "Esportazione Dati - Indicare il nome del file da salvare", "Microsoft Excel (*.xls)|*.xls", "xls", "", "")
            exp.ExportToExcelUltraGrid()
        Catch Ex As Exception
            ErrorLog.Log(Ex, False, "", True, True)
        End Try
    End Sub


End Class
