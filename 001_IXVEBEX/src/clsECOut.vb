' Builds "EC" outputs for one person or a list of persons: a calculator is chosen by order type
' code and task kind, and it then computes credits and writes them out for printing or web
' publishing. clsECOut holds the job state shared by derived jobs: connections, dates, person IDs,
' the stop flag and the section filter. clsECOutCreator is the single factory that picks the
' calculator class. clsECPrint drives a print job: the caller constructs it with one ID or an ID
' array, optionally sets ECSectionToPrint, PrintOrdApp and cacheCredits, calls PrintEC, then
' StartPrintProcess. PrintEC raises StartReport, one ECDone per person in list mode, and
' StopReport.
Imports System.Drawing.Printing

''' <summary>
''' Cannot be instantiated directly; derived job classes fill these protected fields in their
''' constructors and read them while processing each person.
''' </summary>
Public MustInherit Class clsECOut
	Protected IDProcess As Integer
	''' <summary>
	''' Chooses single or list mode in the print driver and, through the factory, print or web
	''' calculators.
	''' </summary>
	Protected currentTask As ISIConstants.enJobKind
	Protected dateFrom As Date
	Protected dateTo As Date
	Protected IDVincoloGruppoAnni As Integer
	Protected VerificaFineGruppoPeriodi As Boolean
	''' <summary>
	''' Calculator for the person being processed; it is set back to Nothing after each person,
	''' whether that person succeeded or failed.
	''' </summary>
	Protected computeCredits As clsComputeCreditsOut
	''' <summary>
	''' Holds one Boolean per person whose calculator ran without exception, namely that
	''' calculator's ContinueToOuting value; it decides whether the job manager is launched.
	''' </summary>
	Protected continueOut As Collection
	Protected startJobManager As Boolean
	''' <summary>
	''' Set by StopProcessingHandler and read only by the list loop, before each person.
	''' </summary>
	Protected stopProcessing As Boolean
	Protected IDRegolamento As Integer
	Protected extraInfoJobDescription As String
	''' <summary>
	''' Holds -1 in list mode.
	''' </summary>
	Protected p_IDPersonaReport As Integer
	Protected p_arrayIDPersonaReport As Array		'<---- MEMBER VARIABLE DECLARED AS ARRAY
	Protected p_AskingForm As Windows.Forms.Form
	Protected p_connection As OleDb.OleDbConnection
	Protected p_connTempDB As OleDb.OleDbConnection
	''' <summary>
	''' Nothing means every section is printed; otherwise the table is passed to the calculator's
	''' filtered compute and fill calls.
	''' </summary>
	Protected p_ECSectionToPrint As Hashtable
	Protected p_PrintOrdApp As Boolean
	Protected p_cacheCredits As clsCreditsCache

#Region "Properties"
	''' <summary>
	''' The setter rejects Nothing with an exception, so a constructor given no connection fails
	''' inside Init.
	''' </summary>
	Public Property connection() As OleDb.OleDbConnection
		Get
			Return p_connection
		End Get
		Set(ByVal Value As OleDb.OleDbConnection)
			If Not IsNothing(Value) Then
				p_connection = Value
			Else
				Throw New Exception("Attenzione!!! Connessione OleDB non valida.")
			End If
		End Set
	End Property

	Public Property connTempDB() As OleDb.OleDbConnection
		Get
			Return p_connTempDB
		End Get
		Set(ByVal Value As OleDb.OleDbConnection)
			If Not IsNothing(Value) Then
				p_connTempDB = Value
			Else
				Throw New Exception("Attenzione!!! Connessione OleDB non valida.")
			End If
		End Set
	End Property

	''' <summary>
	''' The setter also throws on Nothing, so clsECPrint cannot be built without a form, even though
	''' the factory takes the form as Optional.
	''' </summary>
	Public Property askingForm() As Windows.Forms.Form
		Get
			Return p_AskingForm
		End Get
		Set(ByVal Value As Windows.Forms.Form)
			If Not IsNothing(Value) Then
				p_AskingForm = Value
			Else
				Throw New Exception("Attenzione!!! Handle form non valido.")
			End If
		End Set
	End Property

	Public Property IDPersonaReport() As Integer
		Get
			Return p_IDPersonaReport
		End Get
		Set(ByVal Value As Integer)
			p_IDPersonaReport = Value
		End Set
	End Property

	Public Property arrayIDPersonaReport() As Array
		Get
			Return p_arrayIDPersonaReport
		End Get
		Set(ByVal Value As Array)
			If Not IsNothing(Value) Then
				If Not IsNothing(p_arrayIDPersonaReport) Then
					p_arrayIDPersonaReport = Nothing
				End If
				' Copies the values into a new Int32 array of the same length, so later changes to
				' the caller's array do not reach the job; elements that cannot be stored as Int32
				' make Array.Copy throw. Both constructors write the field directly and bypass
				' this copy.
				p_arrayIDPersonaReport = Array.CreateInstance(Type.GetType("System.Int32"), Value.Length)
				Array.Copy(Value, p_arrayIDPersonaReport, Value.Length)
			Else
				Throw New Exception("Attenzione!!! Array IDPersona non valido.")
			End If
		End Set
	End Property

	Public Property ECSectionToPrint() As Hashtable
		Get
			Return p_ECSectionToPrint
		End Get
		Set(ByVal Value As Hashtable)
			' Whatever Value is, including Nothing, replaces the table; assigning Nothing switches
			' back to printing all sections.
			If IsNothing(p_ECSectionToPrint) Then p_ECSectionToPrint = New Hashtable
			p_ECSectionToPrint = Value
		End Set
	End Property

	''' <summary>
	''' Passed on to each calculator's PrintEnteApp.
	''' </summary>
	Public Property PrintOrdApp() As Boolean
		Get
			Return p_PrintOrdApp
		End Get

		Set(ByVal value As Boolean)
			p_PrintOrdApp = value
		End Set
	End Property

	''' <summary>
	''' How the cache reaches the calculator depends on the path: the filtered path passes it to the
	''' factory, while the all-sections path assigns it after construction.
	''' </summary>
	Public Property cacheCredits() As clsCreditsCache
		Get
			Return p_cacheCredits
		End Get
		Set(ByVal value As clsCreditsCache)
			p_cacheCredits = value
		End Set
	End Property

#End Region

	''' <summary>
	''' Only raises the flag, so a person already in progress finishes first; a single-person job
	''' never checks the flag.
	''' </summary>
	Public Sub StopProcessingHandler(ByVal sender As frmWorkInProgress, ByVal LastException As Exception)
		Try
			stopProcessing = True
		Catch ex As Exception
			ErrorLog.Log("Errore StopProcessingHandler", ex, False, "", True, True, False)
		End Try
	End Sub
End Class

Public Class clsECOutCreator
	''' <summary>
	''' Created lazily on first access of Instance; the factory keeps no other state, so all callers
	''' share it.
	''' </summary>
	Private Shared _instance As clsECOutCreator = Nothing

	Public Shared ReadOnly Property Instance() As clsECOutCreator
		Get
			If IsNothing(_instance) Then
				_instance = New clsECOutCreator
			End If
			Return _instance
		End Get
	End Property

	''' <summary>
	''' Maps the order type code and task kind to a concrete calculator. Codes are compared
	''' case-sensitively. "CDL", unknown codes and task kinds that are neither print nor publish
	''' return Nothing. Example: "GEM" with parIDRegolamento 0 and eSinglePrintEC gives
	''' clsComputeCreditsToPrint_GEM_2015.
	''' </summary>
	Public Function CreateECOut(ByVal cTipoOrd As String, ByVal pCurrentTask As ISIConstants.enJobKind, ByVal pConn As OleDb.OleDbConnection, ByVal pConnTempDB As OleDb.OleDbConnection, ByVal pIDPersona As Integer, ByVal pDateStart As Date, ByVal pDateStop As Date, ByVal pIDVincoloGrpAnni As Integer, Optional ByVal pAskingForm As Windows.Forms.Form = Nothing, Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, Optional ByVal parIDRegolamento As Integer = 0) As clsComputeCreditsOut
		Dim myResult As clsComputeCreditsOut = Nothing

		' ARC, AVV and ING calculators are constructed without the regulation ID.
		If cTipoOrd.Equals("ARC") Then
			If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
				myResult = New clsComputeCreditsToPrint_ARC(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData)
			ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
				myResult = New clsComputeCreditsToWeb_ARC(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData)
			End If
		ElseIf cTipoOrd.Equals("AVV") Then
			If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
				myResult = New clsComputeCreditsToPrint_AVV(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData)
			ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
				myResult = New clsComputeCreditsToWeb_AVV(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData)
			End If
		ElseIf cTipoOrd.Equals("CDL") Then
			'nulla
		ElseIf cTipoOrd.Equals("COM") Then
			' Only regulation 1 selects the older COM classes; 2 and any other value, including
			' the default 0, select the _COM_2023 classes, so the last two branches build the same
			' types.
			If parIDRegolamento = 1 Then  ' vecchio modello (in vigore fino al 2022) con aree interesse
				If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
					myResult = New clsComputeCreditsToPrint_COM(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or
				   pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
					myResult = New clsComputeCreditsToWeb_COM(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				End If
			ElseIf parIDRegolamento = 2 Then		' caso di dati caricati in CSV per l'anno 2023
				If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
					myResult = New clsComputeCreditsToPrint_COM_2023(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or
					   pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
					myResult = New clsComputeCreditsToWeb_COM_2023(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				End If
			Else           ' caso di dati caricati in CSV per l'anno 2023
				If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
					myResult = New clsComputeCreditsToPrint_COM_2023(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or
					   pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
					myResult = New clsComputeCreditsToWeb_COM_2023(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				End If
			End If
		ElseIf cTipoOrd.Equals("GEM") Then
			' Same split as COM: 1 gives the GEM classes, and every other value gives the GEM_2015
			' classes.
			If parIDRegolamento = 1 Then   ' caso di dati inseriti a mano nelle maschere del programma fino al 2022
				If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
					myResult = New clsComputeCreditsToPrint_GEM(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or
					   pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
					myResult = New clsComputeCreditsToWeb_GEM(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				End If
			ElseIf parIDRegolamento = 2 Then	' caso di dati caricati in CSV per l'anno 2023
				If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
					myResult = New clsComputeCreditsToPrint_GEM_2015(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or
					   pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
					myResult = New clsComputeCreditsToWeb_GEM_2015(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				End If
			Else           ' caso di dati caricati in CSV per l'anno 2023
				If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
					myResult = New clsComputeCreditsToPrint_GEM_2015(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or
				   pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
					myResult = New clsComputeCreditsToWeb_GEM_2015(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, parIDRegolamento)
				End If
			End If
		ElseIf cTipoOrd.Equals("ASS") Then
			' ASS reuses the GEM calculators and always passes regulation 0, ignoring
			' parIDRegolamento.
			If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
				myResult = New clsComputeCreditsToPrint_GEM(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, 0)
			ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
				myResult = New clsComputeCreditsToWeb_GEM(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData, 0)
			End If
		ElseIf cTipoOrd.Equals("ING") Then
			If pCurrentTask = ISIConstants.enJobKind.eMassPrintEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePrintEC Then
				myResult = New clsComputeCreditsToPrint_ING(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData)
			ElseIf pCurrentTask = ISIConstants.enJobKind.eMassPubblishEC Or pCurrentTask = ISIConstants.enJobKind.eSinglePubblishEC Then
				myResult = New clsComputeCreditsToWeb_ING(pConn, pConnTempDB, pIDPersona, pDateStart, pDateStop, pIDVincoloGrpAnni, pAskingForm, parCacheCreditsData)
			End If
		End If

		Return myResult
	End Function
End Class

Public Class clsECPrint
	Inherits clsECOut
	Implements IPrintReport

	Public Event StartReport As IPrintReport.StartReportEventHandler Implements IPrintReport.StartReport
	''' <summary>
	''' StartReportEvent is the delegate behind the StartReport event, and it is Nothing when no
	''' handler is attached; that case is logged rather than raised. Exceptions thrown by handlers
	''' are caught and logged here, so they never reach PrintEC.
	''' </summary>
	Protected Overridable Sub OnStartReport(ByVal sender As IPrintReport, ByVal LastException As Exception)
		Try
			If Not IsNothing(StartReportEvent) Then
				RaiseEvent StartReport(Me, LastException)
			Else
				ErrorLog.Log("OnStartReport: Errore! Non è stato associato nessun handler all'evento StartReport.", Nothing, False, "", True, False, False)
			End If
		Catch ex As Exception
			ErrorLog.Log("Errore OnStartReport", ex, False, "", False, True, False)
		End Try
	End Sub

	Public Event StopReport As IPrintReport.StopReportEventHandler Implements IPrintReport.StopReport
	Protected Overridable Sub OnStopReport(ByVal sender As IPrintReport, ByVal LastException As Exception)
		Try
			If Not IsNothing(StopReportEvent) Then
				RaiseEvent StopReport(Me, LastException)
			Else
				ErrorLog.Log("OnStopReport: Errore! Non è stato associato nessun handler all'evento StopReport.", Nothing, False, "", True, False, False)
			End If
		Catch ex As Exception
			ErrorLog.Log("Errore OnStopReport", ex, False, "", False, True, False)
		End Try
	End Sub

	Public Event ECDone As IPrintReport.ECDoneEventHandler Implements IPrintReport.ECDone
	''' <summary>
	''' numEC is the 1-based position of the person just processed, and totNumEC is the array
	''' length. After a stop request, the last ECDone carries numEC below totNumEC.
	''' </summary>
	Protected Overridable Sub OnECDone(ByVal sender As IPrintReport, ByVal LastException As Exception, ByVal numEC As Integer, ByVal totNumEC As Integer)
		Try
			If Not IsNothing(ECDoneEvent) Then
				RaiseEvent ECDone(Me, LastException, numEC, totNumEC)
			Else
				ErrorLog.Log("OnECDone: Errore! Non è stato associato nessun handler all'evento ECDone.", Nothing, False, "", True, False, False)
			End If
		Catch ex As Exception
			ErrorLog.Log("Errore OnECDone", ex, False, "", False, True, False)
		End Try
	End Sub

	''' <summary>
	''' List mode: the caller's array is stored as given, without the copy the property setter
	''' makes, and each ID must convert with CInt.
	''' </summary>
	Public Sub New(ByVal askingForm As Windows.Forms.Form, ByVal arrayIDPersona As Array, ByVal conn As OleDb.OleDbConnection,
				   ByVal connTempDB As OleDb.OleDbConnection, ByVal dateStart As Date, ByVal dateStop As Date, ByVal parExtraInfoJobDescription As String,
				   Optional ByVal parIDVincoloGruppoAnni As Integer = -1, Optional ByVal pVerificaSoloSingoliAnni As Boolean = False, Optional ByVal parIDRegolamento As Integer = 0)

		' stampa ec di una lista di persone
		currentTask = ISIConstants.enJobKind.eMassPrintEC
		p_IDPersonaReport = -1
		p_arrayIDPersonaReport = arrayIDPersona
		continueOut = New Collection()
		IDRegolamento = parIDRegolamento
		' Runs after the mode fields are set; it can throw through the property setters.
		Init(conn, connTempDB, askingForm, dateStart, dateStop, parIDVincoloGruppoAnni, pVerificaSoloSingoliAnni, parExtraInfoJobDescription)
	End Sub

	Public Sub New(ByVal askingForm As Windows.Forms.Form, ByVal idPersona As Integer, ByVal conn As OleDb.OleDbConnection, ByVal connTempDB As OleDb.OleDbConnection,
				   ByVal dateStart As Date, ByVal dateStop As Date, ByVal parExtraInfoJobDescription As String, Optional ByVal parIDVincoloGruppoAnni As Integer = -1,
				   Optional ByVal pVerificaSoloSingoliAnni As Boolean = False, Optional ByVal parIDRegolamento As Integer = 0)

		' stampa ec di una singola persona
		currentTask = ISIConstants.enJobKind.eSinglePrintEC
		p_IDPersonaReport = idPersona
		p_arrayIDPersonaReport = Nothing
		continueOut = New Collection()
		IDRegolamento = parIDRegolamento
		Init(conn, connTempDB, askingForm, dateStart, dateStop, parIDVincoloGruppoAnni, pVerificaSoloSingoliAnni, parExtraInfoJobDescription)
	End Sub

	''' <summary>
	''' Connection, temp connection and form go through their property setters, so Nothing for any
	''' of them throws out of the constructor. Init also resets the section filter to all sections
	''' and preselects launching the job manager.
	''' </summary>
	Private Sub Init(ByVal conn As OleDb.OleDbConnection, ByVal connTempDB As OleDb.OleDbConnection, ByVal askingForm As Windows.Forms.Form,
				 ByVal dateStart As Date, ByVal dateStop As Date, ByVal IDVincGrpAnni As Integer, ByVal pVerificaSoloSingoliAnni As Boolean, ByVal parExtraInfoJobDescription As String)
		stopProcessing = False
		IDProcess = -1
		connection = conn
		Me.connTempDB = connTempDB
		Me.askingForm = askingForm
		dateFrom = dateStart
		dateTo = dateStop
		p_ECSectionToPrint = Nothing
		Me.IDVincoloGruppoAnni = IDVincGrpAnni
		Me.VerificaFineGruppoPeriodi = pVerificaSoloSingoliAnni
		Me.extraInfoJobDescription = parExtraInfoJobDescription
		startJobManager = True
	End Sub

	''' <summary>
	''' The inner routines also raise StopReport from their own Catch, so after a failure there,
	''' handlers receive StopReport twice.
	''' </summary>
	Public Sub PrintEC()
		Try
			OnStartReport(Me, Nothing)
			If currentTask = ISIConstants.enJobKind.eSinglePrintEC Then
				PrintSingleEC()
			Else
				PrintMultipleEC()
			End If
			OnStopReport(Me, Nothing)
		Catch ex As Exception
			OnStopReport(Me, Nothing)
			ErrorLog.Log(ex, False, "", True, True)
		End Try
	End Sub

	''' <summary>
	''' Launches the external job manager only when startJobManager is set. Before PrintEC it is
	''' True from Init, and afterwards it reflects continueOut. A missing executable shows a warning
	''' instead of throwing, and the started process is not awaited.
	''' </summary>
	Public Sub StartPrintProcess()
		Try
			If startJobManager Then
				If IO.File.Exists(exePath & "FpcJobManager.exe") Then
					Dim myP As New Process
					myP = Process.Start(exePath & "FpcJobManager.exe")
				Else
					Windows.Forms.MessageBox.Show("Non trovo il file " & vbCrLf & exePath & "FpcJobManager.exe", AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
				End If
			End If
		Catch ex As Exception
			ErrorLog.Log(ex, False, "", True, True)
		End Try
	End Sub

	Private Sub PrintSingleEC()
		Try
			' Any exception for this person is logged inside PrintECInternal, so control always
			' reaches the recompute below.
			PrintECInternal(IDPersonaReport)
			startJobManager = False
			' ORs every recorded flag: {False, True} gives True, while an empty collection, for
			' example after the calculator failed, gives False.
			For Each c As Boolean In continueOut
				startJobManager = startJobManager Or c
			Next
		Catch ex As Exception
			OnStopReport(Me, Nothing)
			ErrorLog.Log(ex, False, "", True, True)
		End Try
	End Sub

	Private Sub PrintMultipleEC()
		Try
			Dim numEC As Integer = 1
			' Iterating an Array yields Object, hence the CInt. The stop flag is checked before
			' each person, so a stop request skips only the persons not yet started.
			For Each iPer As Object In arrayIDPersonaReport
				If stopProcessing Then
					Exit For
				Else
					PrintECInternal(CInt(iPer))
					' Raised even when that person failed, because PrintECInternal swallows its
					' exceptions.
					OnECDone(Me, Nothing, numEC, arrayIDPersonaReport.Length)
					numEC += 1
				End If
			Next
			startJobManager = False
			For Each c As Boolean In continueOut
				startJobManager = startJobManager Or c
			Next
		Catch ex As Exception
			OnStopReport(Me, Nothing)
			ErrorLog.Log(ex, False, "", True, True)
		End Try
	End Sub

	Private Sub PrintECInternal(ByVal IDPers As Integer)
		Try
			' The filter is re-read for each person, but nothing in the loop changes it, so every
			' person takes the same path.
			Dim isAllSections As Boolean = IsNothing(p_ECSectionToPrint)
			If isAllSections Then
				PrintECInternalAll(IDPers)
			Else
				PrintECInternalFilter(IDPers)
			End If
		Catch ex As Exception
			ErrorLog.Log(ex, False, "", True, True)
		End Try
	End Sub

	Private Sub PrintECInternalFilter(ByVal IDPers As Integer)
		Try
			' The order type is read from the database again for each person.
			Dim cTipoOrd = FpcConfig.GetCodTipoOrdine(connection, False, Nothing)
			computeCredits = clsECOutCreator.Instance.CreateECOut(cTipoOrd, currentTask, connection, connTempDB, IDPers, dateFrom, dateTo, IDVincoloGruppoAnni, askingForm, cacheCredits, IDRegolamento)
			computeCredits.PrintEnteApp = PrintOrdApp
			computeCredits.VerificaFineGruppoPeriodi = VerificaFineGruppoPeriodi
			' The step order is compute, create the print process, fill the tables, then flush.
			' When ContinueToOuting is False, all four steps are skipped, but the False is still
			' recorded below.
			If computeCredits.ContinueToOuting Then
				computeCredits.ComputeCredits(ECSectionToPrint)
				'eseguo le query di inserimento effettivo
				computeCredits.CreateProcessForPrint(ISIConstants.textJobKindEC(currentTask) & " " & extraInfoJobDescription, currentTask, IDProcess)
				computeCredits.FillAllDataDTable(ECSectionToPrint)
				computeCredits.FlushAllDataDTable()
			End If
			' Reached only without an exception, so a failed person leaves no entry in
			' continueOut.
			continueOut.Add(computeCredits.ContinueToOuting)
		Catch ex As Exception
			' Errors are logged and swallowed, so a list job moves on to the next person.
			If currentTask = ISIConstants.enJobKind.eSinglePrintEC Then
				startJobManager = False
			End If
			ErrorLog.Log(ex, False, "", True, True)
		Finally
			' Drops the calculator so no reference to the previous person's calculator survives
			' into the next iteration.
			computeCredits = Nothing
		End Try
	End Sub

	Private Sub PrintECInternalAll(ByVal IDPers As Integer)
		Try
			Dim cTipoOrd = FpcConfig.GetCodTipoOrdine(connection, False, Nothing)
			' Nothing is passed as the cache here; the job's cache is assigned to the calculator
			' on the next lines, before ContinueToOuting is read.
			computeCredits = clsECOutCreator.Instance.CreateECOut(cTipoOrd, currentTask, connection, connTempDB, IDPers, dateFrom, dateTo, IDVincoloGruppoAnni, askingForm, Nothing, IDRegolamento)
			computeCredits.PrintEnteApp = PrintOrdApp
			computeCredits.VerificaFineGruppoPeriodi = VerificaFineGruppoPeriodi
			computeCredits.cacheCredits = cacheCredits
			If computeCredits.ContinueToOuting Then
				' The parameterless overloads compute and fill every section, unlike the filtered
				' path that passes ECSectionToPrint.
				computeCredits.ComputeCredits()
				'eseguo le query di inserimento effettivo
				computeCredits.CreateProcessForPrint(ISIConstants.textJobKindEC(currentTask) & " " & extraInfoJobDescription, currentTask, IDProcess)
				computeCredits.FillAllDataDTable()
				computeCredits.FlushAllDataDTable()
			End If
			' Records this person's ContinueToOuting for the job-manager decision made by the
			' caller.
			continueOut.Add(computeCredits.ContinueToOuting)
		Catch ex As Exception
			If currentTask = ISIConstants.enJobKind.eSinglePrintEC Then
				startJobManager = False
			End If
			ErrorLog.Log(ex, False, "", True, True)
		Finally
			computeCredits = Nothing
		End Try
	End Sub

End Class
