' Lets the user pick an edition in the upper grid, see its lessons in the lower grid and hide one
' lesson by recording its edition and lesson IDs in Z_LezioniEsportate. Construction runs
' InitData, which builds the SQL text and the table schemas, then LoadDataEdizioni to fill the
' editions, and only then binds both tables to the grids. Activating an edition row calls
' LoadDataLezioni, which reruns the lesson query filtered on that edition and derives a Stato text
' for each row, while ugLezioni_InitializeRow colours the same rows. Reads go through the
' connection passed to the constructor, while the insert goes through
' Principale.PresenzeDbISIConn.
Imports System.Text
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports IXVEBEX
Imports IXVEBEX.ErrorLog
Imports IXVEBEX.DataUtils
Imports IXVEBEX.ADOUtils
Imports System.Data.OleDb
Imports ISIADOLibs
Imports ISIADOLibs.ISIConn

''' <summary>
''' Each grid is bound once to its DataTable; later loads reuse the same tables and adapters and
''' change only the adapter's command text.
''' </summary>
Public Class frmNascondiLezione


#Region "Dichiarazioni Oggetti / Costanti / Variabili / ..."

    ''' <summary>
    ''' Connection supplied by the caller and used for loading schemas and data for both grids; this
    ''' form never opens or closes it itself.
    ''' </summary>
    Private LocalDbConn As OleDbConnection
    Private dtEdizioni As DataTable
    ''' <summary>
    ''' Adapter whose SelectCommand text LoadDataEdizioni switches between the filtered and the
    ''' unfiltered editions query.
    ''' </summary>
    Private daEdizioni As OleDbDataAdapter
    Private dtLezioni As DataTable
    Private daLezioni As OleDbDataAdapter

    ''' <summary>
    ''' Subquery returning the IDs of editions whose exported-lesson count is below their lesson
    ''' count; LoadDataEdizioni embeds it in an IN clause when the show-all box is unchecked.
    ''' </summary>
    Private stSQLlistaIDEdizioneDaEsportare As String
    Private stSQLlistaEventi As String
    Private stSQLlistaLezioni As String

    ''' <summary>
    ''' Last query text actually sent; the lesson one carries the WHERE on the active edition ID.
    ''' </summary>
    Private stSQLlistaLezioniFiltrata As String
    Private stSQLlistaEventiFiltrata As String

#End Region

#Region "Inizializzazione"

    Public Sub New(ByVal LocalDbConnection As OleDbConnection)
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Init reads uceMostraTutti and sets the grids' data sources, so it must follow
        ' InitializeComponent, which creates those controls.
        Init(LocalDbConnection)

    End Sub

    Private Sub Init(ByVal LocalDbConnection As OleDbConnection)

        LocalDbConn = LocalDbConnection

        ' InitData must come first because it builds the query strings and sets up the tables and
        ' adapters that LoadDataEdizioni reuses; binding comes last so the editions grid receives
        ' an already filled table.
        InitData()
        LoadDataEdizioni()
        InitDataBinding()

    End Sub

    Private Sub InitDataBinding()

        Try

            ugEventi.DataSource = dtEdizioni
            ugLezioni.DataSource = dtLezioni

        Catch ex As Exception
            ErrorLog.Log("Errore InitDataBinding ", ex)
        End Try

    End Sub

    Private Sub InitData()

        Try

            ' A null exported count is turned into 0, so an edition with no exported lessons still
            ' compares: 0 < 5 keeps it in the list, while 5 < 5 drops an edition whose lessons are
            ' all exported.
            stSQLlistaIDEdizioneDaEsportare = _
                " SELECT p_NumLezioniLezioni.IDEdizione " & _
                " FROM " & _
                " p_NumLezioniLezioni LEFT JOIN p_NumLezioniZLezioniEsportate ON p_NumLezioniLezioni.IDEdizione = p_NumLezioniZLezioniEsportate.IDEdizione " & _
                " WHERE (((IIf(IsNull([p_NumLezioniZLezioniEsportate].[NumLezioni]),0,[p_NumLezioniZLezioniEsportate].[NumLezioni]))<[p_NumLezioniLezioni].[NumLezioni])) "

            ' The INNER JOIN on Z_EdizioniImportate keeps only editions listed there; the LEFT
            ' JOINs keep editions with no matching EvForm or start date, leaving Codice or
            ' DataInizio null. The aliases are the column keys the editions grid layout looks for.
            stSQLlistaEventi = _
                " SELECT Edizioni.IDEdizione, Edizioni.IDEvForm, EvForm.CodEvForm AS Codice, Edizioni.NumAnno AS Anno, Edizioni.NumEdizione, Edizioni.TitoloEdizione AS Titolo, Edizioni.TipoEdizione AS Tipo, Edizioni.NumOreDurata, Edizioni.Costo, p_EdizioniDataInizio.DataInizio " & _
                " FROM ((Edizioni LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IdEvForm) INNER JOIN Z_EdizioniImportate ON Edizioni.IDEdizione = Z_EdizioniImportate.IDEdizione) LEFT JOIN p_EdizioniDataInizio ON Edizioni.IDEdizione = p_EdizioniDataInizio.IDEdizione "

            ' The schema is loaded from the unfiltered query; the real filter is chosen later by
            ' LoadDataEdizioni from the checkbox.
            stSQLlistaEventiFiltrata = stSQLlistaEventi

            ' carica dtEdizioni
            DataUtils.LoadSchema(LocalDbConn, dtEdizioni, daEdizioni, stSQLlistaEventiFiltrata, True)
            ' Table columns and default view are made read-only so the grid cannot edit, add or
            ' delete editions.
            DataTableSetColumnsReadOnlyFlag(dtEdizioni, True)
            dtEdizioni.DefaultView.AllowDelete = False
            dtEdizioni.DefaultView.AllowEdit = False
            dtEdizioni.DefaultView.AllowNew = False

            ' Start and end times are turned from a minute count into hh:mm, e.g. 570 \ 60 = 9 and
            ' 570 Mod 60 = 30 give 09:30. IsRilevata is True when the lesson appears at least once
            ' in EdizionePresenze, IsEsportata when it has a row in Z_LezioniEsportate; the RIGHT
            ' JOIN keeps every lesson even without such a row.
            stSQLlistaLezioni = _
                " SELECT Lezioni.IDLezione, Lezioni.IDEdizione, Lezioni.DataLezione AS Data, Format([Lezioni].[OrarioInizio]\60,'00') & ':' & Format(([Lezioni].[OrarioInizio] Mod 60),'00') AS OraInizio, Format([Lezioni].[OrarioFine]\60,'00') & ':' & Format(([Lezioni].[OrarioFine] Mod 60),'00') AS OraFine, (Lezioni.NumCreditiLezione) AS Crediti, Lezioni.LuogoLezione AS Luogo, Lezioni.Materia & ' - ' & L_EvFormMaterie.Nome AS Materia, CBool(IIf(IsNull([ListaLezioniRilevate].[IDLezione]),False,True)) AS IsRilevata, CBool(IIf(IsNull(Z_LezioniEsportate.IDLezione),False,True)) AS IsEsportata " & _
                " FROM Z_LezioniEsportate RIGHT JOIN ((Lezioni LEFT JOIN L_EvFormMaterie ON Lezioni.Materia = L_EvFormMaterie.CodMateria) LEFT JOIN [SELECT DISTINCT EdizionePresenze.IDLezione FROM EdizionePresenze ]. AS ListaLezioniRilevate ON Lezioni.IDLezione = ListaLezioniRilevate.IDLezione) ON Z_LezioniEsportate.IDLezione = Lezioni.IDLezione "

            ' carica dtLezioni
            DataUtils.LoadSchema(LocalDbConn, dtLezioni, daLezioni, stSQLlistaLezioni, True)

            ' Stato has no source column; LoadDataLezioni fills it after each load, so it must be
            ' added after the schema is loaded and before the table is bound.
            dtLezioni.Columns.Add("Stato", GetType(System.String))

            ' Read-only is set after Stato is added so it covers that column too; LoadDataLezioni
            ' lifts it briefly to write Stato.
            DataUtils.DataTableSetColumnsReadOnlyFlag(dtLezioni, True)

            dtLezioni.DefaultView.AllowDelete = False
            dtLezioni.DefaultView.AllowEdit = False
            dtLezioni.DefaultView.AllowNew = False


        Catch ex As Exception

            ErrorLog.Log("Errore InitData", ex)

        End Try

    End Sub

    Private Sub LoadDataEdizioni()

        Try

            ' Unchecked shows only editions returned by the to-export subquery; checked shows
            ' every imported edition. The WHERE is appended to the base text each time, so the
            ' base query must not carry its own WHERE.
            If uceMostraTutti.Checked = False Then
                stSQLlistaEventiFiltrata = stSQLlistaEventi & " WHERE Edizioni.IDEdizione IN( " & stSQLlistaIDEdizioneDaEsportare & " ) "
            Else
                stSQLlistaEventiFiltrata = stSQLlistaEventi
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Painting and row synchronisation are suspended during the reload; the inner Finally
            ' resumes them even when LoadData throws, so the grid is not left frozen.
            With ugEventi
                .BeginUpdate()
                .SuspendRowSynchronization()
            End With

            Try
                ' carica dtEdizioni
                daEdizioni.SelectCommand.CommandText = stSQLlistaEventiFiltrata
                DataUtils.LoadData(dtEdizioni, daEdizioni, "", True)
            Finally
                With ugEventi
                    .EndUpdate()
                    .ResumeRowSynchronization()
                End With
            End Try

            ' Refires InitializeRow for every edition row after the reload.
            ugEventi.Rows.Refresh(RefreshRow.FireInitializeRow)

        Catch ex As Exception

            ErrorLog.Log("Errore LoadDataEdizioni ", ex)

        Finally
            Try
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                ErrorLog.Log("Errore LoadDataEdizioni Finally", ex)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' The default of -1 means no edition: the table is only cleared, leaving the lessons grid
    ''' empty.
    ''' </summary>
    Private Sub LoadDataLezioni(Optional ByVal IDEdizione As Integer = -1)

        Try

            With ugLezioni
                .BeginUpdate()
                .SuspendRowSynchronization()
            End With

            ' Columns are made writable so the Stato values below can be written; the flag is set
            ' back once they are filled.
            DataTableSetColumnsReadOnlyFlag(dtLezioni, False)
            dtLezioni.Clear()

            If IDEdizione <> -1 Then

                ' carica dtLezioni
                stSQLlistaLezioniFiltrata = stSQLlistaLezioni & " WHERE Lezioni.IDEdizione = " & IDEdizione

                ' The adapter is shared, so its command text is overwritten on every load with the
                ' current filter, e.g. edition 12 gives the base query followed by WHERE
                ' Lezioni.IDEdizione = 12.
                daLezioni.SelectCommand.CommandText = stSQLlistaLezioniFiltrata

                DataUtils.LoadData(dtLezioni, daLezioni, "", True)

                Dim i As Integer
                ' Exported wins over recorded: a lesson that is both shows Esportata, matching the
                ' colour order in ugLezioni_InitializeRow.
                For i = 0 To dtLezioni.Rows.Count - 1
                    If CBool(dtLezioni.Rows(i).Item("IsEsportata")) Then
                        dtLezioni.Rows(i).Item("Stato") = "Esportata"
                    ElseIf CBool(dtLezioni.Rows(i).Item("IsRilevata")) Then
                        dtLezioni.Rows(i).Item("Stato") = "Rilevata"
                    Else
                        dtLezioni.Rows(i).Item("Stato") = "Non Rilevata"
                    End If
                Next

            End If

            DataTableSetColumnsReadOnlyFlag(dtLezioni, True)

        Catch ex As Exception

            ErrorLog.Log("Errore LoadDataLezioni ", ex)

        Finally
            Try
                ' Resetting the cursor here also ends the wait cursor that Esporta_Click sets
                ' before calling this method. The refresh refires ugLezioni_InitializeRow so the
                ' colours match the reloaded rows.
                Me.Cursor = Cursors.Default
                With ugLezioni
                    .EndUpdate()
                    .ResumeRowSynchronization()
                    .Rows.Refresh(RefreshRow.FireInitializeRow)
                End With
            Catch ex As Exception
                ErrorLog.Log("Errore LoadDataLezioni Finally", ex)
            End Try
        End Try

    End Sub

#End Region

#Region "Esportazione"

    ''' <summary>
    ''' Hides the active lesson by inserting its edition and lesson IDs into Z_LezioniEsportate
    ''' after up to three confirmations, then reloads the lessons so Stato and colour change to
    ''' exported.
    ''' </summary>
    Private Sub Esporta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Esporta.Click

        ' ---------------- Inizio blocco di codice comune ----------------
        Dim LM As New StringBuilder("")
        ' ---------------- Fine blocco di codice comune ----------------
        Dim res As Integer
        Dim SQL As String
        Dim IDEdizione As Integer
        Dim IDLezione As Integer
        Try

            ' The button is disabled to block repeated clicks while the dialogs and the insert
            ' run; every Exit Sub below still passes through the Finally that enables it again.
            If (TypeOf (sender) Is Button) Then
                CType(sender, Button).Enabled = False
            End If

            If (IsNothing(ugEventi.ActiveRow)) Then
                MsgBox("Selezionare un Evento e riprovare.", MsgBoxStyle.Information)
                Exit Sub
            End If

            If (IsNothing(ugLezioni.ActiveRow)) Then
                MsgBox("Selezionare una Lezione e riprovare.", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' A recorded lesson and a not-yet-exported lesson each raise their own warning; Cancel
            ' is the default button and any answer other than Yes aborts. A lesson that is
            ' recorded but not exported gets both warnings before the final prompt.
            If (CBool(ugLezioni.ActiveRow.Cells("IsRilevata").Value)) Then
                If (MsgBox("Attenzione, questa lezione E' STATA RILEVATA!" & vbCrLf & vbCrLf & "Sei sicuro di volerla nascondere?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3) <> MsgBoxResult.Yes) Then Exit Sub
            End If
            If CBool(CBool(ugLezioni.ActiveRow.Cells("IsEsportata").Value) = False) Then
                If (MsgBox("Attenzione, questa lezione NON E' STATA ESPORTATA!" & vbCrLf & vbCrLf & "Sei sicuro di volerla nascondere?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3) <> MsgBoxResult.Yes) Then Exit Sub
            End If

            ' Final confirmation with Cancel as the default button; only OK goes on to the insert.
            If (MsgBox("Premere OK per nascondere questa lezione!", MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' The edition ID comes from the editions grid and the lesson ID from the lessons grid;
            ' LoadDataLezioni fills the latter only with lessons of the active edition, so the two
            ' IDs belong together.
            IDEdizione = CInt(ugEventi.ActiveRow.Cells("IDEdizione").Value)
            IDLezione = CInt(ugLezioni.ActiveRow.Cells("IDLezione").Value)

            Try

                ' Writes use the shared Principale connection, not LocalDbConn; opening it with
                ' dbeRaiseException sends a failure to the catch below.
                Principale.PresenzeDbISIConn.OpenConnection(enDBExceptionBehavior.dbeRaiseException)

                ' verifica che la lezione non sia già stata esportata
                SQL = "SELECT COUNT(*) FROM Z_LezioniEsportate WHERE IDEdizione = " & IDEdizione & " AND IDLezione = " & IDLezione
                res = CInt(Principale.PresenzeDbISIConn.ISIExecuteScalar(SQL, enDBExceptionBehavior.dbeDontRaiseException, Nothing).result)

                ' The count check keeps a second click on an already hidden lesson from inserting
                ' a duplicate pair; in that case nothing is written but the lessons are still
                ' reloaded.
                If (res = 0) Then

                    SQL = "INSERT INTO Z_LezioniEsportate (IDEdizione,IDLEzione) VALUES (" & IDEdizione & "," & IDLezione & ")"
                    Principale.PresenzeDbISIConn.ISIExecuteNonQuery(SQL, enDBExceptionBehavior.dbeRaiseException, True, Nothing)

                End If

            Catch ex As Exception

                ' The error is logged here and rethrown, so the outer handler logs it again and
                ' the reload below is skipped.
                ErrorLog.Log("Errore nell'Esportazione dei dati (interno)", ex)
                Throw ex

            End Try

            LoadDataLezioni(IDEdizione)

        Catch ex As Exception

            ' ---------------- Inizio blocco di codice comune ----------------
            ErrorLog.Log(("Errore nell'Esportazione dei dati"), ex)
            ' ---------------- Fine blocco di codice comune ----------------

        Finally

            ' Runs on every path, including the early Exit Sub after a declined prompt.
            If (TypeOf (sender) Is Button) Then
                CType(sender, Button).Enabled = True
            End If

            Try
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                ErrorLog.Log("Errore Finally", ex)
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Commits or rolls back the given transaction and writes any exception to the console instead
    ''' of propagating it, so the caller continues either way.
    ''' </summary>
    Private Sub ChiudiTransazione(ByVal trans As IDbTransaction, ByVal commit As Boolean)
        Try
            If (commit) Then
                trans.Commit()
            Else
                trans.Rollback()
            End If
        Catch ex As Exception
            Console.WriteLine("Eccezione in ChiudiTransazione: messaggio: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a stored query named NomeQuery with the given SQL by dropping and re-creating it;
    ''' for a connection that is not OLE DB it returns False without touching the database.
    ''' </summary>
    Private Function CreaQueryDef(ByVal Conn As ISIConn, ByVal SQL As String, ByVal NomeQuery As String) As Boolean

        If (Conn.ConnectionType <> enConnectionType.dbcOLEDB) Then
            Return False
        End If

        Dim SQLDrop As String
        SQLDrop = "DROP PROCEDURE " & NomeQuery

        Dim SQLQuery As String
        SQLQuery = "CREATE PROCEDURE " & NomeQuery & " as " & SQL

        Try
            ' The drop runs first so the create does not clash with an existing query of the same
            ' name.
            Conn.ISIExecuteNonQuery(SQLDrop, enDBExceptionBehavior.dbeReturnExceptionObject, False, Nothing)
            Conn.ISIExecuteNonQuery(SQLQuery, enDBExceptionBehavior.dbeDontRaiseException, False, Nothing)
        Catch ex As Exception
            ErrorLog.Log("StampeDB.CreaQueryDef" & vbCrLf & NomeQuery, ex)
        End Try
    End Function


#End Region

#Region "Gestione eventi griglie"

    ''' <summary>
    ''' Styles the editions grid and shows only the listed columns in a fixed order; the keys are
    ''' the aliases from stSQLlistaEventi.
    ''' </summary>
    Private Sub ugEventi_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugEventi.InitializeLayout
        Try
            e.Layout.CaptionAppearance.BackColor = Color.FromArgb(19, 0, 175)
            e.Layout.CaptionAppearance.ForeColor = Color.FromArgb(255, 255, 255)
            e.Layout.CaptionAppearance.FontData.Name = "Arial"
            e.Layout.CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.CaptionAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
            e.Layout.CaptionAppearance.FontData.SizeInPoints = 15

            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 9

            e.Layout.Override.RowAppearance.FontData.Name = "Arial"
            e.Layout.Override.RowAppearance.FontData.SizeInPoints = 10
            e.Layout.Override.RowAppearance.BorderColor = Color.FromArgb(150, 150, 150)

            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            e.Layout.ScrollStyle = ScrollStyle.Immediate

            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti


            ' righe grandi
            With CType(sender, UltraGrid)
                .DisplayLayout.Override.MinRowHeight = 28
                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

            End With

            With CType(sender, UltraGrid)
                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End With

            ' Nascondo tutte le colonne non rilevanti
            For Each x As Infragistics.Win.UltraWinGrid.UltraGridColumn In CType(sender, UltraGrid).DisplayLayout.Bands(0).Columns
                x.CellActivation = Activation.NoEdit 'Disabilito l'editing delle colonne
                ' Every column starts at position 100 and is then either given a position below or
                ' hidden, so IDEdizione and IDEvForm stay in the data for AfterRowActivate and
                ' Esporta_Click without being shown.
                x.Header.VisiblePosition = 100 'Non tutte visibili
                x.CellAppearance.TextVAlign = VAlign.Middle 'Allineamento testo/numeri al centro

                Select Case x.Key
                    Case "Codice"
                        x.Width = 65
                        x.Header.VisiblePosition = 1
                        x.Header.Caption = "Codice"
                        x.CellAppearance.TextHAlign = HAlign.Left
                    Case "Anno"
                        x.Width = 45
                        x.Header.VisiblePosition = 3
                        x.Header.Caption = "Anno"
                        x.CellAppearance.TextHAlign = HAlign.Center
                    Case "NumEdizione"
                        x.Width = 40
                        x.Header.VisiblePosition = 2
                        x.Header.Caption = "Ediz."
                        x.CellAppearance.TextHAlign = HAlign.Center
                    Case "Titolo"
                        x.Width = 305
                        x.Header.VisiblePosition = 4
                        x.Header.Caption = "Titolo"
                        x.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        x.CellAppearance.TextHAlign = HAlign.Left
                    Case "Tipo"
                        x.Width = 95
                        x.Header.VisiblePosition = 5
                        x.Header.Caption = "Tipo"
                        x.CellAppearance.TextHAlign = HAlign.Left
                    Case "NumOreDurata"
                        x.Width = 40
                        x.Header.VisiblePosition = 6
                        x.Header.Caption = "Ore"
                        x.CellAppearance.TextHAlign = HAlign.Right
                    Case "Costo"
                        x.Width = 75
                        x.Header.VisiblePosition = 7
                        x.Header.Caption = "Costo"
                        x.CellAppearance.TextHAlign = HAlign.Right
                    Case "DataInizio"
                        x.Width = 84
                        x.Header.VisiblePosition = 8
                        x.Header.Caption = "Data Inizio"
                        x.CellAppearance.TextHAlign = HAlign.Right
                    Case Else 'Altrimenti nascosto
                        x.Hidden = True
                End Select

            Next

        Catch ex As Exception
            ErrorLog.Log("Errore GridLayout ", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the active row selected, so the highlight stays on the chosen edition when focus moves
    ''' to the other grid.
    ''' </summary>
    Private Sub ugEventi_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugEventi.AfterSelectChange
        'mantengo selezionata la riga corrente anche quando il controllo perde il focus
        Try
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then
                Exit Sub
            End If
            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected = True
        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each activation of an edition row selects it and reloads the lessons grid with that
    ''' edition's lessons.
    ''' </summary>
    Private Sub ugEventi_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugEventi.AfterRowActivate
        'mantengo selezionata la riga corrente anche quando il controllo perde il focus
        Try
            Dim IDEdizione As Integer

            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then
                Exit Sub
            End If
            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected = True

            IDEdizione = CInt(ugEventi.ActiveRow.Cells("IDEdizione").Value)

            LoadDataLezioni(IDEdizione)

        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same styling as the editions grid plus an ascending sort indicator on Data; Stato is placed
    ''' at position 0, ahead of Data.
    ''' </summary>
    Private Sub ugLezioni_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLezioni.InitializeLayout
        Try
            e.Layout.CaptionAppearance.BackColor = Color.FromArgb(19, 0, 175)
            e.Layout.CaptionAppearance.ForeColor = Color.FromArgb(255, 255, 255)
            e.Layout.CaptionAppearance.FontData.Name = "Arial"
            e.Layout.CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.CaptionAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
            e.Layout.CaptionAppearance.FontData.SizeInPoints = 13

            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 9

            e.Layout.Override.RowAppearance.FontData.Name = "Arial"
            e.Layout.Override.RowAppearance.FontData.SizeInPoints = 10

            e.Layout.Override.RowAppearance.BorderColor = Color.FromArgb(150, 150, 150)

            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            e.Layout.ScrollStyle = ScrollStyle.Immediate

            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            e.Layout.Bands.Item(0).Columns.Item("Data").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

            ' righe grandi
            With CType(sender, UltraGrid)
                .DisplayLayout.Override.MinRowHeight = 28
                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
            End With

            With CType(sender, UltraGrid)
                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End With

            Dim x As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' IsRilevata, IsEsportata and the ID columns fall to Case Else and are hidden, but
            ' ugLezioni_InitializeRow and Esporta_Click still read them from the row cells.
            For Each x In CType(sender, UltraGrid).DisplayLayout.Bands(0).Columns 'Faccio un ciclo su tutte le colonne presenti
                x.CellActivation = Activation.NoEdit 'Disabilito l'editing delle colonne
                x.Header.VisiblePosition = 100 'Non tutte visibili
                x.CellAppearance.TextVAlign = VAlign.Middle 'Allineamento testo/numeri al centro

                Select Case x.Key
                    Case "Data"
                        x.Width = 84
                        x.Header.VisiblePosition = 1
                        x.Header.Caption = "Data"
                        x.CellAppearance.TextHAlign = HAlign.Center
                    Case "Stato"
                        x.Width = 115
                        x.Header.VisiblePosition = 0
                        x.Header.Caption = "Stato"
                        x.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        x.CellAppearance.FontData.SizeInPoints = 12
                        x.CellAppearance.TextHAlign = HAlign.Left
                    Case "OraInizio"
                        x.Width = 45
                        x.Header.VisiblePosition = 2
                        x.Header.Caption = "Inizio"
                        x.CellAppearance.TextHAlign = HAlign.Center
                    Case "OraFine"
                        x.Width = 45
                        x.Header.VisiblePosition = 3
                        x.Header.Caption = "Fine"
                        x.CellAppearance.TextHAlign = HAlign.Center
                    Case "Luogo"
                        x.Width = 230
                        x.Header.VisiblePosition = 4
                        x.Header.Caption = "Luogo"
                        x.CellAppearance.TextHAlign = HAlign.Left
                    Case "Materia"
                        x.Width = 180
                        x.Header.VisiblePosition = 5
                        x.Header.Caption = "Materia"
                        x.CellAppearance.TextHAlign = HAlign.Left
                    Case "Crediti"
                        x.Width = 42
                        x.Header.VisiblePosition = 6
                        x.Header.Caption = "Cred."
                        x.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        x.CellAppearance.TextHAlign = HAlign.Right
                    Case Else   'Altrimenti nascosto
                        x.Hidden = True
                End Select

            Next

        Catch ex As Exception
            ErrorLog.Log("Errore GridLayout ", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the active lesson row selected when the grid loses focus, so the lesson Esporta_Click
    ''' will act on stays highlighted.
    ''' </summary>
    Private Sub ugLezioni_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugLezioni.AfterSelectChange
        'mantengo selezionata la riga corrente anche quando il controllo perde il focus
        Try
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then
                Exit Sub
            End If
            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected = True
        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Colours a lesson green when exported and orange when only recorded; the order matches the
    ''' Stato rules in LoadDataLezioni, and rows that are neither get no colour set here.
    ''' </summary>
    Private Sub ugLezioni_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugLezioni.InitializeRow
        Try
            If CBool(e.Row.Cells("IsEsportata").Value) = True Then
                e.Row.Appearance.BackColor = Color.FromArgb(154, 255, 154)
                e.Row.Appearance.ForeColor = Color.FromArgb(0, 0, 0)
            ElseIf CBool(e.Row.Cells("IsRilevata").Value) = True Then
                e.Row.Appearance.BackColor = Color.FromArgb(255, 214, 102)
                e.Row.Appearance.ForeColor = Color.FromArgb(0, 0, 0)
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore ugLezioni_InitializeRow", ex)
        End Try

    End Sub

#End Region

#Region "Eventi Controlli"

    Private Sub Esci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Esci.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog.Log("Errore Esci_Click ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any change of the check state reloads the editions with the query matching the new state.
    ''' </summary>
    Private Sub uceMostraTutti_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceMostraTutti.CheckStateChanged
        Try
            LoadDataEdizioni()
        Catch ex As Exception
            ErrorLog.Log("Errore uceMostraTutti_CheckStateChanged ", ex)
        End Try
    End Sub

#End Region


End Class
