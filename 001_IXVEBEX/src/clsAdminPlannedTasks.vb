''' <summary>
''' Runs administrative planned tasks and is held as one shared instance per process.
''' ExecuteBackgroundPlannedTask loads the task's PlannedTasks row by unique name or by type, stamps
''' the execution date and time, then picks a task method by type. Each task method opens a
''' timestamped log file, records its run with LogTaskExecutionToDB, starts an external
''' LauncherPlus.exe process and closes the file in Finally. LogTaskExecution is overridden to write
''' only to that file, so messages are kept only while a task method has its writer open.
''' </summary>
Public Class clsAdminPlannedTasks
    Inherits clsPlannedTasks

#Region "properties"
    ''' <summary>
    ''' Folder under g.dbPath that receives the per-run log files; InitLogsSection sets it once when
    ''' the instance is built.
    ''' </summary>
    Private completePathLogFiles As String
    Private logFileName As String
    ''' <summary>
    ''' Not Nothing only while a task method runs; LogTaskExecution checks it before writing.
    ''' </summary>
    Private logStreamWriter As IO.StreamWriter


#Region "ctor SINGLETON"
    ''' <summary>
    ''' Created on the first read of Intance and reused for every later read.
    ''' </summary>
    Private Shared _instance As clsAdminPlannedTasks


    Private Sub New(ByVal conn As OleDb.OleDbConnection)


        Init(conn)

    End Sub

    ''' <summary>
    ''' The conn argument matters only on the first call; later calls return the existing instance,
    ''' still bound to the first connection, whatever is passed.
    ''' </summary>
    Public Shared ReadOnly Property Intance(ByVal conn As OleDb.OleDbConnection) As clsAdminPlannedTasks
        Get
            If IsNothing(_instance) Then
                _instance = New clsAdminPlannedTasks(conn)
            End If
            Return _instance
        End Get

    End Property
    ''' <summary>
    ''' The empty unique name makes ExecuteBackgroundPlannedTask look tasks up by type until a
    ''' caller sets a name.
    ''' </summary>
    Private Sub Init(ByVal conn As OleDb.OleDbConnection)
        internalConn = conn
        ' Exposed to callers through pathAndFileNameTaskToExecute; nothing in this class runs it.
        Me.p_PathAndFileNameTaskToExecute = "C:\Windows\System32\schtasks.exe"
        Me.uniqueNameTask = String.Empty

        InitLogsSection()
        executioLog = New Text.StringBuilder

    End Sub

#End Region
#End Region

    ''' <summary>
    ''' CreateDirectory also creates any missing parent folders, so only the Exists check decides
    ''' whether anything is created.
    ''' </summary>
    Private Sub InitLogsSection()
        completePathLogFiles = g.dbPath & "\_AdmPlannedTasksLogs"

        If Not IO.Directory.Exists(completePathLogFiles) Then
            IO.Directory.CreateDirectory(completePathLogFiles)
        End If
    End Sub

    ''' <summary>
    ''' Returns True with no work when p_TaskType holds the enum's zero value. Returns False when no
    ''' PlannedTasks row matches or on any exception. Otherwise it returns the task method's result.
    ''' parSetExecutionFailure gets an UPDATE for the caller to flag the recorded run as failed, and
    ''' it is set only on the path that reaches the dispatch.
    ''' </summary>
    Public Overrides Function ExecuteBackgroundPlannedTask(ByRef parSetExecutionFailure As String) As Boolean
        Dim retValue As Boolean

        Try

            ' Comparing an enum to Nothing compares it to its zero value.
            If Me.p_TaskType = Nothing Then
                Return True
            End If

            ' No log file is open yet, so the overridden LogTaskExecution writes nothing for these
            ' calls.
            Me.LogTaskExecution("---------------------Operazioni-Pianificate-(BEGIN)----------------------------")
            Me.LogTaskExecution("[" & Now.ToString & "] - Inizio esecuzione operazione " & Me.p_TaskType.ToString)

            Me.LogTaskExecution("[" & Now.ToString & "] - caricamento info operazione " & Me.p_TaskType.ToString & " da db")
            Me.dtPlannedTask = Nothing
            Me.dtPlannedTask = New DataTable

            ' A non-blank unique name selects the named row through a bound parameter. Otherwise
            ' every row of the task type is loaded, and LogTaskExecutionToDB later uses only the
            ' first.
            If Not Me.uniqueNameTask.Trim.Equals(String.Empty) Then
                Dim nameParameters As New List(Of OleDb.OleDbParameter)
                nameParameters.Add(New OleDb.OleDbParameter("@PlannedTaskName", Me.uniqueNameTask))
                Me.dtPlannedTask = LoadDataTable(Me.internalConn, "SELECT [PlannedTasks].* FROM [PlannedTasks] WHERE ([PlannedTasks].[PlannedTaskName] = ?)", Nothing, Nothing, nameParameters)

                If IsNothing(Me.dtPlannedTask) OrElse Me.dtPlannedTask.Rows.Count = 0 Then
                    Me.LogTaskExecution("[" & Now.ToString & "] - nessuna info recuperata per l'operazione - impossibile eseguire " & Me.p_TaskType.ToString)
                    Return False
                End If
            Else

                Me.dtPlannedTask = LoadDataTable(Me.internalConn, "SELECT [PlannedTasks].* FROM [PlannedTasks] WHERE ([PlannedTasks].[PlannedTaskType] ='" & Me.p_TaskType.ToString & "')", Nothing, Nothing, Nothing)

                If IsNothing(Me.dtPlannedTask) OrElse Me.dtPlannedTask.Rows.Count = 0 Then
                    Me.LogTaskExecution("[" & Now.ToString & "] - nessuna info recuperata per l'operazione - impossibile eseguire " & Me.p_TaskType.ToString)
                    Return False
                End If
            End If


            ' These strings and dtPlannedTask must be in place before the task method runs,
            ' because LogTaskExecutionToDB reads row 0's IDPlannedTask and parses these strings
            ' back with CDate.
            Me.dateExecutionTask = Now.ToShortDateString
            Me.timeExecutionTask = Now.ToShortTimeString
            Me.ClassTypeForReminderAction = String.Empty

            ' Two types share the portal-update method. For a type not listed here, retValue stays False.
            ' A task method that fails before it records its run leaves the id at 0, which flags no run.
            Me.idTaskPerformed = 0
            Select Case Me.p_TaskType

                Case PlannedTasksType.AdmBLISIAggiornaDbEsitoPoiEsci

                    retValue = Me.ExecuteBackground_AggiornaDbEsitoPoiEsci(Me.executioLog)

                Case PlannedTasksType.AdmBLISIAggiornaDBeSitoPoiEsciAncheInISI

                    retValue = Me.ExecuteBackground_AggiornaDbEsitoPoiEsci(Me.executioLog)

                Case PlannedTasksType.AdmBLISIAggiornaFPCeDBeSitoPoiEsci

                    retValue = Me.ExecuteBackground_AggiornaFPCeDBeSitoPoiEsci(Me.executioLog)

            End Select

            ' Built after the task method returns, so it carries the id that method recorded; an
            ' id of 57 gives a WHERE clause ending "= 57)".
            parSetExecutionFailure = "UPDATE [PlannedTaskPerformed] SET [PlannedTaskPerformed].[FlgExecutionFailure] = True WHERE ([PlannedTaskPerformed].[IDPlannedTaskPerformed] = " & Me.idTaskPerformed.ToString & ")"

            Return retValue

        Catch ex As Exception

            If Me.uniqueNameTask.Trim.Equals(String.Empty) Then
                Me.LogTaskExecution("[" & Now.ToString & "] - Riscontrati errori per l'operazione " & Me.p_TaskType.ToString & ":" & vbCrLf & ex.Message)
            Else
                Me.LogTaskExecution("[" & Now.ToString & "] - Riscontrati errori per l'operazione " & Me.p_TaskType.ToString & " - " & Me.uniqueNameTask & ":" & vbCrLf & ex.Message)
            End If

            Return False
        End Try

    End Function

#Region "operazioni pianificabili"
    ''' <summary>
    ''' Opens the log file, records the run, then starts LauncherPlus.exe with the
    ''' FormazioneProfessionale.exe arguments. True means the process was started, not that it
    ''' finished.
    ''' </summary>
    Private Function ExecuteBackground_AggiornaFPC(ByRef parExecutionlog As Text.StringBuilder) As Boolean

        Try
            Me.logFileName = String.Empty
            ' The parts are not zero-padded and the name has no extension: hour 9, minute 5,
            ' second 0 end the name with "-9-5-0". The writer opens in append mode, so two runs in
            ' the same second share one file.
            Me.logFileName = "AdmPlannedTask-" & Me.taskType.ToString & "-" & Now.Year.ToString & "-" & Now.Month.ToString & "-" & Now.Day.ToString & "-" & Now.Hour.ToString & "-" & Now.Minute.ToString & "-" & Now.Second.ToString
            Me.logStreamWriter = New IO.StreamWriter(IO.Path.Combine(completePathLogFiles, Me.logFileName), True)

            Me.LogTaskExecution("[" & Now.ToString & "] - " & Me.p_TaskType.ToString & " - Viene eseguito: LauncherPlus.exe FormazioneProfessionale.exe, 1, AggiornaDbEsitoPoiEsci")

            ' The run is recorded before the process starts, so if Process.Start throws, the row
            ' already exists, idTaskPerformed holds its id and the method returns False.
            Me.idTaskPerformed = Me.LogTaskExecutionToDB(executioLog.ToString)

            ' Process.Start returns without waiting for the launched program.
            Process.Start(g.exePath & "LauncherPlus.exe", "FormazioneProfessionale.exe, 1, AggiornaDbEsitoPoiEsci")

            Return True

        Catch ex As Exception
            Me.LogTaskExecution("[" & Now.ToString & "] - Riscontrati errori per l'operazione " & Me.p_TaskType.ToString & vbCrLf & ex.Message)
            Return False

        Finally
            ' Resetting the writer to Nothing makes later LogTaskExecution calls write nothing
            ' until the next task method opens a file.
            Me.logStreamWriter.Flush()
            Me.logStreamWriter.Close()
            Me.logStreamWriter = Nothing
        End Try

    End Function


    Private Function ExecuteBackground_AggiornaDbEsitoPoiEsci(ByRef parExecutionlog As Text.StringBuilder) As Boolean
        ' The type is resolved by assembly-qualified name at run time. Passing True makes GetType
        ' throw if the type is missing. Because this sits outside the Try, such an exception
        ' reaches the caller's Catch and no log file is opened.
        Dim objPortalMgr As IPortaleUpdateManager2 = CType(Activator.CreateInstance(Type.GetType("Portale.UpdateManager, Portale", True)), IPortaleUpdateManager2)

        Try

            Me.logFileName = String.Empty
            Me.logFileName = "AdmPlannedTask-" & Me.taskType.ToString & "-" & Now.Year.ToString & "-" & Now.Month.ToString & "-" & Now.Day.ToString & "-" & Now.Hour.ToString & "-" & Now.Minute.ToString & "-" & Now.Second.ToString
            Me.logStreamWriter = New IO.StreamWriter(IO.Path.Combine(completePathLogFiles, Me.logFileName), True)

            Me.LogTaskExecution("[" & Now.ToString & "] - " & Me.p_TaskType.ToString & " - Avvio StartGlobalAutoUpdate_OnCurrentThread")

            ' The plain type passes True and the AncheInISI type passes False; any other type
            ' calls neither overload.
            If Me.p_TaskType = PlannedTasksType.AdmBLISIAggiornaDbEsitoPoiEsci Then
                objPortalMgr.StartGlobalAutoUpdate_OnCurrentThread(True)

            ElseIf Me.p_TaskType = PlannedTasksType.AdmBLISIAggiornaDBeSitoPoiEsciAncheInISI Then
                objPortalMgr.StartGlobalAutoUpdate_OnCurrentThread(False)
            End If

            Me.LogTaskExecution("[" & Now.ToString & "] - " & Me.p_TaskType.ToString & " - Fine StartGlobalAutoUpdate_OnCurrentThread")

            Me.idTaskPerformed = Me.LogTaskExecutionToDB(executioLog.ToString)

            LogInfo("Principale - LauncherPlus.exe NonAvviareNulla, 1, CompattaDbSilent")
            ' Blocks the calling thread for ten seconds between recording the run and starting
            ' LauncherPlus.exe with the NonAvviareNulla arguments.
            Threading.Thread.Sleep(10000)
            Process.Start(g.exePath & "LauncherPlus.exe ", " NonAvviareNulla, 1, CompattaDbSilent")

            Return True

        Catch ex As Exception
            Me.LogTaskExecution("[" & Now.ToString & "] - Riscontrati errori per l'operazione " & Me.p_TaskType.ToString & " - " & Me.uniqueNameTask & ":" & vbCrLf & ex.Message)
            Return False

        Finally
            Me.logStreamWriter.Flush()
            Me.logStreamWriter.Close()
            Me.logStreamWriter = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Follows the same steps and uses the same launcher arguments as
    ''' ExecuteBackground_AggiornaFPC, with its own log file and run record.
    ''' </summary>
    Private Function ExecuteBackground_AggiornaFPCeDBeSitoPoiEsci(ByRef parExecutionlog As Text.StringBuilder) As Boolean

        Try
            Me.logFileName = String.Empty
            Me.logFileName = "AdmPlannedTask-" & Me.taskType.ToString & "-" & Now.Year.ToString & "-" & Now.Month.ToString & "-" & Now.Day.ToString & "-" & Now.Hour.ToString & "-" & Now.Minute.ToString & "-" & Now.Second.ToString
            Me.logStreamWriter = New IO.StreamWriter(IO.Path.Combine(completePathLogFiles, Me.logFileName), True)

            Me.LogTaskExecution("[" & Now.ToString & "] - " & Me.p_TaskType.ToString & " - Viene eseguito: LauncherPlus.exe FormazioneProfessionale.exe, 1, AggiornaDbEsitoPoiEsci")

            Me.idTaskPerformed = Me.LogTaskExecutionToDB(executioLog.ToString)

            Process.Start(g.exePath & "LauncherPlus.exe", "FormazioneProfessionale.exe, 1, AggiornaDbEsitoPoiEsci")

            Return True

        Catch ex As Exception
            Me.LogTaskExecution("[" & Now.ToString & "] - Riscontrati errori per l'operazione " & Me.p_TaskType.ToString & vbCrLf & ex.Message)
            Return False

        Finally
            Me.logStreamWriter.Flush()
            Me.logStreamWriter.Close()
            Me.logStreamWriter = Nothing
        End Try

    End Function


#End Region

    ''' <summary>
    ''' Unlike the base version, this sends nothing to executioLog or LogInfo; with no open writer
    ''' the message is dropped.
    ''' </summary>
    Public Overrides Sub LogTaskExecution(parInfoToLog As String)

        If Not IsNothing(Me.logStreamWriter) Then
            Me.logStreamWriter.WriteLine(parInfoToLog)
        End If

    End Sub

End Class
