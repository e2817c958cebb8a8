Imports System.Windows.Forms
Imports System.Drawing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>The library's grid, combo, Excel and form code on the Infragistics stand-in (shown under Xvfb).</summary>
Public Class InfragisticsTests
    Implements IDisposable

    ''' <summary>
    ''' One form per test instance is disposed in Dispose. Each test places its grid or combo on it.
    ''' </summary>
    Private ReadOnly m_form As New Form With {.Width = 600, .Height = 400}

    Public Sub New()
        ErrorLog.ShowDialogs = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_form.Dispose()
    End Sub

    ''' <summary>
    ''' There are three rows with IDs 1 to 3 and Importo 1250, 300 and 99. The filter Importo &gt;=
    ''' 300 used below keeps IDs 1 and 2 and hides ID 3.
    ''' </summary>
    Private Shared Function People() As DataTable
        Dim t As New DataTable("Persone")
        t.Columns.Add("ID", GetType(Integer))
        t.Columns.Add("Nome", GetType(String))
        t.Columns.Add("Data", GetType(Date))
        t.Columns.Add("Importo", GetType(Integer))
        t.Rows.Add(1, "Rossi", #1/10/2024#, 1250)
        t.Rows.Add(2, "Bianchi", #2/15/2024#, 300)
        t.Rows.Add(3, "Verdi", #3/20/2024#, 99)
        Return t
    End Function

    ''' <summary>A grid on a shown form, bound to t; the layout handler hides ID and sets captions.</summary>
    Private Function ShownGrid(t As DataTable) As UltraGrid
        ' The InitializeLayout handler is attached before DataSource is set, so it runs when the
        ' data is bound. It hides ID, renames the Nome header and colors the headers.
        Dim g As New UltraGrid With {.Dock = DockStyle.Fill}
        AddHandler g.InitializeLayout, Sub(s, e)
                                           e.Layout.Bands(0).Columns("ID").Hidden = True
                                           e.Layout.Bands(0).Columns("Nome").Header.Caption = "Cognome"
                                           e.Layout.Override.HeaderAppearance.BackColor = Color.Teal
                                       End Sub
        m_form.Controls.Add(g)
        ' The form is shown before binding, unlike the test that binds before showing.
        m_form.Show()
        g.DataSource = t
        ' DoEvents runs the pending layout and paint messages, so the child view reflects the
        ' layout before any assertion.
        Application.DoEvents()
        Return g
    End Function

    Private Shared Function View(g As UltraGrid) As DataGridView
        ' Single() fails unless the grid has exactly one DataGridView child, which is the view the
        ' grid renders through.
        Return g.Controls.OfType(Of DataGridView)().Single()
    End Function

    <Fact>
    Public Sub Grid_ShowsTheBoundRowsWithTheLayoutsCaptionsHiddenColumnsAndOrder()
        Dim g = ShownGrid(People())
        Dim v = View(g)
        Assert.Equal(3, v.Rows.Count)
        Assert.False(v.Columns("ID").Visible)
        Assert.Equal("Cognome", v.Columns("Nome").HeaderText)
        Assert.Equal(Color.Teal, v.ColumnHeadersDefaultCellStyle.BackColor)
        ' SetColumnOrder puts the named columns first, in the order given: Importo gets display
        ' index 0 and Nome visible position 1.
        UltraGridUtils.SetColumnOrder(g, "Importo", "Nome")
        Assert.Equal(0, v.Columns("Importo").DisplayIndex)
        Assert.Equal(1, g.DisplayLayout.Bands(0).Columns("Nome").Header.VisiblePosition)
        ' Reordering columns leaves row order unchanged, so Rows(2) is still the third bound row.
        Assert.Equal("Verdi", g.Rows(2).Cells("Nome").Value)
    End Sub

    <Fact>
    Public Sub Grid_FiltersHideRows_CounterAndVisibleColumnFollow_ClearShowsAllAgain()
        Dim g = ShownGrid(People())
        UltraGridUtils.AddGridFilter(g, "Importo", UltraWinGrid.FilterComparisionOperator.GreaterThanOrEqualTo, 300)
        Assert.Equal(2, g.Rows.VisibleRowCount)
        ' The filtered row stays in g.Rows with IsFilteredOut set. Only its view row is hidden.
        Assert.False(View(g).Rows(2).Visible)
        Assert.True(g.Rows(2).IsFilteredOut)
        ' The IDs of the visible rows come back as a typed Integer array, {1, 2}.
        Assert.Equal(New Integer() {1, 2}, DirectCast(UltraGridUtils.ColOfVisibleRows2Array(g, "ID"), Integer()))

        g.ActiveRow = g.Rows(1)
        Assert.True(UltraGridUtils.ExistActiveAndVisibleRow(g))
        ' The counter text counts among visible rows: Rows(1) is the second of two visible rows.
        ' The assertion includes the exact spacing.
        Assert.Equal("Riga   2   di   2", UltraGridUtils.GetRowCounterString(g))

        ' ClearAllFilterBeforeAdd removes the Importo filter first, so the date filter alone
        ' leaves one row, ID 2.
        UltraGridUtils.AddGridDateFilter(g, "Data", #2/15/2024#, ClearAllFilterBeforeAdd:=True)
        Assert.Equal(1, g.Rows.VisibleRowCount)
        Assert.Equal("Bianchi", g.Rows.GetRowAtVisibleIndex(0).Cells("Nome").Value)

        UltraGridUtils.ClearGridFilters(g)
        Assert.Equal(3, g.Rows.VisibleRowCount)
        Assert.True(View(g).Rows(2).Visible)
        ' Any argument that is not a grid raises ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() UltraGridUtils.ClearGridFilters("not a grid"))
    End Sub

    <Fact>
    Public Sub Grid_RemoveFilteredOutRowFromDataTable_DeletesWhatTheFilterHides()
        Dim t = People()
        Dim g = ShownGrid(t)
        UltraGridUtils.AddGridFilter(g, "ID", UltraWinGrid.FilterComparisionOperator.LessThanOrEqualTo, 2)
        ' The filter ID <= 2 hides ID 3. The call deletes from the table the row whose "ID"
        ' matches the hidden grid row, and the bound grid follows with 2 rows.
        UltraGridUtils.RemoveFilteredOutRowFromDataTable(g, t, "ID", "ID")
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal(2, g.Rows.Count)
    End Sub

    <Fact>
    Public Sub Grid_ActivatingAndSelectingRowsRaisesTheEvents()
        Dim g = ShownGrid(People())
        Dim activated As Integer, selected As Integer
        ' The events are counted rather than flagged, and only > 0 is checked, because an event
        ' may fire more than once.
        AddHandler g.AfterRowActivate, Sub() activated += 1
        AddHandler g.AfterSelectChange, Sub() selected += 1
        g.ActiveRow = g.Rows(2)
        g.ActiveRow.Selected = True
        Assert.Same(g.Rows(2), g.ActiveRow)
        Assert.True(g.Rows(2).Selected)
        Assert.True(activated > 0)
        Assert.True(selected > 0)
    End Sub

    <Fact>
    Public Sub Grid_BoundBeforeItsFormIsShown_KeepsTheRowsHiddenByInitializeRow_AndBindingActivatesNoRow()
        Dim g As New UltraGrid With {.Dock = DockStyle.Fill}
        Dim activated As Integer
        ' The InitializeRow handler hides ID 2 at binding time, while the form is still hidden.
        ' The hidden state must survive the later Show.
        AddHandler g.InitializeRow, Sub(s, e) e.Row.Hidden = CInt(e.Row.Cells("ID").Value) = 2
        AddHandler g.AfterRowActivate, Sub() activated += 1
        m_form.Controls.Add(g)
        g.DataSource = People()
        ' Binding an unshown grid activates no row.
        Assert.Equal(0, activated)
        m_form.Show()
        Application.DoEvents()
        ' The visibility flags are listed in bound row order: IDs 1, 2 and 3.
        Assert.Equal({True, False, True}, View(g).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible))
    End Sub

    <Fact>
    Public Sub Grid_EuroCentColumnShowsEurosThroughTheDataFilter()
        Dim g = ShownGrid(People())
        ' After setup, the cell value stays the integer 1250 while the text shows 1250 / 100 =
        ' 12.50 as currency. The column width becomes 90.
        UltraGridUtils.SetupRenvoTecColumn(g.DisplayLayout.Bands(0).Columns("Importo"), 90)
        ' The culture's NumberFormat is cloned so it can be changed. Only the decimals and the
        ' symbol are set, so the expected text keeps the host culture's separators and pattern.
        Dim nfi = CType(Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone(), Globalization.NumberFormatInfo)
        nfi.CurrencyDecimalDigits = 2 : nfi.CurrencySymbol = "€"
        Assert.Equal(12.5D.ToString("C", nfi), g.Rows(0).Cells("Importo").Text)
        Assert.Equal(90, View(g).Columns("Importo").Width)
        Assert.Equal(1250, g.Rows(0).Cells("Importo").Value)
    End Sub

    <Fact>
    Public Sub Grid_ValueListColumnShowsTheListsTexts()
        Dim g = ShownGrid(People())
        Dim kinds As New DataTable
        kinds.Columns.Add("Cod", GetType(Integer)) : kinds.Columns.Add("Descr", GetType(String))
        kinds.Rows.Add(1, "Uno") : kinds.Rows.Add(2, "Due") : kinds.Rows.Add(3, "Tre")
        ' Cod supplies the values and Descr the texts. ID 2 therefore displays "Due", and the view
        ' column becomes a combo column.
        Dim vl = UltraGridUtils.SetupDropDownColumnValueList(g.DisplayLayout.Bands(0).Columns("ID"), kinds, "Descr", "Cod")
        Assert.Equal(3, vl.ValueListItems.Count)
        Assert.Equal("Due", g.Rows(1).Cells("ID").Text)
        Assert.IsType(Of DataGridViewComboBoxColumn)(View(g).Columns("ID"))
    End Sub

    <Fact>
    Public Sub Combo_SetupFromDataTable_SortsAddsTheSpecialRowHidesAndChoosesByValue()
        Dim combo As New UltraCombo
        m_form.Controls.Add(combo)
        m_form.Show()
        Dim t = People()
        ' The extra array becomes a first row with ID 0 and "(tutti)". The source table keeps its
        ' 3 rows while the combo holds 4. The real rows follow sorted by Nome, the Data column is
        ' hidden, and the Nome width ends up above ISIConstants.kWidth.
        ControlsUtils.SetupUltraComboFromDataTable(combo, t, "Nome", "ID", True, New Object() {0, "(tutti)", DBNull.Value, 0}, HiddenColumn:={"Data"})
        Assert.Equal(3, t.Rows.Count)
        Assert.Equal(4, combo.Rows.Count)
        Assert.Equal("(tutti)", combo.Rows(0).Cells("Nome").Value)
        Assert.Equal("Bianchi", combo.Rows(1).Cells("Nome").Value)
        Assert.True(combo.DisplayLayout.Bands(0).Columns("Data").Hidden)
        Assert.True(combo.DisplayLayout.Bands(0).Columns("Nome").Width > ISIConstants.kWidth)
        Dim changed As Integer
        AddHandler combo.ValueChanged, Sub() changed += 1
        ' Setting Value to 3 selects the row whose ID is 3, updates Text, and raises ValueChanged
        ' exactly once.
        combo.Value = 3
        Assert.Equal("Verdi", combo.SelectedRow.Cells("Nome").Value)
        Assert.Equal("Verdi", combo.Text)
        Assert.Equal(1, changed)
    End Sub

    <Fact>
    Public Sub ExcelExporter_GridPathWritesTheShownRowsAndColumnsToAWorkbook()
        Dim g = ShownGrid(People())
        UltraGridUtils.AddGridFilter(g, "Importo", UltraWinGrid.FilterComparisionOperator.GreaterThanOrEqualTo, 300)
        Dim file As String = Path.Combine(Path.GetTempPath(), "ixvebex-" & Guid.NewGuid.ToString("N") & ".xls")
        ' Data is excluded from the export and Importo is forced first. The header row is
        ' therefore Importo, then the caption "Cognome" (not the column name), with no third cell
        ' because ID is hidden. The filter drops the row with 99, so only two data rows are
        ' written.
        Dim ex As New ExcelExporter(g, "Presenze", False, False, True, False, fileName:=file)
        ex.column_NotToExport = {"Data"}
        ex.columnsNameOrderUGrid.Add("Importo")
        Assert.True(ex.ExportToExcelUltraGrid())
        Assert.Equal(ExcelExporter.enErrorType.NoError, ex.errorStatus)
        ' Excluding a column from the export does not hide it in the grid afterwards.
        Assert.False(g.DisplayLayout.Bands(0).Columns("Data").Hidden)
        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim wb = NPOI.SS.UserModel.WorkbookFactory.Create(fs)
            Assert.Equal(1, wb.NumberOfSheets)
            Dim sh = wb.GetSheet("Presenze")
            Assert.Equal("Importo", sh.GetRow(0).GetCell(0).StringCellValue)
            Assert.Equal("Cognome", sh.GetRow(0).GetCell(1).StringCellValue)
            Assert.Null(sh.GetRow(0).GetCell(2))
            Assert.Equal(1250.0, sh.GetRow(1).GetCell(0).NumericCellValue)
            Assert.Equal("Bianchi", sh.GetRow(2).GetCell(1).StringCellValue)
            Assert.Null(sh.GetRow(3))
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ExcelExporter_GridExportedTwiceKeepsTheMergedValuesInTheSecondFile()
        Dim g = ShownGrid(People())
        ' Merged cells on Nome, with a merge key taken from each row's ID, make every row its own
        ' group. Exporting a second time must still write the names.
        g.DisplayLayout.Bands(0).Columns("Nome").MergedCellStyle = UltraWinGrid.MergedCellStyle.Always
        Dim file As String = Path.Combine(Path.GetTempPath(), "ixvebex-" & Guid.NewGuid.ToString("N") & ".xls")
        Dim ex As New ExcelExporter(g, "Presenze", False, False, True, False, fileName:=file)
        ex.GetMergeKey = Function(r) CStr(r.Cells("ID").Value)
        Assert.True(ex.ExportToExcelUltraGrid())
        Assert.True(ex.ExportToExcelUltraGrid())
        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim sh = NPOI.SS.UserModel.WorkbookFactory.Create(fs).GetSheet("Presenze")
            ' ID is hidden and no order is set, so Nome is the first exported column and row 1
            ' holds the ID 1 name.
            Assert.Equal("Rossi", sh.GetRow(1).GetCell(0).StringCellValue)
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ExcelExporter_EmptyGridIsNotExported()
        ' Clone copies only the schema, so the grid is bound but empty. The export returns False
        ' and reports NoDataToExport.
        Dim g = ShownGrid(People().Clone())
        Dim ex As New ExcelExporter(g, "Dati", False, False, True, False, fileName:=Path.GetTempFileName())
        Assert.False(ex.ExportToExcelUltraGrid())
        Assert.Equal(ExcelExporter.enErrorType.NoDataToExport, ex.errorStatus)
    End Sub

    ''' <summary>Shows the dialog; once shown, act runs on it (a timer closes it in any case).</summary>
    Private Shared Function RunDialog(f As Form, act As Action(Of Form)) As DialogResult
        ' The timer closes the dialog after 10 seconds, so a dialog that never closes cannot block
        ' the run. The Shown handler posts act with BeginInvoke so it runs inside ShowDialog's
        ' message loop. Finally disposes the timer even if ShowDialog throws.
        Dim guard As New Timer With {.Interval = 10000}
        AddHandler guard.Tick, Sub() f.Close()
        AddHandler f.Shown, Sub() f.BeginInvoke(Sub() act(f))
        guard.Start()
        Try
            Return f.ShowDialog()
        Finally
            guard.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub UltraComboSelector_ReturnsTheChosenValueOnConfirm_AndNoConfirmWhenClosedOtherwise()
        Using f As New frmUltraComboSelector
            ControlsUtils.SetupUltraComboFromDataTable(f.UltraCombo, People(), "Nome", "ID")
            RunDialog(f, Sub(x)
                             f.UltraCombo.Value = 2
                             f.btnConferma.PerformClick()
                         End Sub)
            ' The chosen value and selected row stay readable after the dialog closes. The confirm
            ' button's image is loaded.
            Assert.True(f.Conferma)
            Assert.Equal(2, f.UltraCombo.Value)
            Assert.Equal("Bianchi", f.UltraCombo.SelectedRow.Cells("Nome").Value)
            Assert.NotNull(f.btnConferma.Image)
        End Using
        Using f As New frmUltraComboSelector
            ControlsUtils.SetupUltraComboFromDataTable(f.UltraCombo, People(), "Nome", "ID")
            ' Closing the form any other way than with the confirm button leaves Conferma False.
            RunDialog(f, Sub(x) x.Close())
            Assert.False(f.Conferma)
        End Using
    End Sub

    <Fact>
    Public Sub WorkInProgress_OpensWithItsImagesAndTheStopButton()
        ' The third argument is True, and the next test checks that the stop button is visible.
        Using f As New frmWorkInProgress("Titolo", "Messaggio", True)
            f.Show()
            Application.DoEvents()
            Assert.NotNull(f.Icon)
            Dim stopButton = f.Controls.OfType(Of Misc.UltraButton)().Single()
            Assert.True(stopButton.Visible)
            Assert.NotNull(stopButton.Image)
        End Using
    End Sub

    <Fact>
    Public Sub WorkInProgress_AClickOnTheShownStopButtonRaisesStopProcessing()
        Using f As New frmWorkInProgress("Titolo", "Messaggio", True)
            Dim stopped As Boolean
            AddHandler f.StopProcessing, Sub(sender, ex) stopped = True
            f.Show()
            Application.DoEvents()
            Dim stopButton = f.Controls.OfType(Of Misc.UltraButton)().Single()
            ' A hit test at the button's center must return the button itself, so no other control
            ' covers the spot a user would click.
            Dim clicked = f.GetChildAtPoint(New Point(stopButton.Left + stopButton.Width \ 2, stopButton.Top + stopButton.Height \ 2))
            Assert.Same(stopButton, clicked)
            stopButton.PerformClick()
            Assert.True(stopped)
        End Using
    End Sub

End Class
