Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' Crystal Reports output of reports fed from a DataSet (the statements): preview on screen, export to
''' PDF, font override. Errors are not caught here: the callers catch them and report them through
''' StopReport and the log.
''' </summary>
Public Module ReportUtils

    ''' <summary>
    ''' Applies the font to every field of the report.
    ''' </summary>
    Public Sub SetFont(ByVal rpt As ReportDocument, ByVal font As Drawing.Font)
        VerificaReport(rpt)
        For Each obj As ReportObject In rpt.ReportDefinition.ReportObjects
            If TypeOf obj Is FieldObject Then CType(obj, FieldObject).ApplyFont(font)
        Next
    End Sub

    ''' <summary>
    ''' Feeds the report with ds and exports it to FileName (overwritten) as PDF.
    ''' </summary>
    Public Sub EsportaReportCR9suPDF(ByVal rpt As ReportDocument, ByVal ds As DataSet, ByVal FileName As String,
                                     Optional ByVal RecordSelectionFormula As String = "",
                                     Optional ByVal Formulas As Array = Nothing)
        PreparaReport(rpt, ds, RecordSelectionFormula, Formulas)
        rpt.ExportToDisk(ExportFormatType.PortableDocFormat, FileName)
    End Sub

    ''' <summary>
    ''' Feeds the report with ds and shows it in frmStampeViewer, modal, titled Titolo. When the viewer
    ''' closes it disposes the report and clears ds.
    ''' </summary>
    Public Sub LanciaReportCR9suDataset(ByVal rpt As ReportDocument, ByVal ds As DataSet, ByVal Titolo As String,
                                        Optional ByVal RecordSelectionFormula As String = "",
                                        Optional ByVal Formulas As Array = Nothing)
        PreparaReport(rpt, ds, RecordSelectionFormula, Formulas)
        Using viewer As New frmStampeViewer
            viewer.Text = Titolo
            viewer.ReportDataSource = ds
            viewer.CrystalReportDocument = rpt
            viewer.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' An empty RecordSelectionFormula keeps the selection stored in the report. Formulas holds
    ''' name/text pairs, as in ISIStampe.SetupReportDocument: even index the formula field name, the
    ''' next item its text; an odd length throws.
    ''' </summary>
    Private Sub PreparaReport(ByVal rpt As ReportDocument, ByVal ds As DataSet, ByVal RecordSelectionFormula As String, ByVal Formulas As Array)
        VerificaReport(rpt)
        rpt.SetDataSource(ds)
        If RecordSelectionFormula <> "" Then rpt.RecordSelectionFormula = RecordSelectionFormula
        If Not Formulas Is Nothing Then
            For I As Integer = 0 To Formulas.Length - 1 Step 2
                rpt.DataDefinition.FormulaFields(CStr(Formulas.GetValue(I))).Text = CStr(Formulas.GetValue(I + 1))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The statement classes create their report by class name and get Nothing when no such class
    ''' exists; the output then fails here, with a message that says so.
    ''' </summary>
    Private Sub VerificaReport(ByVal rpt As ReportDocument)
        If rpt Is Nothing Then Throw New ArgumentNullException("rpt", "Modello di report non trovato.")
    End Sub

End Module
