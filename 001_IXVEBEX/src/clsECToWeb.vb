' Runs the web export of credit statements for either one person or an array of people, and
' reports progress through the StartReport, ECDone and StopReport events of IPrintReport. A
' constructor picks the job kind and calls Init. ExportToWebEC then sends each person through
' ExportToWebECInternal, which builds a credit calculator from clsECOutCreator, computes the
' credits, and writes the data for the export process. Each calculator's ContinueToOuting result
' is gathered in continueOut and reduced to startJobManager. StartExportToWebProcess reads that
' flag, so it is meant to be called after ExportToWebEC.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows

Public Class clsECToWeb
    Inherits clsECOut
    Implements IPrintReport

    Public Event StartReport(ByVal sender As IPrintReport, ByVal LastException As Exception) Implements IPrintReport.StartReport

    ''' <summary>
    ''' StartReportEvent is the backing field Visual Basic generates for the event, and it is
    ''' Nothing while no handler is attached. In that case the call only logs. Exceptions thrown by
    ''' handlers are caught and logged here and never reach the export loop.
    ''' </summary>
    Protected Overridable Sub OnStartReport(ByVal sender As IPrintReport, ByVal LastException As Exception)
        Try
            If Not IsNothing(StartReportEvent) Then
                RaiseEvent StartReport(Me, LastException)
            Else
                ErrorLog.Log("OnDataLoaded: Errore! Non è stato associato nessun handler all'evento StartReport.",,, , True)
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore OnStartReport", ex, False, "", False, True)
        End Try
    End Sub

    Public Event StopReport(ByVal sender As IPrintReport, ByVal LastException As Exception) Implements IPrintReport.StopReport

    Protected Overridable Sub OnStopReport(ByVal sender As IPrintReport, ByVal LastException As Exception)
        Try
            If Not IsNothing(StopReportEvent) Then
                RaiseEvent StopReport(Me, LastException)
            Else
                ErrorLog.Log("OnDataLoaded: Errore! Non è stato associato nessun handler all'evento StopReport.",,, , True)
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore OnStopReport", ex, False, "", False, True)
        End Try
    End Sub

    Public Event [ECDone](ByVal sender As IPrintReport, ByVal LastException As Exception, ByVal numEC As Integer, ByVal totNumEC As Integer) Implements IPrintReport.ECDone

    ''' <summary>
    ''' Relays per-person progress to the UI: numEC is the 1-based position of the person just
    ''' processed and totNumEC is the length of the person array.
    ''' </summary>
    Protected Overridable Sub OnECDone(ByVal sender As IPrintReport, ByVal LastException As Exception, ByVal numEC As Integer, ByVal totNumEC As Integer)
        Try
            If Not IsNothing(ECDoneEvent) Then
                RaiseEvent ECDone(Me, LastException, numEC, totNumEC)
            Else
                ErrorLog.Log("OnDataLoaded: Errore! Non è stato associato nessun handler all'evento ECDone.",,, , True)
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore OnECDone", ex, False, "", False, True)
        End Try
    End Sub

    ''' <summary>
    ''' p_IDPeriodo and p_NomePeriodo are stored only so they can be passed to
    ''' CreateProcessForExportToWeb for each person.
    ''' </summary>
    Private p_IDPeriodo As Integer
    Private p_NomePeriodo As String

    Public Property IDPeriodo() As Integer
        Get
            Return p_IDPeriodo
        End Get
        Set(ByVal value As Integer)
            p_IDPeriodo = value
        End Set
    End Property

    Public Property NomePeriodo() As String
        Get
            Try
                Return p_NomePeriodo
            Catch ex As Exception
                ErrorLog.Log("Errore", ex,, "", True, True)
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            p_NomePeriodo = value
        End Set
    End Property

    ''' <summary>
    ''' Mass constructor: sets the job kind to eMassPubblishEC and the single person ID to -1, so
    ''' ExportToWebEC takes the array path. pVerificaSoloSingoliAnni is passed to Init, which stores
    ''' it as VerificaFineGruppoPeriodi.
    ''' </summary>
    Public Sub New(ByVal askingForm As System.Windows.Forms.Form, ByVal arrayIDPersona As Array, ByVal conn As OleDbConnection, ByVal connTempDB As OleDbConnection, ByVal dateStart As Date, ByVal dateStop As Date, ByVal parExtraInfoJobDescription As String, Optional ByVal IDVincoloGruppoAnni As Integer = -1, Optional ByVal pVerificaSoloSingoliAnni As Boolean = False, Optional ByVal parIDRegolamento As Integer = 0)
        Me.currentTask = ISIConstants.enJobKind.eMassPubblishEC
        Me.p_IDPersonaReport = -1
        Me.p_arrayIDPersonaReport = arrayIDPersona
        continueOut = New Collection
        Me.IDRegolamento = parIDRegolamento
        Init(conn, connTempDB, askingForm, dateStart, dateStop, IDVincoloGruppoAnni, pVerificaSoloSingoliAnni, parExtraInfoJobDescription)
    End Sub

    ''' <summary>
    ''' Single-person constructor: sets the job kind to eSinglePubblishEC and clears the array, so
    ''' only idPersona is exported.
    ''' </summary>
    Public Sub New(ByVal askingForm As System.Windows.Forms.Form, ByVal idPersona As Integer, ByVal conn As OleDbConnection, ByVal connTempDB As OleDbConnection, ByVal dateStart As Date, ByVal dateStop As Date, ByVal parExtraInfoJobDescription As String, Optional ByVal IDVincoloGruppoAnni As Integer = -1, Optional ByVal pVerFineGruppoPeriodi As Boolean = False, Optional ByVal parIDRegolamento As Integer = 0)
        Me.currentTask = ISIConstants.enJobKind.eSinglePubblishEC
        Me.p_IDPersonaReport = idPersona
        Me.p_arrayIDPersonaReport = Nothing
        continueOut = New Collection
        Me.IDRegolamento = parIDRegolamento
        Init(conn, connTempDB, askingForm, dateStart, dateStop, IDVincoloGruppoAnni, pVerFineGruppoPeriodi, parExtraInfoJobDescription)
    End Sub

    ''' <summary>
    ''' Shared setup for both constructors. It clears p_ECSectionToPrint so the full export path
    ''' runs unless a section is set later. startJobManager starts as True, so
    ''' StartExportToWebProcess launches the job manager even before any export has run.
    ''' </summary>
    Private Sub Init(ByVal conn As OleDbConnection, ByVal connTempDB As OleDbConnection, ByVal askingForm As System.Windows.Forms.Form, ByVal dateStart As Date, ByVal dateStop As Date, ByVal IDVincGrpAnni As Integer, ByVal pVerFineGruppoPeriodi As Boolean, ByVal parExtraInfoJobDescription As String)
        Me.stopProcessing = False
        IDProcess = -1
        connection = conn
        Me.connTempDB = connTempDB
        Me.askingForm = askingForm
        Me.dateFrom = dateStart
        Me.dateTo = dateStop
        p_ECSectionToPrint = Nothing
        Me.IDVincoloGruppoAnni = IDVincGrpAnni
        Me.VerificaFineGruppoPeriodi = pVerFineGruppoPeriodi
        extraInfoJobDescription = parExtraInfoJobDescription
        startJobManager = True
    End Sub

    ''' <summary>
    ''' Every exit raises StopReport, and every normal run raises StartReport first, so a listening
    ''' form can always pair the two.
    ''' </summary>
    Public Sub ExportToWebEC()
        Try
            Me.OnStartReport(Me, Nothing)
            If Me.currentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
                ExportToWebSingleEC()
            Else
                ExportToWebMultipleEC()
            End If
            Me.OnStopReport(Me, Nothing)
        Catch ex As Exception
            Me.OnStopReport(Me, Nothing)
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    ''' <summary>
    ''' Launches the external job manager from g.exePath only when startJobManager is True. If the
    ''' executable is missing, a warning box is shown instead of an exception.
    ''' </summary>
    Public Sub StartExportToWebProcess()
        Try
            If Me.startJobManager Then
                If System.IO.File.Exists(g.exePath & "FpcJobManager.exe") Then
                    Dim p As New Process
                    Process.Start(g.exePath & "FpcJobManager.exe")
                Else
                    MessageBox.Show("Non trovo il file " & vbCrLf & g.exePath & "FpcJobManager.exe", g.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    ''' <summary>
    ''' After the export, startJobManager becomes the OR of all the flags in continueOut. It is
    ''' False if the list is empty, which happens when the calculator threw before adding its flag.
    ''' </summary>
    Private Sub ExportToWebSingleEC()
        Try
            Me.ExportToWebECInternal(Me.IDPersonaReport)
            startJobManager = False
            For Each singleElm As Boolean In continueOut
                startJobManager = startJobManager Or singleElm
            Next
        Catch ex As Exception
            OnStopReport(Me, Nothing)
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    ''' <summary>
    ''' Example: with three people, ECDone fires as (1,3), (2,3), (3,3). stopProcessing is checked
    ''' before each person, so a stop request lets the current person finish and skips the rest. The
    ''' flags gathered up to that point still decide startJobManager.
    ''' </summary>
    Private Sub ExportToWebMultipleEC()
        Dim numEC As Integer
        Try
            numEC = 1
            For Each idPers As Object In Me.arrayIDPersonaReport
                If stopProcessing Then
                    Exit For
                End If
                Me.ExportToWebECInternal(CInt(idPers))
                OnECDone(Me, Nothing, numEC, Me.arrayIDPersonaReport.Length)
                numEC += 1
            Next
            startJobManager = False
            ' One calculator that could continue is enough to start the job manager. For example,
            ' the flags {False, True, False} give True.
            For Each singleElm As Boolean In continueOut
                startJobManager = startJobManager Or singleElm
            Next

        Catch ex As Exception
            OnStopReport(Me, Nothing)
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing p_ECSectionToPrint selects the full export, and any other value exports only that
    ''' section.
    ''' </summary>
    Private Sub ExportToWebECInternal(ByVal IDPers As Integer)
        Try
            If IsNothing(p_ECSectionToPrint) Then
                ExportToWebECInternalAll(IDPers)
            Else
                ExportToWebECInternalFilter(IDPers)
            End If
        Catch ex As Exception
            ErrorLog.Log(ex,,, , True)
        End Try
    End Sub

    Private Sub ExportToWebECInternalFilter(ByVal IDPers As Integer)
        Try
            ' The section variant passes cacheCredits into the factory. The full variant instead
            ' assigns it to the created object afterwards.
            computeCredits = clsECOutCreator.Instance.CreateECOut(FpcConfig.GetCodTipoOrdine(connection), Me.currentTask, connection, connTempDB, IDPers, Me.dateFrom, Me.dateTo, Me.IDVincoloGruppoAnni, askingForm, Me.cacheCredits, Me.IDRegolamento)
            computeCredits.PrintEnteApp = PrintOrdApp
            computeCredits.VerificaFineGruppoPeriodi = Me.VerificaFineGruppoPeriodi
            ' Only when ContinueToOuting is True does it compute, create the export process, fill
            ' the data table and flush it, in that order. In either case the flag is recorded in
            ' continueOut.
            If computeCredits.ContinueToOuting Then
                computeCredits.ComputeCredits(ECSectionToPrint)
                computeCredits.CreateProcessForExportToWeb(ISIConstants.textJobKindEC(Me.currentTask) & " " & Me.extraInfoJobDescription, Me.currentTask, IDProcess, Me.IDPeriodo, Me.NomePeriodo)
                computeCredits.FillAllDataDTable(ECSectionToPrint)
                computeCredits.FlushAllDataDTable()
            End If
            continueOut.Add(computeCredits.ContinueToOuting)
        Catch ex As Exception
            ' A failure for this person clears startJobManager. The caller still recomputes it
            ' from continueOut after the loop.
            startJobManager = False
            ErrorLog.Log(ex,,, , True)
        Finally
            ' Drops the calculator so no instance carries over to the next person.
            computeCredits = Nothing
        End Try
    End Sub

    Private Sub ExportToWebECInternalAll(ByVal IDPers As Integer)
        Try
            computeCredits = clsECOutCreator.Instance.CreateECOut(FpcConfig.GetCodTipoOrdine(connection), Me.currentTask, connection, connTempDB, IDPers, Me.dateFrom, Me.dateTo, Me.IDVincoloGruppoAnni, askingForm, , Me.IDRegolamento)
            computeCredits.PrintEnteApp = PrintOrdApp
            computeCredits.VerificaFineGruppoPeriodi = Me.VerificaFineGruppoPeriodi
            computeCredits.cacheCredits = Me.cacheCredits
            If computeCredits.ContinueToOuting Then
                computeCredits.ComputeCredits()
                computeCredits.CreateProcessForExportToWeb(ISIConstants.textJobKindEC(Me.currentTask) & " " & Me.extraInfoJobDescription, Me.currentTask, IDProcess, Me.IDPeriodo, Me.NomePeriodo)
                computeCredits.FillAllDataDTable()
                computeCredits.FlushAllDataDTable()
            End If
            continueOut.Add(computeCredits.ContinueToOuting)
        Catch ex As Exception
            startJobManager = False
            ErrorLog.Log(ex,,, , True)
        Finally
            computeCredits = Nothing
        End Try
    End Sub

End Class
