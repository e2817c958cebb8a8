Imports System.Windows.Forms

''' <summary>
''' The statement report exported to PDF (ReportEstrattiContoPdfExport) and printed (ReportEstrattiContoPrint) on the
''' statement data of the training database's sample persons. Both create the layout by name from the IXVEBEX.dll in
''' the program's folder: the runner runs from this project's output folder, beside the library.
''' </summary>
Public Class StatementReportTests
    Implements IDisposable

    Private ReadOnly db As New TrainingDatabase
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "ec-pdf-" & Guid.NewGuid.ToString("N")) & "/"

    ''' <summary>The export with the statement data it loaded in view.</summary>
    Private Class PdfExport
        Inherits ReportEstrattiContoPdfExport
        ''' <summary>
        ''' The model is always ReportEstrattiContoRP. persons holds the IDPersona values to export.
        ''' </summary>
        Public Sub New(ByVal form As Form, ByVal persons As Array, ByVal conn As OleDb.OleDbConnection, ByVal group As Integer)
            MyBase.New(form, persons, conn, EcReportModel.ReportEstrattiContoRP, group)
        End Sub
        Public ReadOnly Property Data As DataSet
            Get
                ' Exposes the data set the base class loaded, so the test can check it after
                ' loading.
                Return dsReport
            End Get
        End Property
    End Class

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
        db.Dispose()
    End Sub

    <Fact>
    Public Sub PdfExport_WritesEachPersonsStatement_OnTheModelsLayout()
        Using form As New Form
            Dim export As New PdfExport(form, {1, 7}, db.Connection, 2) With {.ExportPath = folder, .FileNamePrefix = "EC_"}
            Dim stopped As Exception = Nothing, stops As Integer = 0
            ' Counts each StopReport and keeps the exception it carried, so the test sees both how
            ' often and why the report stopped.
            AddHandler export.StopReport, Sub(sender, ex)
                                              stopped = ex
                                              stops += 1
                                          End Sub
            export.LoadReportData(#1/1/2017#, #12/31/2023#, New String() {"DataDa", "'01/01/2017'", "DataA", "'31/12/2023'"})
            ' Loading the data alone raises no StopReport.
            Assert.Equal(0, stops)
            export.HandleDataLoaded4Report()
            Assert.Equal(1, stops)
            ' The single stop carries no exception, so the export finished without error.
            Assert.Null(stopped)

            ' the statement data hold the two persons asked for and nobody else
            Dim persons = export.Data.Tables("MasterTable_Anagrafiche").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IDPersona"))).OrderBy(Function(i) i)
            Assert.Equal({1, 7}, persons)
            Dim summary = export.Data.Tables("Punto1_ListaRiassuntiva")
            Assert.Equal(16, CDbl(summary.Select("IDPersona = 1 AND AnnoEvento = 2021")(0)("TotaleCrediti")))
            ' The years are trimmed before CInt because AnnoCreditoStr is text. 2017 to 2019 are
            ' person 7's years with a single-year constraint.
            Assert.Equal({2017, 2018, 2019}, export.Data.Tables("Punto9_VerificaVincoliAnni").Select("IDPersona = 7 AND VincoloSingoloAnno <> 0").Select(Function(r) CInt(Trim(r("AnnoCreditoStr")))))

            ' one file a person, on the standard layout, with that person's rows only
            Assert.Equal({"EC_00000001.pdf", "EC_00000007.pdf"}, export.PeriodsDataExport.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NomeFileEstrattoConto"))))
            Dim first As String = File.ReadAllText(folder & "EC_00000001.pdf")
            Assert.StartsWith("Report: ReportEstrattiContoRP.rpt", first)
            Assert.Contains("RSSMRA80E12F205L", first)
            ' Person 7's fiscal code must not appear in person 1's file, so each file holds only
            ' its own person's rows.
            Assert.DoesNotContain("CNTPLA70C10L219K", first)
            Assert.Contains("Formula DataA = '31/12/2023'", first)
            Assert.Contains("CNTPLA70C10L219K", File.ReadAllText(folder & "EC_00000007.pdf"))

            ' the COM-MI layouts, for one person
            For Each model In {ReportEstrattiContoPdfExport.EcReportModel.ReportEstrattiContoCOMMI_no_logo3, ReportEstrattiContoPdfExport.EcReportModel.ReportEstrattiContoCOMMI_with_logo3}
                ' With a single person, no prefix and the postfix "_" plus the model number, the
                ' file is 00000009_<model number>.pdf.
                Dim one As New ReportEstrattiContoPdfExport(form, 9, db.Connection, model) With {.ExportPath = folder, .FileNamePostfix = "_" & CInt(model)}
                one.LoadReportData(#1/1/2023#, #12/31/2025#, New String() {})
                one.HandleDataLoaded4Report()
                Dim text As String = File.ReadAllText(folder & "00000009_" & CInt(model) & ".pdf")
                Assert.StartsWith("Report: " & model.ToString & ".rpt", text)
                Assert.Contains("MRNLGU75M02H501T", text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Print_ShowsTheStatementInTheViewer_OnTheLayoutOfTheOrder()
        Dim shown As New List(Of String)
        ' The WinForms timer polls for the viewer every 200 ms while the print runs.
        Using form As New Form, t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim viewer = Application.OpenForms.OfType(Of frmStampeViewer).FirstOrDefault()
                                   If viewer Is Nothing Then Return
                                   ' Each tick records the layout's type name and the first grid
                                   ' row's fiscal code, then closes the viewer so the next print
                                   ' can show its own.
                                   shown.Add(viewer.CrystalReportDocument.GetType.Name & " " & CStr(ReportTests.FirstGrid(viewer).Rows(0).Cells("CodiceFiscale").Value))
                                   viewer.Close()
                               End Sub
            t.Start()
            Try
                ' Each pair is an order code and the flag passed to ReportEstrattiContoPrint:
                ' ING-BG, then COM-MI without and with the flag.
                For Each order In {("ING-BG", False), ("COM-MI", False), ("COM-MI", True)}
                    IsiProxy.CodOrdine = order.Item1
                    Dim print As New ReportEstrattiContoPrint(form, 1, db.Connection, order.Item2)
                    print.LoadReportData(#1/1/2021#, #12/31/2023#, New String() {})
                    print.HandleDataLoaded4Report()
                Next
            Finally
                ' The order code is cleared even when a print throws, so later tests do not
                ' inherit it.
                IsiProxy.CodOrdine = Nothing
            End Try
        End Using
        ' The ING-BG order uses the standard layout. COM-MI uses no_logo3 when the flag is False
        ' and with_logo3 when it is True.
        Assert.Equal({"ReportEstrattiContoRP RSSMRA80E12F205L", "ReportEstrattiContoCOMMI_no_logo3 RSSMRA80E12F205L", "ReportEstrattiContoCOMMI_with_logo3 RSSMRA80E12F205L"}, shown)
    End Sub
End Class
