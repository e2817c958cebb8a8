''' <summary>
''' Base for planned-task runners. Subclasses implement ExecuteBackgroundPlannedTask, while this
''' class holds the connection, the loaded PlannedTasks row and the execution date and time that a
''' subclass fills in before recording a run. LogTaskExecutionToDB inserts a PlannedTaskPerformed
''' row from that state and returns its new id. LogTaskExecution collects messages in executioLog
''' and forwards them to LogInfo. A subclass must load dtPlannedTask and set both date and time
''' strings before calling LogTaskExecutionToDB.
''' </summary>
Public MustInherit Class clsPlannedTasks
    Protected internalConn As OleDb.OleDbConnection
    Protected ClassTypeForReminderAction As String
    Protected p_PathAndFileNameTaskToExecute As String
    Protected dtPlannedTask As DataTable
    Protected dateExecutionTask As String
    Protected timeExecutionTask As String
    ''' <summary>
    ''' Stored as ExecutionDataResult; when Nothing the column receives DBNull.
    ''' </summary>
    Protected dataFromExecutionTask() As Byte
    ''' <summary>
    ''' Holds the PlannedTaskPerformed key returned by LogTaskExecutionToDB, or -1 when the identity
    ''' query yields nothing.
    ''' </summary>
    Protected idTaskPerformed As Integer

    Protected p_uniqueNameTask As String
    Protected p_taskDescr As String
    Protected p_TaskType As PlannedTasksType
    Protected p_EseguiTaskSenzaMostrareGui As Boolean
    Protected executioLog As Text.StringBuilder

    Public ReadOnly Property pathAndFileNameTaskToExecute As String
        Get
            Return p_PathAndFileNameTaskToExecute
        End Get
    End Property
    Public Property uniqueNameTask() As String
        Get
            Return Me.p_uniqueNameTask
        End Get
        Set(ByVal value As String)
            Me.p_uniqueNameTask = value
        End Set
    End Property
    Public Property taskDescr() As String
        Get
            Return Me.p_taskDescr
        End Get
        Set(ByVal value As String)
            Me.p_taskDescr = value
        End Set
    End Property
    Public Property taskType() As PlannedTasksType
        Get
            Return Me.p_TaskType
        End Get
        Set(ByVal value As PlannedTasksType)
            Me.p_TaskType = value
        End Set
    End Property
    Public Property EseguiTaskSenzaMostrareGui() As Boolean
        Get
            Return Me.p_EseguiTaskSenzaMostrareGui
        End Get
        Set(ByVal value As Boolean)
            Me.p_EseguiTaskSenzaMostrareGui = value
        End Set
    End Property

    Public MustOverride Function ExecuteBackgroundPlannedTask(ByRef parSetExecutionFailure As String) As Boolean

    ''' <summary>
    ''' Takes the date part of StartDatePlannedTask and the time part of StartTimePlannedTask,
    ''' formats both as text, joins them and parses the result back, all under the current culture.
    ''' On any error it logs the exception and returns Nothing rather than a partial list.
    ''' </summary>
    Public Function GetAllStartDateTimePlannedTasks() As List(Of Date)
        Try

            Dim strSQL As String
            Dim allDateTime As List(Of Date)
            strSQL = String.Empty
            strSQL = "SELECT [PlannedTasks].[IDPlannedTask], [PlannedTasks].[StartDatePlannedTask], [PlannedTasks].[StartTimePlannedTask] FROM [PlannedTasks]"

            Dim currentTasksPlanned As New DataTable

            currentTasksPlanned = LoadDataTable(Me.internalConn, strSQL, Nothing, Nothing, Nothing)

            allDateTime = New List(Of DateTime)

            For Each row As DataRow In currentTasksPlanned.Rows
                allDateTime.Add(CDate(CDate(row("StartDatePlannedTask")).ToShortDateString & " " & CDate(row("StartTimePlannedTask")).ToLongTimeString))

            Next

            Return allDateTime

        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts one PlannedTaskPerformed row for the first row of dtPlannedTask and returns the new
    ''' key. It needs dtPlannedTask to have at least one row and both date strings to be parseable
    ''' by CDate.
    ''' </summary>
    Public Overridable Function LogTaskExecutionToDB(ByVal parExecutionLog As String) As Integer

        Dim strSQL As String

        strSQL = "INSERT INTO [PlannedTaskPerformed] ([IDPlannedTask], [DateExecution], [TimeExecution], [ExecutionLog], [ExecutionDataResult]) " & _
                    "VALUES (@IDPlannedTask, @DateExecution, @TimeExecution, @ExecutionLog, @ExecutionDataResult)"
        Using cmd As New OleDb.OleDbCommand(strSQL)

            cmd.Connection = Me.internalConn

            ' OleDb binds parameters by position, not by name, so these Add calls must stay in the
            ' same order as the VALUES list.
            cmd.Parameters.AddWithValue("@IDPlannedTask", Me.dtPlannedTask.Rows(0)("IDPlannedTask")).OleDbType = OleDb.OleDbType.Integer
            cmd.Parameters.AddWithValue("@DateExecution", CDate(Me.dateExecutionTask)).OleDbType = OleDb.OleDbType.Date
            cmd.Parameters.AddWithValue("@TimeExecution", CDate(Me.timeExecutionTask)).OleDbType = OleDb.OleDbType.Date
            cmd.Parameters.AddWithValue("@ExecutionLog", parExecutionLog).OleDbType = OleDb.OleDbType.VarChar
            cmd.Parameters.AddWithValue("@ExecutionDataResult", IIf(IsNothing(Me.dataFromExecutionTask), DBNull.Value, Me.dataFromExecutionTask)).OleDbType = OleDb.OleDbType.VarBinary

            cmd.ExecuteNonQuery()

        End Using

        ' @@IDENTITY gives the last identity created on this connection, so it must run on the
        ' same connection straight after the insert.
        Return NullToInteger(SQLUtils.ExecSqlScalar("SELECT @@IDENTITY", Me.internalConn, -1, Nothing, False, True), -1)

    End Function
    ''' <summary>
    ''' Keeps the full line in executioLog but sends LogInfo a copy without a leading bracketed
    ''' stamp.
    ''' </summary>
    Public Overridable Sub LogTaskExecution(ByVal parInfoToLog As String)
        Me.executioLog.AppendLine(parInfoToLog)

        Dim infoToLogWithoutSeconds As String = String.Empty

        If parInfoToLog.StartsWith("[") Then
            ' Everything up to and including the first "]" is dropped, so "[stamp] - Start"
            ' becomes " - Start".
            infoToLogWithoutSeconds = parInfoToLog.Substring(parInfoToLog.IndexOf("]") + 1)
        Else
            infoToLogWithoutSeconds = parInfoToLog
        End If

        LogInfo(infoToLogWithoutSeconds)

    End Sub

End Class
