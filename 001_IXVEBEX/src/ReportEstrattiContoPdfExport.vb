' Produces account-statement PDFs, one per person. The constructors record the people, the
' template, the year-constraint settings and the publication period. LoadReportDataInternal queues
' every section table into dsReport and loads it. MakeSingleReport or MakeMultiReport then exports
' each person's data through ReportUtils.EsportaReportCR9suPDF. After each export a row is
' appended to PeriodsDataExport with the file name relative to ExportPath, so the table builds up
' a record of the files written. PDFToExport holds the full path of the single file, or of the
' first person's file in a multi run. GetReportDocument picks the report class named by
' ReportModel.
Imports crSHF = CrystalDecisions.Shared
Imports crRPT = CrystalDecisions.CrystalReports.Engine
Imports System.IO

Public Class ReportEstrattiContoPdfExport

    Inherits ReportEstrattiConto

#Region "Members"
    ''' <summary>
    ''' Publication period id copied into every PeriodsDataExport row; it is -1 when the caller
    ''' passes none.
    ''' </summary>
    Private IDPeriodExportToWeb As Integer
    ''' <summary>
    ''' Publication period name copied into every PeriodsDataExport row; it is empty by default.
    ''' </summary>
    Private NamePeriodExportToWeb As String
    '--
    Private p_OverrideReportFont As Drawing.Font
    ''' <summary>
    ''' Folder part of each PDF path. It is joined to the file name with no separator added, so a
    ''' folder value needs its own trailing backslash.
    ''' </summary>
    Private p_ExportPath As String
    Private p_FileNamePrefix As String
    Private p_FileNamePostfix As String
    ''' <summary>
    ''' Selects which compiled report class GetReportDocument instantiates.
    ''' </summary>
    Private p_reportModel As EcReportModel
    Private p_PDFToExport As String
    ''' <summary>
    ''' Per-file publication records filled by AddPeriodsDataExport. The table is created only in
    ''' the constructors, so rows from successive exports on one instance accumulate.
    ''' </summary>
    Private p_PeriodsDataExport As System.Data.DataTable
#End Region

#Region "Properties"
    Public Property OverrideReportFont() As Drawing.Font
        Get
            Return p_OverrideReportFont
        End Get
        Set(ByVal value As Drawing.Font)
            p_OverrideReportFont = value
        End Set
    End Property
    Public Property ExportPath() As String
        Get
            Return p_ExportPath
        End Get
        Set(ByVal value As String)
            p_ExportPath = value
        End Set
    End Property
    Public Property FileNamePrefix() As String
        Get
            Return p_FileNamePrefix
        End Get
        Set(ByVal value As String)
            p_FileNamePrefix = value
        End Set
    End Property
    Public Property FileNamePostfix() As String
        Get
            Return p_FileNamePostfix
        End Get
        Set(ByVal value As String)
            p_FileNamePostfix = value
        End Set
    End Property
    Public Property ReportModel() As EcReportModel
        Get
            Return p_reportModel
        End Get
        Set(ByVal value As EcReportModel)
            p_reportModel = value
        End Set
    End Property
    '20190225 Proprietà che restituisce il path e nome del PDF che è stato creato in produzione
    Public Property PDFToExport() As String
        Get
            Return p_PDFToExport
        End Get
        Set(ByVal value As String)
            p_PDFToExport = value
        End Set
    End Property
    '20200228
    Public ReadOnly Property PeriodsDataExport() As System.Data.DataTable
        Get
            Return p_PeriodsDataExport
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Member names must stay equal to the report class names in the IXVEBEX namespace, because
    ''' GetReportDocument builds the type name from them.
    ''' </summary>
    Public Enum EcReportModel
        ReportEstrattiContoRP = 0
        ReportEstrattiContoCOMMI_no_logo3 = 1
        ReportEstrattiContoCOMMI_with_logo3 = 2
    End Enum

    ''' <summary>
    ''' Multi-person constructor: marks the run as not single and stores the id array that
    ''' MakeMultiReport uses to filter and loop. Every field is assigned before Init is called with
    ''' the form and connection.
    ''' </summary>
    Public Sub New(ByVal askingForm As Form, ByVal arrayIDPersona As Array, ByVal conn As OleDb.OleDbConnection, Optional ByVal ReportTemplate As EcReportModel = EcReportModel.ReportEstrattiContoRP, Optional ByVal IDVingoloGruppoAnni As Integer = -1, Optional ByVal VerificaSoloSingoliAnni As Boolean = False, Optional ByVal IDPeriod As Integer = -1, Optional ByVal NamePeriod As String = "")
        MyBase.New()

        singleReport = False

        '20180719
        Me.IDVingoloGruppoAnni = IDVingoloGruppoAnni
        Me.VerificaSoloSingoliAnni = VerificaSoloSingoliAnni
        Me.IDPeriodExportToWeb = IDPeriod
        Me.NamePeriodExportToWeb = NamePeriod
        '20200228
        InitPeriodsDataExport()
        p_ExportPath = ""
        p_FileNamePrefix = ""
        p_FileNamePostfix = ""
        p_reportModel = ReportTemplate
        Me.arrayIDPersonaReport = arrayIDPersona

        Init(askingForm, conn)
    End Sub
    ''' <summary>
    ''' Single-person constructor: same set-up as the array overload, but it stores one id and marks
    ''' the run as single, so the PDF name comes from IDPersonaReport.
    ''' </summary>
    Public Sub New(ByVal askingForm As Form, ByVal idPersona As Integer, ByVal conn As OleDb.OleDbConnection, Optional ByVal ReportTemplate As EcReportModel = EcReportModel.ReportEstrattiContoRP, Optional ByVal IDVingoloGruppoAnni As Integer = -1, Optional ByVal VerificaSoloSingoliAnni As Boolean = False, Optional ByVal IDPeriod As Integer = -1, Optional ByVal NamePeriod As String = "")
        MyBase.New()

        singleReport = True
        '20180719
        Me.IDVingoloGruppoAnni = IDVingoloGruppoAnni
        Me.VerificaSoloSingoliAnni = VerificaSoloSingoliAnni
        Me.IDPeriodExportToWeb = IDPeriod
        Me.NamePeriodExportToWeb = NamePeriod
        '20200228
        InitPeriodsDataExport()
        p_ExportPath = ""
        p_FileNamePrefix = ""
        p_FileNamePostfix = ""
        p_reportModel = ReportTemplate
        Me.IDPersonaReport = idPersona

        Init(askingForm, conn)
    End Sub
    '20200228
    Private Sub InitPeriodsDataExport()
        ' Builds a fresh schema of typed columns. AddPeriodsDataExport adds one row per exported
        ' PDF and fills every column.
        p_PeriodsDataExport = New DataTable
        p_PeriodsDataExport.Columns.Add(New DataColumn("CodOrdine", Type.GetType("System.String")))
        p_PeriodsDataExport.Columns.Add(New DataColumn("IDPersona", Type.GetType("System.Int32")))
        p_PeriodsDataExport.Columns.Add(New DataColumn("IDPeriodoPubblicazione", Type.GetType("System.Int32")))
        p_PeriodsDataExport.Columns.Add(New DataColumn("NomePeriodoPubblicazione", Type.GetType("System.String")))
        p_PeriodsDataExport.Columns.Add(New DataColumn("DataInizioPeriodoPubblicazione", Type.GetType("System.DateTime")))
        p_PeriodsDataExport.Columns.Add(New DataColumn("DataFinePeriodoPubblicazione", Type.GetType("System.DateTime")))
        p_PeriodsDataExport.Columns.Add(New DataColumn("NomeFileEstrattoConto", Type.GetType("System.String")))
        p_PeriodsDataExport.Columns.Add(New DataColumn("flgVisualizzazione", Type.GetType("System.Boolean")))
    End Sub

    '20200228
    Protected Overrides Sub LoadReportDataInternal()

        Try
            ' Section tables 0 to 8 are queued in a fixed order, each built by
            ' GetSqlReportByPoints for the same dateFrom to dateTo range. Nothing is read until
            ' LoadAllSchemaAndDataTables runs.
            BkgLoader.AddTableToLoad(dsReport, "MasterTable_Anagrafiche", GetSqlReportByPoints(0, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")

            BkgLoader.AddTableToLoad(dsReport, "Punto1_ListaRiassuntiva", GetSqlReportByPoints(1, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")
            BkgLoader.AddTableToLoad(dsReport, "Punto2_Esenzioni", GetSqlReportByPoints(2, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")
            BkgLoader.AddTableToLoad(dsReport, "Punto3_CredCert", GetSqlReportByPoints(3, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")
            BkgLoader.AddTableToLoad(dsReport, "Punto4_CredCertEvPart", GetSqlReportByPoints(4, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")
            BkgLoader.AddTableToLoad(dsReport, "Punto5_CredAutocert", GetSqlReportByPoints(5, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")
            BkgLoader.AddTableToLoad(dsReport, "Punto6_CredAutocertEvPart", GetSqlReportByPoints(6, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")
            BkgLoader.AddTableToLoad(dsReport, "Punto7_CredMaster", GetSqlReportByPoints(7, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")
            BkgLoader.AddTableToLoad(dsReport, "Punto8_CredAnn", GetSqlReportByPoints(8, Me.dateFrom, Me.dateTo), CommandType.Text, "IDPersona")

            '20180719
            If Me.IDVingoloGruppoAnni <> -1 Then
                ' The year-constraint section is queued only when a constraint group is set.
                ' MakeMultiReport checks the same condition before copying it, because otherwise
                ' this table is absent from dsReport.
                BkgLoader.AddTableToLoad(dsReport, "Punto9_VerificaVincoliAnni", GetSqlReportByPoints(9, Me.dateFrom, Me.dateTo), CommandType.Text, "")
            End If
            '--
            BkgLoader.AddTableToLoad(dsReport, "L_EvFormParticolari", "SELECT * FROM L_EvFormParticolari", CommandType.Text, "")

            Try
                If g.CompilatoInDebug Then
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore nela Creazione nel DB delle query per la struttura del file XSD", ex)
            End Try

            '20200228
            BkgLoader.LoadAllSchemaAndDataTables(False)
        Catch ex As Exception
            ' A load failure ends the report through OnStopReport with the exception and is then
            ' logged; nothing is rethrown.
            OnStopReport(Me, ex)
            ErrorLog.Log("Errore in caricamento dati per Report.", ex)
        End Try

    End Sub

    Protected Overrides Sub MakeSingleReport()

        ' Declared outside Try so Finally can close and dispose the document even when the export
        ' throws.
        Dim cr As crRPT.ReportDocument = Nothing
        Try
            cr = GetReportDocument()
            If Not IsNothing(p_OverrideReportFont) Then
                ReportUtils.SetFont(cr, p_OverrideReportFont)
            End If
            '01 lanci esporta su PDF
            PDFToExport = p_ExportPath & p_FileNamePrefix & Me.IDPersonaReport.ToString.PadLeft(8, "0"c) & p_FileNamePostfix & ".pdf"
            '20190225
            ReportUtils.EsportaReportCR9suPDF(cr, dsReport, PDFToExport, , fieldsFormula)

            '20200228
            AddPeriodsDataExport(Me.IDPersonaReport, p_FileNamePrefix & Me.IDPersonaReport.ToString.PadLeft(8, "0"c) & p_FileNamePostfix & ".pdf")

            ' Success is signalled by passing Nothing as the exception.
            OnStopReport(Me, Nothing)
        Catch ex As Exception
            OnStopReport(Me, ex)
            ErrorLog.Log("Errore HandleDataLoadedThreadPrincipale", ex)
        Finally
            If cr IsNot Nothing Then
                cr.Close()
                cr.Dispose()
            End If
        End Try

    End Sub

    '20200305 SOLO PER EXPORTTOPDF 
    Protected Overrides Sub MakeMultiReport(ByVal item4Print As Integer)

        Dim cr As crRPT.ReportDocument = Nothing
        Try
            Dim rowCnt As Integer
            Dim tb As DataTable 'Table da controllare su ogni area.
            Dim pIx, dtIx, ix As Integer 'Persona da controllare
            Dim PersonaDaConservare As Boolean
            Dim parzdsReport As DataSet

            '01 Nel dataset globale, elimino le persone che non riguardano la chiamata attuale dalle righe.
            '===============================================================================
            '           Si deve fare qua in quanto con la lunga attesa 
            '           a volte tutti insieme sovraccaricano il database
            '===============================================================================
            For dtIx = 0 To dsReport.Tables.Count - 1
                ' First pass: in each table with an IDPersona column, rows whose id is not in
                ' arrayIDPersonaReport are removed, so the later per-person copies scan only
                ' requested people. Tables without the column, such as the lookup table, stay
                ' whole.
                If dsReport.Tables(dtIx).Columns.IndexOf("IDPersona") <> -1 Then
                    tb = dsReport.Tables(dtIx)
                    ' Walked backwards so that row indexes not yet visited stay valid while rows
                    ' are deleted.
                    For rowCnt = tb.Rows.Count - 1 To 0 Step -1
                        pIx = CType(tb.Rows(rowCnt)("IDPersona"), Integer)
                        PersonaDaConservare = False
                        For ix = 0 To arrayIDPersonaReport.Length - 1
                            If pIx = CType(arrayIDPersonaReport.GetValue(ix), Integer) Then
                                PersonaDaConservare = True
                                Exit For
                            End If
                        Next
                        If Not PersonaDaConservare Then tb.Rows(rowCnt).Delete()
                    Next
                    ' Commits the deletions so the deleted rows leave the collection before the
                    ' tables are copied.
                    tb.AcceptChanges()
                End If
            Next
            If g.CompilatoInDebug Then
            End If
            '04 Ciclo di export
            cr = GetReportDocument()
            If Not IsNothing(p_OverrideReportFont) Then
                ReportUtils.SetFont(cr, p_OverrideReportFont)
            End If

            '10 Creazione del numero parti per i vari report
            parzdsReport = dsReport.Copy()
            parzdsReport.Clear()
            Dim tsp As DateTime = DateTime.Now
            ' PDFToExport names only the first person's file, even though one PDF is written per
            ' person. An empty id array throws here, and the run ends through the Catch.
            PDFToExport = p_ExportPath & p_FileNamePrefix & CType(p_arrayIDPersonaReport.GetValue(0), Integer).ToString.PadLeft(8, "0"c) & p_FileNamePostfix & ".pdf"

            '20200525 serve a ciclare tutte le parentele da trattare
            '01 20051123 : se persona scelta, vado direttamente con quella
            For pIx = 0 To p_arrayIDPersonaReport.Length - 1

                '02 Prendo prima il suo dati personali
                DataTableCopy(dsReport.Tables("MasterTable_Anagrafiche"), parzdsReport.Tables("MasterTable_Anagrafiche"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto1_ListaRiassuntiva"), parzdsReport.Tables("Punto1_ListaRiassuntiva"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto2_Esenzioni"), parzdsReport.Tables("Punto2_Esenzioni"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto3_CredCert"), parzdsReport.Tables("Punto3_CredCert"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto4_CredCertEvPart"), parzdsReport.Tables("Punto4_CredCertEvPart"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto5_CredAutocert"), parzdsReport.Tables("Punto5_CredAutocert"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto6_CredAutocertEvPart"), parzdsReport.Tables("Punto6_CredAutocertEvPart"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto7_CredMaster"), parzdsReport.Tables("Punto7_CredMaster"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)
                DataTableCopy(dsReport.Tables("Punto8_CredAnn"), parzdsReport.Tables("Punto8_CredAnn"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)

                '20180719
                If Me.IDVingoloGruppoAnni <> -1 Then
                    DataTableCopy(dsReport.Tables("Punto9_VerificaVincoliAnni"), parzdsReport.Tables("Punto9_VerificaVincoliAnni"), "IDPersona = " & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString)

                End If
                '--

                '20150709 Standard Report
                DataTableCopy(dsReport.Tables("L_EvFormParticolari"), parzdsReport.Tables("L_EvFormParticolari"), "")


                '20180723 La funziona così com'è è giusta per il report EC singolo, ma non ci siamo per l'export in web 
                ReportUtils.EsportaReportCR9suPDF(cr, parzdsReport, p_ExportPath & p_FileNamePrefix & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString.PadLeft(8, "0"c) & p_FileNamePostfix & ".pdf", , fieldsFormula)


                '20200228
                AddPeriodsDataExport(CType(p_arrayIDPersonaReport.GetValue(pIx), Integer), p_FileNamePrefix & CType(p_arrayIDPersonaReport.GetValue(pIx), Integer).ToString.PadLeft(8, "0"c) & p_FileNamePostfix & ".pdf")

                ' Progress passes a 1-based count: after the third person of 40, it reports 3 and
                ' 40.
                OnECDone(Me, Nothing, pIx + 1, p_arrayIDPersonaReport.Length)

                'Vuoto la tabella locale per renderla riutilizzabile.
                parzdsReport.Clear()

                '20090213 Debug: scrive il tempo sulla Console
                If (pIx Mod 25) = 0 Then
                    ' Written for indexes 0, 25, 50 and so on, so the first person is always
                    ' logged.
                    Console.WriteLine(DateTime.Now.ToLongTimeString & " --> " & pIx.ToString & " su " & p_arrayIDPersonaReport.Length.ToString)
                End If

            Next

            OnStopReport(Me, Nothing)

        Catch ex As Exception
            OnStopReport(Me, ex)
            ErrorLog.Log("Errore HandleDataLoadedThreadPrincipale", ex)
        Finally
            ' A single document serves every person in the loop and is released once here.
            If cr IsNot Nothing Then
                cr.Close()
                cr.Dispose()
            End If
        End Try
    End Sub

    Private Function GetReportDocument() As crRPT.ReportDocument
        Dim mypath As String = Path.GetDirectoryName(Application.ExecutablePath)
        ' The report classes are loaded from IXVEBEX.dll in the executable's folder. The EndsWith
        ' check avoids a doubled backslash when the folder path already ends in one.
        Dim localassembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(IIf(mypath.EndsWith("\"), mypath & "IXVEBEX.dll", mypath & "\IXVEBEX.dll"))

        ' Builds a name such as "IXVEBEX.ReportEstrattiContoRP". CreateInstance returns Nothing when
        ' no such type exists, and the export then fails later.
        Return CType(localassembly.CreateInstance("IXVEBEX." & p_reportModel.ToString()), crRPT.ReportDocument)

    End Function

    ''' <summary>
    ''' Appends to dtDestination each dtSource row matching SelectCriteria, a DataTable filter such
    ''' as "IDPersona = 42". ImportRow copies the values into the destination's own table. Errors
    ''' are logged and swallowed, so a failing copy leaves whatever rows were already imported.
    ''' </summary>
    Private Sub DataTableCopy(ByVal dtSource As DataTable, ByVal dtDestination As DataTable, ByVal SelectCriteria As String)
        Try
            Dim rowsS() As DataRow = dtSource.Select(SelectCriteria)
            Dim counter As Integer
            For counter = 0 To rowsS.Length - 1
                dtDestination.ImportRow(rowsS(counter))
            Next
            dtDestination.AcceptChanges()
        Catch ex As Exception
            ErrorLog.Log("Errore", ex)
        End Try
    End Sub

    '20200228
    Private Sub AddPeriodsDataExport(ByVal IDPersona As Integer, ByVal ecPdfFileName As String)

        ' Devo scrivere quanto serve per inserire dei dati nel file costruito
        Dim temp As DataRowView

        'inserisco un periodo
        temp = p_PeriodsDataExport.DefaultView.AddNew
        ' AddNew on the default view opens a pending row, and EndEdit below commits it into
        ' p_PeriodsDataExport; without EndEdit the row is not kept. The customer code is fetched
        ' through FpcConfig on every call and stored as text.
        temp.Item("CodOrdine") = FpcConfig.GetCodCliente(connection, False, Nothing).ToString
        temp.Item("IDPersona") = IDPersona
        temp.Item("IDPeriodoPubblicazione") = Me.IDPeriodExportToWeb
        temp.Item("NomePeriodoPubblicazione") = Me.NamePeriodExportToWeb
        ' The row's period dates are the dateFrom to dateTo range the data was loaded with.
        temp.Item("DataInizioPeriodoPubblicazione") = Me.dateFrom
        temp.Item("DataFinePeriodoPubblicazione") = Me.dateTo
        temp.Item("NomeFileEstrattoConto") = ecPdfFileName
        temp.Item("flgVisualizzazione") = True
        temp.EndEdit()

    End Sub

End Class
