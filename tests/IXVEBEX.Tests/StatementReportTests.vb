Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' The statement report exported to PDF (ReportEstrattiContoPdfExport) on the statement data of the training
''' database's sample persons.
''' </summary>
Public Class StatementReportTests
    Implements IDisposable

    Private ReadOnly db As New TrainingDatabase
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "ec-pdf-" & Guid.NewGuid.ToString("N")) & "/"

    ''' <summary>The export with the statement data it loaded in view.</summary>
    Private Class PdfExport
        Inherits ReportEstrattiContoPdfExport
        Public Sub New(ByVal form As Form, ByVal persons As Array, ByVal conn As OleDb.OleDbConnection, ByVal group As Integer)
            MyBase.New(form, persons, conn, EcReportModel.ReportEstrattiContoRP, group)
        End Sub
        Public ReadOnly Property Data As DataSet
            Get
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
    Public Sub PdfExport_KeepsThePersonsAskedFor_AndReportsTheMissingLayout()
        Using form As New Form
            Dim export As New PdfExport(form, {1, 7}, db.Connection, 2) With {.ExportPath = folder, .FileNamePrefix = "EC_"}
            Dim stopped As Exception = Nothing
            AddHandler export.StopReport, Sub(sender, ex) stopped = ex
            export.LoadReportData(#1/1/2017#, #12/31/2023#, New String() {"DataDa", "'01/01/2017'", "DataA", "'31/12/2023'"})
            Assert.Null(stopped)
            export.HandleDataLoaded4Report()

            ' the layout is created by name from the library found next to the program, and ReportEstrattiContoRP is
            ' in neither: no file, and StopReport carries the failure (which the log records too)
            Assert.NotNull(stopped)
            Assert.Empty(Directory.GetFiles(folder))
            Assert.Equal(0, export.PeriodsDataExport.Rows.Count)
            ' the statement data hold the two persons asked for and nobody else
            Dim persons = export.Data.Tables("MasterTable_Anagrafiche").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IDPersona"))).OrderBy(Function(i) i)
            Assert.Equal({1, 7}, persons)
            Dim summary = export.Data.Tables("Punto1_ListaRiassuntiva")
            Assert.Equal(16, CDbl(summary.Select("IDPersona = 1 AND AnnoEvento = 2021")(0)("TotaleCrediti")))
            Assert.Equal({2017, 2018, 2019}, export.Data.Tables("Punto9_VerificaVincoliAnni").Select("IDPersona = 7 AND VincoloSingoloAnno <> 0").Select(Function(r) CInt(Trim(r("AnnoCreditoStr")))))

            ' a layout that exists exports those data, with the margins given
            Dim rpt As ReportDocument = New CachedReportEstrattoConto2().CreateReport()
            Dim m As PageMargins = rpt.PrintOptions.PageMargins
            m.leftMargin = 850
            rpt.PrintOptions.ApplyPageMargins(m)
            Dim file As String = folder & "EC_00000001.pdf"
            ReportUtils.EsportaReportCR9suPDF(rpt, export.Data, file, "{MasterTable_Anagrafiche.IDPersona} = 1")
            Dim text As String = IO.File.ReadAllText(file)
            Assert.Contains("RSSMRA80E12F205L", text)
            Assert.Contains("CNTPLA70C10L219K", text)
            Assert.DoesNotContain("GRCLNE82H55A794R", text)
            Assert.Contains("left 850", text)
        End Using
    End Sub
End Class
