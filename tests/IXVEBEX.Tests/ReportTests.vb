Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>Report output on the Crystal Reports stand-in: ReportUtils, frmStampeViewer, frmPagePargins.</summary>
Public Class ReportTests

    Public Sub New()
        ' xUnit builds a new instance for each test, so dialogs are turned off before every test
        ' in the class.
        ErrorLog.ShowDialogs = False
    End Sub

    ''' <summary>Statement-shaped data: two persons and one credit line each.</summary>
    Private Shared Function StatementData() As DataSet
        ' The table and column names are those the statement report and the checks below refer to.
        Dim ds As New DataSet
        Dim master As DataTable = ds.Tables.Add("MasterTable_Anagrafiche")
        master.Columns.Add("IDPersona", GetType(Integer))
        master.Columns.Add("Cognome", GetType(String))
        master.Rows.Add(7, "Rossi")
        master.Rows.Add(9, "Bianchi")
        Dim p1 As DataTable = ds.Tables.Add("Punto1_ListaRiassuntiva")
        p1.Columns.Add("IDPersona", GetType(Integer))
        p1.Columns.Add("TotaleCrediti", GetType(Decimal))
        p1.Rows.Add(7, 12.5D)
        p1.Rows.Add(9, 3D)
        Return ds
    End Function

    Private Shared Function TempFile(ext As String) As String
        ' A GUID keeps the temporary outputs of different tests apart.
        Return Path.Combine(Path.GetTempPath(), "ixvebex-report-" & Guid.NewGuid.ToString("N") & ext)
    End Function

    <Fact>
    Public Sub EsportaReportCR9suPDF_WritesTheRowsFormulasAndMarginsItWasGiven()
        Dim rpt As ReportDocument = New CachedReportEstrattoConto2().CreateReport()
        ' The margins are read, changed and then applied back. The export must carry the top
        ' margin of 1134 through to its output.
        Dim m As PageMargins = rpt.PrintOptions.PageMargins
        m.topMargin = 1134
        rpt.PrintOptions.ApplyPageMargins(m)
        Dim file As String = TempFile(".pdf")

        ' The formula array alternates a name and its text, so the two pairs set DataDa and DataA.
        ' The fourth argument is the record selection formula.
        ReportUtils.EsportaReportCR9suPDF(rpt, StatementData(), file, "{Persone.IDPersona} = 7", New String() {"DataDa", "'01/01/2020'", "DataA", "'31/12/2022'"})

        ' The export is read back as text. It must contain the report name, every data row joined
        ' by tabs, the second table's heading, the selection, both formulas and the margin.
        Dim text As String = IO.File.ReadAllText(file)
        Assert.StartsWith("Report: ReportEstrattoConto2.rpt", text)
        Assert.Contains("7" & vbTab & "Rossi", text)
        Assert.Contains("9" & vbTab & "Bianchi", text)
        Assert.Contains("[Punto1_ListaRiassuntiva]", text)
        Assert.Contains("Selection: {Persone.IDPersona} = 7", text)
        Assert.Contains("Formula DataDa = '01/01/2020'", text)
        Assert.Contains("Formula DataA = '31/12/2022'", text)
        Assert.Contains("top 1134", text)
    End Sub

    <Fact>
    Public Sub ReportUtils_AMissingReportFailsWithItsMessage_AndWritesNothing()
        ' ReportEstrattiContoPdfExport/Print get Nothing when the report class named by the model is not
        ' found; their Catch then raises StopReport with this exception and logs it.
        Dim file As String = TempFile(".pdf")
        ' Passing a Nothing report fails before anything is written, which is why the file must
        ' not exist afterwards.
        Dim ex = Assert.Throws(Of ArgumentNullException)(Sub() ReportUtils.EsportaReportCR9suPDF(Nothing, StatementData(), file))
        Assert.Contains("Modello di report non trovato", ex.Message)
        ' SetFont refuses a Nothing report in the same way.
        Assert.Throws(Of ArgumentNullException)(Sub() ReportUtils.SetFont(Nothing, New Drawing.Font(Drawing.FontFamily.GenericSansSerif, 9)))
        Assert.False(IO.File.Exists(file))
        ' an odd formula list (a name without its text) is refused too
        Assert.Throws(Of IndexOutOfRangeException)(Sub() ReportUtils.EsportaReportCR9suPDF(New ReportDocument, StatementData(), file, "", New String() {"DataDa"}))
    End Sub

    <Fact>
    Public Sub SetFont_AppliesTheFontToEveryField()
        Dim rpt As New ReportDocument
        rpt.SetDataSource(StatementData())
        Dim font As New Drawing.Font(Drawing.FontFamily.GenericMonospace, 11)
        ReportUtils.SetFont(rpt, font)
        ' Every field object must hold the very Font instance that was passed, not an equal copy.
        ' Four fields are expected.
        Dim fields = rpt.ReportDefinition.ReportObjects.Cast(Of FieldObject).ToList()
        Assert.Equal(4, fields.Count)
        Assert.All(fields, Sub(f) Assert.Same(font, f.Font))
    End Sub

    <Fact>
    Public Sub FrmPagePargins_ShowsTheReportMarginsInHundredthsOfACentimetre()
        Dim rpt As New ReportDocument
        Dim m As PageMargins = rpt.PrintOptions.PageMargins
        ' The margins are in twips, 567 to the centimetre. So 1134 becomes 200, 850 becomes about
        ' 1.5 cm or 150, 567 becomes 100, and 0 stays 0.
        m.topMargin = 1134 : m.bottomMargin = 850 : m.leftMargin = 567 : m.rightMargin = 0
        rpt.PrintOptions.ApplyPageMargins(m)
        Using f As New frmPagePargins(rpt, Nothing)
            Assert.Equal(200, f.TopMargin)
            Assert.Equal(150, f.BottomMargin)
            Assert.Equal(100, f.LeftMargin)
            Assert.Equal(0, f.RightMargin)
        End Using
    End Sub

    Friend Shared Function FirstGrid(viewer As frmStampeViewer) As DataGridView
        ' The viewer's first child is a TabControl with one page per table. The grid is the first
        ' control of each page.
        Dim tabs As TabControl = CType(viewer.crv.Controls(0), TabControl)
        Return CType(tabs.TabPages(0).Controls(0), DataGridView)
    End Function

    <Fact>
    Public Sub FrmStampeViewer_ShowsTheReportData_AndClosingReleasesIt()
        Dim ds As DataSet = StatementData()
        Dim rpt As New ReportDocument
        rpt.SetDataSource(ds)
        Dim viewer As New frmStampeViewer
        viewer.ReportDataSource = ds
        viewer.CrystalReportDocument = rpt
        ' DoEvents lets the shown form process its pending messages before its tabs and grids are
        ' inspected.
        viewer.Show()
        Application.DoEvents()

        Dim tabs As TabControl = CType(viewer.crv.Controls(0), TabControl)
        Assert.Equal({"MasterTable_Anagrafiche", "Punto1_ListaRiassuntiva"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
        Assert.Equal(2, FirstGrid(viewer).Rows.Count)
        Assert.Equal("Rossi", FirstGrid(viewer).Rows(0).Cells("Cognome").Value)

        ' Closing the viewer must clear its report source and empty the rows of the data set it
        ' was given.
        viewer.Close()
        Assert.Null(viewer.crv.ReportSource)
        Assert.Equal(0, ds.Tables("MasterTable_Anagrafiche").Rows.Count)
        Assert.False(viewer.Stampa)
    End Sub

    <Fact>
    Public Sub LanciaReportCR9suDataset_ShowsTheDataInTheViewerUnderItsTitle()
        Dim ds As DataSet = StatementData()
        Dim rpt As New ReportDocument
        Dim title As String = Nothing, rows As Integer = -1
        ' The timer ticks on the UI thread while LanciaReportCR9suDataset shows the viewer. The
        ' handler stops the timer so it acts once, records the title and row count, then closes
        ' the viewer so the call can return.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim viewer = Application.OpenForms.OfType(Of frmStampeViewer).FirstOrDefault()
                                   If viewer Is Nothing Then Return
                                   t.Stop()
                                   title = viewer.Text
                                   rows = FirstGrid(viewer).Rows.Count
                                   viewer.Close()
                               End Sub
            t.Start()
            ' The blank argument keeps that optional parameter's default. The formula pair sets
            ' Titolo on the report.
            ReportUtils.LanciaReportCR9suDataset(rpt, ds, "Stampa Estratti Conto", , New String() {"Titolo", "'Estratto'"})
        End Using
        Assert.Equal("Stampa Estratti Conto", title)
        Assert.Equal(2, rows)
        ' The formula text is kept with its quotes, exactly as it was passed.
        Assert.Equal("'Estratto'", rpt.DataDefinition.FormulaFields("Titolo").Text)
        ' the viewer released the data when it closed
        Assert.Equal(0, ds.Tables(0).Rows.Count)
    End Sub
End Class
