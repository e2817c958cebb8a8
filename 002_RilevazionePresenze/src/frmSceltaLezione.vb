' Lets the user pick one lesson of an imported course edition and hands its edition ID, lesson ID
' and a description back to the caller through public fields. The constructor runs three steps in
' order: InitData builds the SQL text and the two table schemas, LoadDataEdizioni fills the
' editions table, and InitDataBinding binds both tables to the grids. Activating a row in the
' editions grid reloads the lessons table filtered to that edition. The uceMostraTutti check box
' switches the editions list between all imported editions and only those with lessons not yet
' exported. ConfermaLezione checks the selection, may ask for confirmation on an exported lesson,
' sets the public fields and closes the form.
Imports IXVEBEX
Imports Infragistics.Win

Public Class frmSceltaLezione

    ''' <summary>
    ''' Connection supplied by the caller; nothing in this form opens or closes it.
    ''' </summary>
    Private LocalDbConn As System.Data.OleDb.OleDbConnection
    Private dtEdizioni As DataTable
    Private daEdizioni As OleDb.OleDbDataAdapter

    Private dtLezioni As DataTable
    Private daLezioni As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' SQL subquery text returning edition IDs that still have unexported lessons; LoadDataEdizioni
    ''' embeds it in an IN clause.
    ''' </summary>
    Private stSQLlistaIDEdizioneDaEsportare As String
    Private stSQLlistaEventi As String
    Private stSQLlistaLezioni As String
    ''' <summary>
    ''' Base queries stay unchanged, and each load rebuilds the filtered copies from them, so WHERE
    ''' clauses never pile up.
    ''' </summary>
    Private stSQLlistaLezioniFiltrata As String
    Private stSQLlistaEventiFiltrata As String

    ''' <summary>
    ''' Results read by the caller after the form closes; they keep -1 and "" unless ConfermaLezione
    ''' gets past all its checks.
    ''' </summary>
    Public IDEdizione As Integer = -1
    Public IDLezione As Integer = -1
    Public Desc As String = ""

    ''' <summary>
    ''' When False, picking an already exported lesson skips the Yes/No confirmation.
    ''' </summary>
    Public ShowWarning As Boolean = True

    ''' <summary>
    ''' The connection must be usable here, because Init already queries it to load schemas and
    ''' editions before the form is shown.
    ''' </summary>
    Public Sub New(ByVal LocalDbConnection As System.Data.OleDb.OleDbConnection)

        InitializeComponent()

        Init(LocalDbConnection)

    End Sub
    ''' <summary>
    ''' Order matters: the adapters and tables created by InitData are used by LoadDataEdizioni, and
    ''' binding comes last, on tables that already hold their columns.
    ''' </summary>
    Private Sub Init(ByVal LocalDbConnection As System.Data.OleDb.OleDbConnection)

        LocalDbConn = LocalDbConnection

        InitData()
        LoadDataEdizioni()
        InitDataBinding()

    End Sub
    ''' <summary>
    ''' Binding a table to a grid raises that grid's InitializeLayout, which arranges and hides the
    ''' columns.
    ''' </summary>
    Private Sub InitDataBinding()
        Try
            ugEventi.DataSource = dtEdizioni
            ugLezioni.DataSource = dtLezioni
        Catch ex As Exception
            ErrorLog.Log("Errore InitDataBinding ", ex, False, "", True, True, False)
        End Try
    End Sub
    Private Sub InitData()
        ' The first query keeps an edition when its exported lesson count, with a missing count
        ' taken as 0, is below its total lesson count. Example: 5 lessons with 3 exported gives 3
        ' < 5, so the edition is kept; with no exported row it gives 0 < 5, kept; with 5 of 5
        ' exported it is left out.
        Try

            ''''''''''Edizioni da Esportare "
            'Crea la query delle Edizioni con lezioni non ancora esportate
            'Per controllare se ci sono nuove lezioni da sincronizzare

            stSQLlistaIDEdizioneDaEsportare = " SELECT p_NumLezioniLezioni.IDEdizione " & _
                                                " FROM " & _
                                                " p_NumLezioniLezioni LEFT JOIN p_NumLezioniZLezioniEsportate ON p_NumLezioniLezioni.IDEdizione = p_NumLezioniZLezioniEsportate.IDEdizione " & _
                                                " WHERE (((IIf(IsNull([p_NumLezioniZLezioniEsportate].[NumLezioni]),0,[p_NumLezioniZLezioniEsportate].[NumLezioni]))<[p_NumLezioniLezioni].[NumLezioni])) "

            ''''''''''Eventi scaricati "
            'Crea una tabella con la lista degli eventi scaricati "

            stSQLlistaEventi = " SELECT Edizioni.IDEdizione, Edizioni.IDEvForm, EvForm.CodEvForm AS Codice, Edizioni.NumAnno AS Anno, Edizioni.NumEdizione, Edizioni.TitoloEdizione AS Titolo, Edizioni.TipoEdizione AS Tipo, Edizioni.NumOreDurata, Edizioni.Costo, Edizioni.CodModalitaGestioneEvento, p_EdizioniDataInizio.DataInizio " & _
                               " FROM ((Edizioni LEFT JOIN EvForm ON Edizioni.IDEvForm = EvForm.IdEvForm) INNER JOIN Z_EdizioniImportate ON Edizioni.IDEdizione = Z_EdizioniImportate.IDEdizione) LEFT JOIN p_EdizioniDataInizio ON Edizioni.IDEdizione = p_EdizioniDataInizio.IDEdizione "
            ' The schema is read from the unfiltered events query; LoadDataEdizioni later swaps in
            ' the filtered text on the same adapter.
            stSQLlistaEventiFiltrata = stSQLlistaEventi
            DataUtils.LoadSchema(LocalDbConn, dtEdizioni, daEdizioni, stSQLlistaEventiFiltrata, True)
            ' The editions table is read-only at both the column and the view level, since the
            ' grid is only used for selection.
            DataUtils.DataTableSetColumnsReadOnlyFlag(dtEdizioni, True)
            dtEdizioni.DefaultView.AllowDelete = False
            dtEdizioni.DefaultView.AllowEdit = False
            dtEdizioni.DefaultView.AllowNew = False


            ''''''''''Lezioni scaricate "

            stSQLlistaLezioni = " SELECT Lezioni.IDLezione, Lezioni.IDEdizione, Lezioni.DataLezione AS Data, Format([Lezioni].[OrarioInizio]\60,'00') & ':' & Format(([Lezioni].[OrarioInizio] Mod 60),'00') AS OraInizio, Format([Lezioni].[OrarioFine]\60,'00') & ':' & Format(([Lezioni].[OrarioFine] Mod 60),'00') AS OraFine, (Lezioni.NumCreditiLezione) AS Crediti, Lezioni.LuogoLezione AS Luogo, Lezioni.Materia & ' - ' & L_EvFormMaterie.Nome AS Materia, CBool(IIf(IsNull([ListaLezioniRilevate].[IDLezione]),False,True)) AS IsRilevata, CBool(IIf(IsNull(Z_LezioniEsportate.IDLezione),False,True)) AS IsEsportata " & _
                           " FROM Z_LezioniEsportate RIGHT JOIN ((Lezioni LEFT JOIN L_EvFormMaterie ON Lezioni.Materia = L_EvFormMaterie.CodMateria) LEFT JOIN [SELECT DISTINCT EdizionePresenze.IDLezione FROM EdizionePresenze ]. AS ListaLezioniRilevate ON Lezioni.IDLezione = ListaLezioniRilevate.IDLezione) ON Z_LezioniEsportate.IDLezione = Lezioni.IDLezione "
            ' The lessons query turns start and end times held as minute counts into hh:mm text,
            ' for example 545 gives 545\60 = 9 and 545 Mod 60 = 5, so "09:05". It also returns
            ' IsRilevata (some attendance row exists for the lesson) and IsEsportata (a row exists
            ' in Z_LezioniEsportate).
            DataUtils.LoadSchema(LocalDbConn, dtLezioni, daLezioni, stSQLlistaLezioni, True)
            ' Stato is added after the schema load, so it is not part of the SQL; LoadDataLezioni
            ' fills it for each row.
            dtLezioni.Columns.Add("Stato", GetType(String))
            ' Every column, Stato included, is made read-only here; LoadDataLezioni has to lift
            ' this flag before it writes Stato.
            DataUtils.DataTableSetColumnsReadOnlyFlag(dtLezioni, True)
            dtLezioni.DefaultView.AllowDelete = False
            dtLezioni.DefaultView.AllowEdit = False
            dtLezioni.DefaultView.AllowNew = False
        Catch ex As Exception
            ErrorLog.Log("Errore InitData", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub LoadDataEdizioni()
        Try


            ' With the box unchecked only editions returned by the subquery are listed; checked,
            ' every imported edition is listed.
            If uceMostraTutti.Checked = False Then
                stSQLlistaEventiFiltrata = stSQLlistaEventi & " WHERE Edizioni.IDEdizione IN( " & stSQLlistaIDEdizioneDaEsportare & " ) "
            Else
                stSQLlistaEventiFiltrata = stSQLlistaEventi
            End If

            ' The wait cursor and the grid suspension are undone in the Finally block, so a failed
            ' query still leaves the grid usable.
            Me.Cursor = Cursors.WaitCursor
            ugEventi.BeginUpdate()
            ugEventi.SuspendRowSynchronization()
            ' The same adapter is reused, with only its SELECT text replaced, so the table keeps
            ' the schema loaded in InitData.
            daEdizioni.SelectCommand.CommandText = stSQLlistaEventiFiltrata
            DataUtils.LoadData(dtEdizioni, daEdizioni, "", True)

        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataEdizioni ", ex, False, "", True, True, False)
        Finally
            Try
                ' The cursor and the grid are reset here so they return to normal even when the
                ' load fails.
                Me.Cursor = Cursors.Default
                ugEventi.EndUpdate()
                ugEventi.ResumeRowSynchronization()
                ' ReloadData makes the grid re-read the refilled table after row synchronization
                ' resumes.
                ugEventi.Rows.Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.ReloadData)
            Catch ex As Exception
                ErrorLog.Log("Errore LoadDataEdizioni Finally", ex, False, "", True, True, False)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Called with -1, or with no argument, it only empties the lessons table and leaves it empty.
    ''' </summary>
    Private Sub LoadDataLezioni(Optional ByVal IDEdizione As Integer = -1)
        Try

            ugLezioni.BeginUpdate()
            ugLezioni.SuspendRowSynchronization()
            ' Columns are made writable so the loop below can set Stato; the flag is set back to
            ' read-only once the rows are filled.
            DataUtils.DataTableSetColumnsReadOnlyFlag(dtLezioni, False)
            dtLezioni.Clear()

            If IDEdizione <> -1 Then

                ' The ID is an Integer, so only digits and a possible minus sign are joined into
                ' the SQL text.
                stSQLlistaLezioniFiltrata = stSQLlistaLezioni & " WHERE Lezioni.IDEdizione = " & IDEdizione

                daLezioni.SelectCommand.CommandText = stSQLlistaLezioniFiltrata

                DataUtils.LoadData(dtLezioni, daLezioni, "", True)

                ' Exported takes priority over recorded. A row with IsEsportata and IsRilevata
                ' both True gets "Esportata", one with only IsRilevata gets "Rilevata", and one
                ' with neither gets "Non Rilevata".
                For I As Integer = 0 To dtLezioni.Rows.Count - 1

                    If dtLezioni.Rows(I)("IsEsportata") Then
                        dtLezioni.Rows(I)("Stato") = "Esportata"
                    ElseIf dtLezioni.Rows(I)("IsRilevata") Then
                        dtLezioni.Rows(I)("Stato") = "Rilevata"
                    Else
                        dtLezioni.Rows(I)("Stato") = "Non Rilevata"
                    End If

                Next

            End If


            DataUtils.DataTableSetColumnsReadOnlyFlag(dtLezioni, True)

        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataLezioni ", ex, False, "", True, True, False)
        Finally
            Try
                ' Resets the form cursor even though this method itself never sets the wait
                ' cursor.
                Me.Cursor = Cursors.Default
                ugLezioni.EndUpdate()
                ugLezioni.ResumeRowSynchronization()
                ugLezioni.Rows.Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.ReloadData)
            Catch ex As Exception
                ErrorLog.Log("Errore LoadDataLezioni Finally", ex, False, "", True, True, False)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Reads both active rows, and only when every check passes does it copy the IDs and the
    ''' description into the public fields and close the form.
    ''' </summary>
    Private Sub ConfermaLezione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfermaLezione.Click
        Try
            ' The button is disabled while the click is handled; the Finally block enables it
            ' again even after the early Exit Sub returns.
            If TypeOf (sender) Is Button Then CType(sender, Button).Enabled = False

            If IsNothing(ugEventi.ActiveRow) Then
                MsgBox("Selezionare un Evento e riprovare.", vbInformation)
                Exit Sub
            End If


            If IsNothing(ugLezioni.ActiveRow) Then
                MsgBox("Selezionare una Lezione e riprovare.", vbInformation)
                Exit Sub

            End If

            ' The IsEsportata value drives the warning; the default button is No, so pressing
            ' Enter keeps the form open.
            If ugLezioni.ActiveRow.Cells("IsEsportata").Value Then

                If ShowWarning = True Then

                    If MsgBoxResult.No = MsgBox("Attenzione, questa lezione è gia stata ESPORTATA!" & vbCrLf & "Selezionarla ugualmente?", vbCritical + vbQuestion + vbDefaultButton2 + vbYesNo) Then Exit Sub

                End If

            End If


            ' Values are read into locals first, so an exception while reading them leaves the
            ' public fields unchanged.
            Dim idEd As Integer = ugEventi.ActiveRow.Cells("IDEdizione").Value
            Dim idLez As Integer = ugLezioni.ActiveRow.Cells("IDLezione").Value
            ' Built from the edition title, the lesson date and the hh:mm times, in the form
            ' "Evento: <title> - Lezione del <date>  (<start>-<end>)".
            Dim stDesc As String = "Evento: " & CStr(ugEventi.ActiveRow.Cells("Titolo").Value) & " - Lezione del " & CStr(ugLezioni.ActiveRow.Cells("Data").Value) & "  (" & CStr(ugLezioni.ActiveRow.Cells("OraInizio").Value) & "-" & CStr(ugLezioni.ActiveRow.Cells("OraFine").Value) & ")"
            IDEdizione = idEd
            IDLezione = idLez
            Desc = stDesc


            ' The caller is expected to read IDEdizione, IDLezione and Desc after the form has
            ' closed.
            Me.Close()

        Catch ex As Exception
            ErrorLog.Log("Errore nell'Esportazione dei dati", ex, False, "", True, True, False)
        Finally
            If TypeOf (sender) Is Button Then CType(sender, Button).Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Only the eight named columns stay visible; IDEdizione, IDEvForm and
    ''' CodModalitaGestioneEvento are hidden here but remain in the data and are read through the
    ''' row cells.
    ''' </summary>
    Private Sub ugEventi_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugEventi.InitializeLayout
        Try
            e.Layout.CaptionAppearance.BackColor = Color.FromArgb(140, 255, 140)
            e.Layout.CaptionAppearance.ForeColor = Color.FromArgb(15, 60, 15)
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
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti


            With CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)

                .DisplayLayout.Override.MinRowHeight = 28

                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False


                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each col In .DisplayLayout.Bands(0).Columns

                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    ' Every column first gets position 100, and the named ones are then moved to
                    ' positions 1 to 8, so their order follows the Select Case and not the query.
                    col.Header.VisiblePosition = 100
                    col.CellAppearance.TextVAlign = VAlign.Middle

                    Select Case col.Key
                        Case "Codice"
                            col.Width = 65
                            col.Header.VisiblePosition = 1
                            col.Header.Caption() = "Codice"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "Anno"
                            col.Width = 45
                            col.Header.VisiblePosition = 3
                            col.Header.Caption() = "Anno"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                        Case "NumEdizione"
                            col.Width = 40
                            col.Header.VisiblePosition = 2
                            col.Header.Caption() = "Ediz."
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center


                        Case "Titolo"
                            col.Width = 305
                            col.Header.VisiblePosition = 4
                            col.Header.Caption() = "Titolo"
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "Tipo"
                            col.Width = 95
                            col.Header.VisiblePosition = 5
                            col.Header.Caption() = "Tipo"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "NumOreDurata"
                            col.Width = 40
                            col.Header.VisiblePosition = 6
                            col.Header.Caption() = "Ore"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right


                        Case "Costo"
                            col.Width = 75
                            col.Header.VisiblePosition = 7
                            col.Header.Caption() = "Costo"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right


                        Case "DataInizio"
                            col.Width = 84
                            col.Header.VisiblePosition = 8
                            col.Header.Caption() = "Data Inizio"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                        Case Else
                            col.Hidden = True
                    End Select

                Next col

            End With
        Catch ex As Exception
            ErrorLog.Log("Errore GridLayout ", ex, False, "", True, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the selection on the active row, so the highlighted row is the one ConfermaLezione
    ''' will use.
    ''' </summary>
    Private Sub ugEventi_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugEventi.AfterSelectChange
        Try
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then Exit Sub

            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected() = True
        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Each newly activated edition reloads the lessons grid; the selected lesson is lost, so a
    ''' lesson must be picked again after changing edition.
    ''' </summary>
    Private Sub ugEventi_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugEventi.AfterRowActivate
        Try
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then Exit Sub

            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected() = True
            ' This local variable hides the public IDEdizione field, so activating a row does not
            ' change the value the caller reads.
            Dim IDEdizione As Integer = ugEventi.ActiveRow.Cells("IDEdizione").Value

            LoadDataLezioni(IDEdizione)

            ' Credits are shown only when the edition's management mode is exactly "L"; a null
            ' value gives an empty string through ToString, so the column is hidden.
            If ugEventi.ActiveRow.Cells("CodModalitaGestioneEvento").Value.ToString.Equals("L") = False Then
                ugLezioni.DisplayLayout.Bands(0).Columns("Crediti").Hidden = True
            Else
                ugLezioni.DisplayLayout.Bands(0).Columns("Crediti").Hidden = False
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Same styling as the editions grid but with its own captions; Stato is placed at position 0
    ''' so it comes first, ahead of Data.
    ''' </summary>
    Private Sub ugLezioni_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLezioni.InitializeLayout
        Try
            e.Layout.CaptionAppearance.BackColor = Color.FromArgb(185, 255, 185)
            e.Layout.CaptionAppearance.ForeColor = Color.FromArgb(15, 60, 15)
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
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            ' Shows an ascending sort on Data whenever the grid layout is initialized.
            e.Layout.Bands(0).Columns("Data").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

            With CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)

                .DisplayLayout.Override.MinRowHeight = 28

                .DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed

                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False


                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each col In .DisplayLayout.Bands(0).Columns

                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    col.Header.VisiblePosition = 100
                    col.CellAppearance.TextVAlign = VAlign.Middle

                    Select Case col.Key
                        Case "Data"
                            col.Width = 84
                            col.Header.VisiblePosition = 1
                            col.Header.Caption() = "Data"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                        Case "Stato"
                            col.Width = 115
                            col.Header.VisiblePosition = 0
                            col.Header.Caption() = "Stato"
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.FontData.SizeInPoints = 12
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "OraInizio"
                            col.Width = 45
                            col.Header.VisiblePosition = 2
                            col.Header.Caption() = "Inizio"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                        Case "OraFine"
                            col.Width = 45
                            col.Header.VisiblePosition = 3
                            col.Header.Caption() = "Fine"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center


                        Case "Luogo"

                            col.Width = 230
                            col.Header.VisiblePosition = 4
                            col.Header.Caption() = "Luogo"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "Materia"
                            col.Width = 180
                            col.Header.VisiblePosition = 5
                            col.Header.Caption() = "Materia"
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Case "Crediti"
                            col.Width = 42
                            col.Header.VisiblePosition = 6
                            col.Header.Caption() = "Cred."
                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                        Case Else
                            col.Hidden = True
                    End Select

                Next col

            End With
        Catch ex As Exception
            ErrorLog.Log("Errore GridLayout ", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub ugLezioni_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugLezioni.AfterSelectChange
        Try
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then Exit Sub

            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected() = True

        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_AfterSelectChange", ex, False, "", True, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Colours each row using the same priority as Stato: green for exported, amber for recorded
    ''' but not exported; other rows keep the default look.
    ''' </summary>
    Private Sub ugLezioni_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugLezioni.InitializeRow
        Try

            If e.Row.Cells("IsEsportata").Value Then
                e.Row.Appearance.BackColor = Color.FromArgb(154, 255, 154)
                e.Row.Appearance.ForeColor = Color.FromArgb(0, 0, 0)
            ElseIf e.Row.Cells("IsRilevata").Value Then
                e.Row.Appearance.BackColor = Color.FromArgb(255, 214, 102)
                e.Row.Appearance.ForeColor = Color.FromArgb(0, 0, 0)
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore ugLezioni_InitializeRow", ex, False, "", True, True, False)
        End Try


    End Sub

    ''' <summary>
    ''' Closing here leaves the public fields as they are, -1 and "" on a fresh form, which tells
    ''' the caller that no lesson was chosen.
    ''' </summary>
    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Esci.Click
        Try
            Me.Close()

        Catch ex As Exception
            ErrorLog.Log("Errore Esci_Click ", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads only the editions grid; the lessons grid refills on the next row activation.
    ''' </summary>
    Private Sub uceMostraTutti_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceMostraTutti.CheckStateChanged
        Try
            LoadDataEdizioni()
        Catch ex As Exception
            ErrorLog.Log("Errore uceMostraTutti_CheckStateChanged ", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub frmSceltaLezione_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' A Static local in an instance method lasts as long as the form instance, so the form is
        ' moved to the top-left corner only on its first activation.
        Static first As Boolean = True
        Try
            If first Then
                Me.Left = 0
                Me.Top = 0
                first = False
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore InitDataBinding ", ex, False, "", True, True, False)
        End Try
    End Sub


End Class
