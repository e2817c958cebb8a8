' Shows a grid for one edition and one lesson, listing the people enrolled in the edition with
' their first and last attendance reading for that lesson, plus extra rows for people who have
' readings but are not enrolled. The constructor stores the connection and calls Init. Init asks
' the user for the edition and lesson through frmSceltaLezione when either id is -1, then calls
' InitUgridPresenze. InitUgridPresenze loads the enrolment table, loads a per-person summary of
' the lesson's readings into a dictionary, merges the two in CompleteDataUGrid and binds the
' result to the grid. The grid's layout and row events hide the helper columns and colour each row
' by enrolment and by how many times were found. The choose-lesson button repeats the whole load
' for another lesson, and the export button hands the merged table to the Excel exporter.
Imports System.Data.OleDb
Imports IXVEBEX.DataUtils

Public Class frmMostraPresenze2
    Private myDbConn As OleDbConnection
    Private visibleBtnChooseLesson As Boolean
    ''' <summary>
    ''' -1 means that no value has been chosen, and Init opens the selection form when either id
    ''' still holds it. Every query below concatenates these ids, so they must be set before
    ''' InitUgridPresenze runs.
    ''' </summary>
    Private idEdizione As Integer = -1
    Private idLezione As Integer = -1
    Private flgEdizioneGratuita As Boolean
    Private flgSoloPagatiOccupanoPosto As Boolean

    Private dtIscrittiEvento As DataTable
    Private daIscrittiEvento As OleDbDataAdapter
    ''' <summary>
    ''' Holds the ids of the persons returned by the enrolment query, captured before
    ''' CompleteDataUGrid appends non-enrolled rows. InitializeRow uses membership here to tell
    ''' enrolled rows from non-enrolled ones, so the list must not pick up the appended persons.
    ''' </summary>
    Private elencoRapidoIscrittiEvento As List(Of Integer)

    Private dtStrisciate As DataTable
    Private daStrisciate As OleDbDataAdapter
    ''' <summary>
    ''' Keyed by IDPersona, with one summary row per person for the chosen lesson. CompleteDataUGrid
    ''' removes each key it matches to an enrolled person, so after the merge only the readings of
    ''' non-enrolled persons remain.
    ''' </summary>
    Private elencoRapidoStrisciateLezione As Dictionary(Of Integer, DataRow)

    ''' <summary>
    ''' Init throws when the user leaves the selection without choosing both values. A caller that
    ''' creates the form with -1 ids must therefore be ready to catch that exception instead of
    ''' receiving a form.
    ''' </summary>
    Public Sub New(ByVal pLocalDbConnection As OleDbConnection, ByVal pIDEdizione As Integer, ByVal pIDLezione As Integer, Optional ByVal pChooseLesson As Boolean = False)

        InitializeComponent()

        myDbConn = pLocalDbConnection

        Init(pIDEdizione, pIDLezione, pChooseLesson)

    End Sub

    Private Sub Init(ByVal pIDEdizione As Integer, ByVal pIDLezione As Integer, Optional ByVal pChooseLesson As Boolean = False)

        ' The choose-lesson button is visible only when the caller passes True, and it is hidden
        ' by default.
        visibleBtnChooseLesson = pChooseLesson

        idEdizione = pIDEdizione
        idLezione = pIDLezione

        ' The grid text serves as its caption; it is cleared here and filled with the selection
        ' form's description only when a lesson is picked through the dialog.
        uGridPresenze.Text = ""

        btnChooseLesson.Visible = visibleBtnChooseLesson

        ' Se non ho passato l'edizione e la lezione
        ' da visualizzare, chiamo il form che permette di scegliere
        If (idEdizione = -1 Or idLezione = -1) Then
            Dim frmSceltaLezione As New frmSceltaLezione(myDbConn)
            frmSceltaLezione.ShowWarning = False
            Dim tmpPoint As New Point
            tmpPoint.X = 0
            tmpPoint.Y = 0
            ' The selection dialog opens at the top-left corner of the screen and stays above
            ' other windows while it is modal.
            frmSceltaLezione.Location = tmpPoint
            frmSceltaLezione.TopMost = True
            frmSceltaLezione.ShowDialog()

            ' The selection form reports -1 for a value the user did not choose, and its
            ' description becomes the grid caption.
            idEdizione = frmSceltaLezione.IDEdizione
            idLezione = frmSceltaLezione.IDLezione
            uGridPresenze.Text = frmSceltaLezione.Desc

            ' se non ho selezionato l'edizione o la lezione, interrompo la visualizzazione delle presenze
            If idEdizione = -1 Or idLezione = -1 Then
                frmSceltaLezione.Close()
                frmSceltaLezione.Dispose()
                ' Throwing here aborts the constructor, so no data is loaded or bound for a
                ' cancelled selection.
                Throw New Exception("Operazione Annullata dall'utente!")
            End If
            frmSceltaLezione.Dispose()
        End If

        InitUgridPresenze()

    End Sub

    Private Sub InitUgridPresenze()

        ' Order matters: both lookups must be filled, and the merge done, before the DataSource is
        ' set. Setting it raises InitializeLayout and InitializeRow, which read the merged columns
        ' and elencoRapidoIscrittiEvento.
        CaricaDatiIscrittiEdizione()
        CaricaDatiRilevazioni()

        CompleteDataUGrid()

        ' Associo datasource
        uGridPresenze.SuspendLayout()
        ' Each call builds fresh tables, so binding the new DefaultView replaces any previous
        ' lesson's rows; the view's Cognome, Nome sort is set in CompleteDataUGrid.
        uGridPresenze.DataSource = dtIscrittiEvento.DefaultView
        uGridPresenze.ResumeLayout()

        ' Lets pending window messages run so that the rebound grid can paint before control
        ' returns to the caller.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Runs when data is bound to the grid. A failure is logged rather than raised, which keeps
    ''' whatever settings were applied before the error.
    ''' </summary>
    Private Sub uGridPresenze_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles uGridPresenze.InitializeLayout

        Try
            ' Pulisco l'evidenziazione della cella attiva
            e.Layout.Override.ActiveCellAppearance.Reset()
            e.Layout.Override.ActiveRowAppearance.Reset()

            ' Setto il font utilizzato per l'header della griglia
            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 13

            ' Setto il font e il size per le righe della griglia
            e.Layout.Override.RowAppearance.FontData.Name = "Arial"
            e.Layout.Override.RowAppearance.FontData.SizeInPoints = 11
            e.Layout.Override.NullText = ""

            ' Setto il colore della riga selezionata
            e.Layout.Override.SelectedRowAppearance.BackColor = System.Drawing.Color.FromArgb(0, 112, 214)

            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

            ' setto lo scroll per righe anzichè per pixel
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate

            ' setto di avere al massimo una barra di scroll orizzontale
            e.Layout.MaxColScrollRegions = 1
            e.Layout.MaxRowScrollRegions = 1

            ' Setto il numero di linee da utilizzare nell'header
            e.Layout.Bands(0).ColHeaderLines = 1

            ' Setto il comportamento del filtro
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.HideFilteredOutRows
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand

            ' setto l'area di ridimensionamento delle righe della griglia
            e.Layout.Override.RowSizingArea = Infragistics.Win.UltraWinGrid.RowSizingArea.EntireRow

            ' setto il comportamento di default se clicco sull'header della colonna
            e.Layout.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            ' ordinamento di default
            e.Layout.Bands(0).Columns("Cognome").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
            ' Marking both columns ascending sorts by surname, then by name, which matches the
            ' view sort. With SortMulti the user can click further headers to add more sort keys.
            e.Layout.Bands(0).Columns("Nome").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

            ' imposto le varie opzioni di selezione
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single


            ' setto le varie opzioni di abilitazione/disabilitazione della griglia
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.False


            ' setto le varie opzioni di movimento delle colonne
            e.Layout.Override.AllowGroupMoving = Infragistics.Win.UltraWinGrid.AllowGroupMoving.NotAllowed
            e.Layout.Override.AllowGroupSwapping = Infragistics.Win.UltraWinGrid.AllowGroupSwapping.NotAllowed


            ' imposto i Caption di ciascuna colonna
            Dim enumCols As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            ' The Case Else hides every column not named below, including EntrataOre,
            ' EntrataMinuti, UscitaOre and UscitaMinuti. Widths are computed from the rows visible
            ' when the grid is bound, so they fit the data loaded at that moment.
            enumCols = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Bands(0).Columns.GetEnumerator()
            Do While enumCols.MoveNext()
                Dim uCol As Infragistics.Win.UltraWinGrid.UltraGridColumn = enumCols.Current
                Select Case uCol.Key
                    Case "IDEdizione"
                        uCol.Hidden = True
                    Case "IDPersona"
                        uCol.Hidden = True
                    Case "Cognome"
                        ' Disabled activation stops these cells from being entered or edited, and
                        ' every visible column below uses the same setting, so the grid is
                        ' read-only.
                        uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        uCol.Width = uCol.CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                        uCol.Header.VisiblePosition = 1
                    Case "Nome"
                        uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        uCol.Width = uCol.CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                        uCol.Header.VisiblePosition = 2

                    Case "CodiceFiscale"
                        uCol.Header.Caption = "CodiceFiscale"
                        uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        uCol.Width = uCol.CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                        uCol.Header.VisiblePosition = 3
                    Case "NumIscrizione"
                        uCol.Header.Caption = "Nr. iscr. evento"
                        uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        uCol.Width = uCol.CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                        uCol.Header.VisiblePosition = 4
                        uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                    Case "PosizioneEvento"
                        uCol.Header.Caption = "Stato persona"
                        uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        uCol.Width = uCol.CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                        uCol.Header.VisiblePosition = 5
                    Case "OraIngresso"
                        uCol.Header.Caption = "Ora Ingresso"
                        uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        uCol.Width = uCol.CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                        uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uCol.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        uCol.Header.VisiblePosition = 6
                    Case "OraUscita"
                        uCol.Header.Caption = "Ora Uscita"
                        uCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        uCol.Width = uCol.CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
                        uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uCol.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        uCol.Header.VisiblePosition = 7

                    Case Else
                        uCol.Hidden = True
                End Select
            Loop

        Catch ex As Exception
            Dim IdentProcedura As String = ""
            IXVEBEX.ReallyCommonCommand.Log(ex, False, IdentProcedura, True, True)
        End Try

    End Sub

    Private Sub uGridPresenze_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles uGridPresenze.InitializeRow

        ' There are four states: white means enrolled with no reading, orange means enrolled with
        ' only an entry time, green means enrolled with entry and exit, and light cyan means not
        ' enrolled. Go by the branches below rather than by the variable names.
        Dim colorNoIscritto As Color = Color.White
        Dim colorMarroneUnaStrisciata As Color = Color.FromArgb(255, 192, 128)
        Dim colorVerdeMoltePresenze As Color = Color.FromArgb(192, 255, 192)
        Dim colorAzzurroObbligatorio As Color = Color.FromArgb(192, 255, 255)

        ' Rows that CompleteDataUGrid appends for non-enrolled persons are not in this list, so
        ' they take the light cyan colour whatever their times.
        If Not elencoRapidoIscrittiEvento.Contains(CInt(e.Row.Cells("IDPersona").Value)) Then
            ' persona non iscritta alla giornata di lavoro
            e.Row.Appearance.BackColor = colorAzzurroObbligatorio
        Else
            ' persona iscritta alla giornata di lavoro
            If IsDBNull(e.Row.Cells("OraIngresso").Value) And IsDBNull(e.Row.Cells("OraUscita").Value) Then
                e.Row.Appearance.BackColor = colorNoIscritto
            ElseIf Not IsDBNull(e.Row.Cells("OraIngresso").Value) And IsDBNull(e.Row.Cells("OraUscita").Value) Then
                e.Row.Appearance.BackColor = colorMarroneUnaStrisciata
            ElseIf Not IsDBNull(e.Row.Cells("OraIngresso").Value) And Not IsDBNull(e.Row.Cells("OraUscita").Value) Then
                e.Row.Appearance.BackColor = colorVerdeMoltePresenze
            End If
        End If

    End Sub

    Private Sub uGridPresenze_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles uGridPresenze.AfterSelectChange

        Try
            ' selezione della riga attiva
            If IsNothing(CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow) Then Exit Sub

            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow.Selected = True


        Catch ex As System.Exception
            Dim IdentProcedura As String = ""
            IXVEBEX.ReallyCommonCommand.Log(ex, False, IdentProcedura, True, True)
        End Try

    End Sub

    Private Sub btnChooseLesson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChooseLesson.Click

        ' Unlike Init, a selection that lacks either id leaves the current lesson and grid
        ' untouched instead of throwing.
        Dim frmSceltaLezione As New frmSceltaLezione(myDbConn)
        frmSceltaLezione.ShowWarning = False
        frmSceltaLezione.TopMost = True
        frmSceltaLezione.ShowDialog()
        If Not frmSceltaLezione.IDEdizione = -1 And Not frmSceltaLezione.IDLezione = -1 Then
            idEdizione = frmSceltaLezione.IDEdizione
            idLezione = frmSceltaLezione.IDLezione
            uGridPresenze.Text = frmSceltaLezione.Desc
            ' Reloads both tables and rebinds the grid for the new edition and lesson.
            InitUgridPresenze()
        End If
        frmSceltaLezione.Dispose()

    End Sub

    Private Sub btnExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExportExcel.Click

        Try
            ' creo una nuova istanza
            Dim oDst As New IXVEBEX.ExcelExporter(dtIscrittiEvento, "", "", "Dati Esportati", True, True, True, True, "Esportazione Dati - Indicare il nome del file da salvare", "Microsoft Excel (*.xls)|*.xls", "xls", "", "", False)

            ' eseguo l'export
            oDst.ExportToExcel()

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log(ex, False, "", True, True)
        End Try

    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click

        Try
            Close()

        Catch ex As Exception
            Dim IdentProcedura As String = ""
            IXVEBEX.ReallyCommonCommand.Log(ex, False, IdentProcedura, True, True)
        End Try

    End Sub

    Private Sub CaricaDatiIscrittiEdizione()

        Dim strQuery As String

        ' Filters on the edition only; the lesson plays no part here, so every enrolled person
        ' gets a row even with no reading for the chosen lesson.
        strQuery = "SELECT EdizioneIscritti.IDEdizione, " & _
                    "Persone.IDPersona, " & _
                    "Persone.Cognome, " & _
                    "Persone.Nome, " & _
                    "Persone.CodiceFiscale, " & _
                    "EdizioneIscritti.NumIscrizione " & _
                    "FROM EdizioneIscritti LEFT JOIN Persone ON EdizioneIscritti.IDPersona = Persone.IDPersona " & _
                    "WHERE (EdizioneIscritti.IDEdizione = " & idEdizione.ToString & ")"


        daIscrittiEvento = New OleDbDataAdapter
        dtIscrittiEvento = New DataTable("IscrittiEvento")
        IXVEBEX.DataUtils.LoadSchemaAndData(myDbConn, dtIscrittiEvento, daIscrittiEvento, strQuery, "Cognome, Nome", False, CommandType.Text, Nothing, Nothing)

        ' These six text columns are added after loading so that they can receive the merged
        ' times. They stay DBNull until CompleteDataUGrid fills them.
        dtIscrittiEvento.Columns.Add(New DataColumn("OraIngresso", GetType(String)))
        dtIscrittiEvento.Columns.Add(New DataColumn("OraUscita", GetType(String)))
        dtIscrittiEvento.Columns.Add(New DataColumn("EntrataOre", GetType(String)))
        dtIscrittiEvento.Columns.Add(New DataColumn("EntrataMinuti", GetType(String)))
        dtIscrittiEvento.Columns.Add(New DataColumn("UscitaOre", GetType(String)))
        dtIscrittiEvento.Columns.Add(New DataColumn("UscitaMinuti", GetType(String)))

        ' recupero elenco iscritti e carico in una lista
        elencoRapidoIscrittiEvento = New List(Of Integer)
        ' The list is built here, before the merge, so it holds only enrolled persons.
        For Each row As DataRow In dtIscrittiEvento.Rows
            elencoRapidoIscrittiEvento.Add(CInt(row("IDPersona")))
        Next

    End Sub

    Private Sub CaricaDatiRilevazioni()

        Dim strQuery As String
        Dim strQueryMinOra As String
        Dim strQueryMaxOra As String

        ' Finds the earliest reading per person for the chosen lesson. The subquery on Lezioni
        ' also requires the lesson to belong to the chosen edition, so a lesson from another
        ' edition yields no rows.
        strQueryMinOra = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, " & _
                    "Min(EdizionePresenze.Ora) AS MinOra " & _
                    "FROM EdizionePresenze " & _
                    "WHERE (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " & _
                    " FROM Lezioni " & _
                    " WHERE (Lezioni.IDEdizione=" & idEdizione & "))) " & _
                    " And  (EdizionePresenze.IDLezione = " & idLezione & ") " & _
                    "GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione"

        ' Finds the latest reading per person, but only when a person has more than one reading. A
        ' person with a single reading is left out here and gets no exit time.
        strQueryMaxOra = "SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, " & _
                    "Max(EdizionePresenze.Ora) AS MaxOra, " & _
                    "Count(EdizionePresenze.IDPersona) AS ConteggioDiIDPersona " & _
                    "FROM EdizionePresenze " & _
                    "WHERE (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " & _
                    " FROM Lezioni " & _
                    " WHERE (Lezioni.IDEdizione=" & idEdizione & "))) " & _
                    " AND  (EdizionePresenze.IDLezione = " & idLezione & ") " & _
                    "GROUP BY EdizionePresenze.IDPersona, EdizionePresenze.IDLezione " & _
                    "HAVING (((Count(EdizionePresenze.IDPersona))>1))"

        ' Ora is treated as a count of minutes: integer division by 60 gives the hour and MOD 60
        ' gives the minutes. So 485 becomes Entrata 8:05, EntrataOre 08 and EntrataMinuti 05.
        ' UscitaOre is not padded, so 545 gives 9. A missing maximum gives empty strings in the
        ' three exit columns. DISTINCT collapses a person's many EdizionePresenze rows into one,
        ' since every selected value depends only on the person for this lesson.
        strQuery = "SELECT DISTINCT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione, " & _
                    "Persone.Cognome, " & _
                    "Persone.Nome, " & _
                    "Persone.CodiceFiscale, " & _
                    "(p_MinOra.MinOra\60) & ':' & Format((p_MinOra.MinOra MOD 60),'00') AS Entrata, " & _
                    "iif(p_MaxOra.MaxOra is Null, '', (p_MaxOra.MaxOra\60) & ':' & Format((p_MaxOra.MaxOra MOD 60),'00')) AS Uscita, " & _
                    "(Format ((p_MinOra.MinOra\60),'00')) As EntrataOre, " & _
                    "(Format ((p_MinOra.MinOra MOD 60),'00')) As EntrataMinuti, " & _
                    "(iif((p_MaxOra.MaxOra is Null), '', (p_MaxOra.MaxOra\60))) As UscitaOre, " & _
                    "(iif((p_MaxOra.MaxOra is Null), '', Format((p_MaxOra.MaxOra MOD 60),'00'))) As UscitaMinuti " & _
                    "FROM ((EdizionePresenze" & _
                    " INNER JOIN Persone ON EdizionePresenze.IDPersona = Persone.IDPersona)" & _
                    " INNER JOIN (" & strQueryMinOra & ") As p_MinOra ON Persone.IDPersona = p_MinOra.IDPersona)" & _
                    " LEFT JOIN (" & strQueryMaxOra & ") As p_MaxOra ON Persone.IDPersona = p_MaxOra.IDPersona " & _
                    "WHERE (EdizionePresenze.IDLezione In (SELECT Lezioni.IDLezione " & _
                    " FROM Lezioni " & _
                    " WHERE (Lezioni.IDEdizione=" & idEdizione & " " & _
                    ")))" & _
                    " AND  (EdizionePresenze.IDLezione = " & idLezione & ")"

        daStrisciate = New OleDbDataAdapter
        dtStrisciate = New DataTable("Strisciate")
        IXVEBEX.DataUtils.LoadSchemaAndData(myDbConn, dtStrisciate, daStrisciate, strQuery, "Cognome, Nome", False, CommandType.Text, Nothing, Nothing)

        elencoRapidoStrisciateLezione = New Dictionary(Of Integer, DataRow)

        For Each row As DataRow In dtStrisciate.Rows
            ' Add throws on a repeated IDPersona. The query yields one row per person, and any
            ' exception here would propagate out of InitUgridPresenze because this method has no
            ' handler.
            elencoRapidoStrisciateLezione.Add(CInt(row("IDPersona")), row)
        Next

    End Sub

    Private Sub CompleteDataUGrid()

        Try
            For Each rowIscritto As DataRow In dtIscrittiEvento.Rows
                ' Each enrolled row is filled from the person's summary row. Empty strings from
                ' the query, such as the exit columns of a person with one reading, are stored as
                ' DBNull so that InitializeRow can test them with IsDBNull.
                If elencoRapidoStrisciateLezione.ContainsKey(CInt(rowIscritto("IDPersona"))) Then
                    ' la persona iscritta all'evento ha avuto almeno una rilevazione durante la giornata formativa selezionata
                    'rowIscritto: INNERJOIN tra elencoRapidoIscrittiEvento e elencoRapidoStrisciateLezione
                    If Not elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("Entrata").ToString.Equals("") Then
                        rowIscritto("OraIngresso") = elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("Entrata")
                    Else
                        rowIscritto("OraIngresso") = DBNull.Value
                    End If
                    If Not elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("EntrataOre").ToString.Equals("") Then
                        rowIscritto("EntrataOre") = elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("EntrataOre")
                    Else
                        rowIscritto("EntrataOre") = DBNull.Value
                    End If
                    If Not elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("EntrataMinuti").ToString.Equals("") Then
                        rowIscritto("EntrataMinuti") = elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("EntrataMinuti")
                    Else
                        rowIscritto("EntrataMinuti") = DBNull.Value
                    End If
                    If Not elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("Uscita").ToString.Equals("") Then
                        rowIscritto("OraUscita") = elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("Uscita")
                    Else
                        rowIscritto("OraUscita") = DBNull.Value
                    End If
                    If Not elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("UscitaOre").ToString.Equals("") Then
                        rowIscritto("UscitaOre") = elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("UscitaOre")
                    Else
                        rowIscritto("UscitaOre") = DBNull.Value
                    End If
                    If Not elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("UscitaMinuti").ToString.Equals("") Then
                        rowIscritto("UscitaMinuti") = elencoRapidoStrisciateLezione.Item(CInt(rowIscritto("IDPersona")))("UscitaMinuti")
                    Else
                        rowIscritto("UscitaMinuti") = DBNull.Value
                    End If

                    ' cancello la progressione della persona che si è iscritta
                    elencoRapidoStrisciateLezione.Remove(CInt(rowIscritto("IDPersona")))
                Else
                    ' la persona iscritta all'evento NON ha avuto una rilevazione durante la giornata di lavoro selezionata
                    'rowIscritto: ha solo records in elencoRapidoIscrittiEvento e NON in elencoRapidoStrisciateLezione: non era in sede
                    rowIscritto("OraIngresso") = DBNull.Value
                    rowIscritto("OraUscita") = DBNull.Value
                    rowIscritto("EntrataOre") = DBNull.Value
                    rowIscritto("EntrataMinuti") = DBNull.Value
                    rowIscritto("UscitaOre") = DBNull.Value
                    rowIscritto("UscitaMinuti") = DBNull.Value
                End If
            Next

            ' After the first loop, the dictionary holds only persons without an enrolment row.
            ' Each one becomes a new row with no NumIscrizione, and its times are copied exactly
            ' as returned, so a single reading leaves the exit columns as empty strings rather
            ' than DBNull. This does not change the row's colour, because InitializeRow checks
            ' enrolment first.
            For Each rowStrisciataNoIscritto As DataRow In elencoRapidoStrisciateLezione.Values
                ' la persona presente in sede alla giornata lavorativa within elencoRapidoStrisciateLezione può essere IscrittaEvento o NO
                If Not elencoRapidoIscrittiEvento.Contains(CInt(rowStrisciataNoIscritto("IDPersona"))) Then
                    'rowStrisciataNoIscritto: presente in sede ma NON iscritta all'evento
                    ' la persona NON era iscritta
                    Dim newRowIscritto As DataRow = dtIscrittiEvento.NewRow
                    newRowIscritto("IDEdizione") = idEdizione
                    newRowIscritto("IDPersona") = rowStrisciataNoIscritto("IDPersona")
                    newRowIscritto("Cognome") = rowStrisciataNoIscritto("Cognome")
                    newRowIscritto("Nome") = rowStrisciataNoIscritto("Nome")
                    newRowIscritto("CodiceFiscale") = rowStrisciataNoIscritto("CodiceFiscale")
                    newRowIscritto("NumIscrizione") = DBNull.Value
                    newRowIscritto("OraIngresso") = rowStrisciataNoIscritto("Entrata")
                    newRowIscritto("OraUscita") = rowStrisciataNoIscritto("Uscita")
                    newRowIscritto("EntrataOre") = rowStrisciataNoIscritto("EntrataOre")
                    newRowIscritto("EntrataMinuti") = rowStrisciataNoIscritto("EntrataMinuti")
                    newRowIscritto("UscitaOre") = rowStrisciataNoIscritto("UscitaOre")
                    newRowIscritto("UscitaMinuti") = rowStrisciataNoIscritto("UscitaMinuti")

                    ' aggiungo la persona non iscritta ma presente nel datatable delle persone iscritte
                    dtIscrittiEvento.Rows.Add(newRowIscritto)
                    newRowIscritto = Nothing
                End If
            Next

            ' Sorting the view after appending places non-enrolled persons among the enrolled ones
            ' in alphabetical order instead of at the end.
            dtIscrittiEvento.DefaultView.Sort = "Cognome, Nome"

            ' rendo in sola lettura le progressioni
            DataTableSetColumnsReadOnlyFlag(dtStrisciate, True)

            ' dtStrisciate is not bound to the grid; it is locked here only after it has served as
            ' the source of the dictionary rows.
            dtStrisciate.DefaultView.AllowDelete = False
            dtStrisciate.DefaultView.AllowEdit = False
            dtStrisciate.DefaultView.AllowNew = False

        Catch ex As Exception
            ' A failure during the merge is logged here, and InitUgridPresenze still binds the
            ' partly filled table.
            IXVEBEX.ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Reads flgEdizioneGratuita and flgSoloPagatiOccupanoPosto from the first row of the query
    ''' result. An empty result raises inside the Try block and is logged, which leaves both flags
    ''' at their previous values.
    ''' </summary>
    Private Sub GetInfoEdizione()

        Dim strQuery As String

        strQuery = "SELECT EdizioneIscritti.IDEdizione, " & _
                    "Persone.IDPersona, " & _
                    "Persone.Cognome, " & _
                    "Persone.Nome, " & _
                    "Persone.CodiceFiscale, " & _
                    "EdizioneIscritti.NumIscrizione " & _
                    "FROM EdizioneIscritti LEFT JOIN Persone ON EdizioneIscritti.IDPersona = Persone.IDPersona " & _
                    "WHERE (EdizioneIscritti.IDEdizione = " & idEdizione.ToString & ")"

        Try

            ' recupero info sull'edizione
            Dim daEdizione As New OleDbDataAdapter
            Dim dtEdizione As New DataTable("InfoEdizione")
            IXVEBEX.DataUtils.LoadSchemaAndData(myDbConn, dtEdizione, daEdizione, strQuery, "", False, CommandType.Text, Nothing, Nothing)

            flgEdizioneGratuita = CBool(dtEdizione.Rows(0)("flgGratuito"))
            flgSoloPagatiOccupanoPosto = CBool(dtEdizione.Rows(0)("flgSoloPagatiOccupanoPosto"))

        Catch ex As Exception
            IXVEBEX.ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try

    End Sub


End Class
