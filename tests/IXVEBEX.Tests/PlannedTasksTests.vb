''' <summary>
''' The library's planned tasks on the training database (its PlannedTasks 1-3), with the stand-ins of Windows' task
''' scheduler (on PATH, see .ci/run), the launcher and the portal (beside the tests, g.exePath). clsAdminPlannedTasks is
''' a singleton that keeps the first connection and the log folder under the first g.dbPath, so the tests of this class
''' share one database and one temporary g.dbPath, emptied after each test.
''' </summary>
Public Class PlannedTasksTests
    Implements IClassFixture(Of TrainingDatabase), IDisposable

    Private ReadOnly db As TrainingDatabase
    ''' <summary>
    ''' The folder is shared by every test of the class because the singleton keeps the first
    ''' g.dbPath. It ends with a separator because paths are built with &amp; rather than
    ''' Path.Combine.
    ''' </summary>
    Private Shared ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "tasks-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly logs As String = folder & "_AdmPlannedTasksLogs"

    ''' <summary>
    ''' xUnit builds a new instance for each test. The constructor therefore sets g.dbPath again and
    ''' recreates the log folder that the previous Dispose removed.
    ''' </summary>
    Public Sub New(ByVal db As TrainingDatabase)
        Me.db = db
        g.dbPath = folder
        Directory.CreateDirectory(logs)
        ' g.exePath is the folder of the test assembly with a trailing separator, so that file
        ' names can be appended directly.
        g.exePath = Path.GetDirectoryName(GetType(TrainingDatabase).Assembly.Location) & Path.DirectorySeparatorChar
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The deletion is recursive, so the next test starts with an empty log folder. This is why
        ' Single can find exactly one log file.
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Whether the log file gets the text within 10 seconds (a program started is not waited for).</summary>
    Friend Shared Function Logged(ByVal file As String, ByVal text As String) As Boolean
        For i As Integer = 1 To 100
            ' The file may not exist yet because the started program is not awaited. Each failed
            ' check sleeps 100 ms, for up to 100 checks.
            If IO.File.Exists(file) AndAlso IO.File.ReadAllText(file).Contains(text) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    <Fact>
    Public Sub WeeklyTask_CreatedIsFound_DeletedIsGone()
        ' A unique task name keeps repeated runs from finding or deleting a task left by another
        ' run.
        Dim name = "Prova_" & Guid.NewGuid.ToString("N")
        ' Mon and Fri are flagged with runOnlyOnce false, which makes a repeating weekly task. The
        ' JSON fields are strings apart from the booleans.
        Dim task = "{""taskName"": """ & name & """, ""userName"": ""utente"", ""userPassword"": ""segreta"", ""pathTargetAppToExecute"": ""AdmBL.exe"", " &
                   """dateToStart"": ""18/12/2026"", ""timeToStart"": ""22:30"", ""runOnlyOnce"": false, ""flgExecTaskMon"": true, ""flgExecTaskFri"": true}"
        Dim message As String = Nothing
        ' The message is filled by reference with the output of each call.
        Assert.True(CreateNewPlannedTask(task, message))
        Assert.Contains("SUCCESS", message)
        Assert.True(QueryPlannedTaskByName(name, message))
        Assert.Contains(name, message)
        Assert.True(DeletePlannedTaskByName(name, message))
        ' Once the task is deleted, the query returns False and its message carries the error text
        ' for a task that cannot be found.
        Assert.False(QueryPlannedTaskByName(name, message))
        Assert.Contains("ERROR: The system cannot find the file specified.", message)
    End Sub

    <Fact>
    Public Sub BackgroundRun_IsRecorded_AndItsFailureToo()
        ' Intance returns the shared instance. Setting taskType picks which of the training
        ' database's planned tasks runs next.
        Dim tasks = clsAdminPlannedTasks.Intance(db.Connection)
        tasks.taskType = PlannedTasksType.AdmBLISIAggiornaFPCeDBeSitoPoiEsci
        Dim failure As String = Nothing
        ' On success the call also hands back, in failure, an SQL statement. Running that
        ' statement later marks the same execution as failed.
        Assert.True(tasks.ExecuteBackgroundPlannedTask(failure))
        ' Rows are sorted newest first, so row 0 is the run just recorded.
        Dim run = DataUtils.LoadDataTable(db.Connection, "SELECT * FROM PlannedTaskPerformed ORDER BY IDPlannedTaskPerformed DESC").Rows(0)
        Assert.Equal(1, run("IDPlannedTask"))
        Assert.Equal(Today, run("DateExecution"))
        Assert.False(CBool(run("FlgExecutionFailure")))
        ' Single throws unless exactly one log was written in the folder that Dispose emptied
        ' after the last test.
        Assert.Contains("Viene eseguito", File.ReadAllText(Directory.GetFiles(logs).Single()))
        SQLUtils.ExecSqlCommand(failure, db.Connection)
        Assert.True(CBool(SQLUtils.ExecSqlScalar("SELECT FlgExecutionFailure FROM PlannedTaskPerformed WHERE IDPlannedTaskPerformed = " & run("IDPlannedTaskPerformed"), db.Connection)))
    End Sub

    <Fact>
    Public Sub BackgroundRuns_AreRecorded_StartTheLauncher_AndUpdateThePortal()
        ' The old launcher log is removed so Logged can only match text written by this test.
        File.Delete(g.exePath & "LauncherPlus.log")
        ' Errors are logged inside the temporary folder, so the portal messages can be read there
        ' and are deleted with it.
        ErrorLog.AddLogFile(g.dbPath & "errors.log")
        Dim tasks = clsAdminPlannedTasks.Intance(db.Connection)
        For Each type In {PlannedTasksType.AdmBLISIAggiornaFPCeDBeSitoPoiEsci, PlannedTasksType.AdmBLISIAggiornaDbEsitoPoiEsci, PlannedTasksType.AdmBLISIAggiornaDBeSitoPoiEsciAncheInISI}
            tasks.taskType = type
            Assert.True(tasks.ExecuteBackgroundPlannedTask(Nothing))
        Next
        ' The three runs are recorded in loop order, so the newest three IDPlannedTask values,
        ' read newest first, must be 3, 2, 1.
        Assert.Equal({3, 2, 1}, DataUtils.LoadDataTable(db.Connection, "SELECT TOP 3 IDPlannedTask FROM PlannedTaskPerformed ORDER BY IDPlannedTaskPerformed DESC").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
        ' Logged polls because the launcher is started without waiting for it.
        Assert.True(Logged(g.exePath & "LauncherPlus.log", "NonAvviareNulla, 1, CompattaDbSilent"))
        Assert.True(Logged(g.exePath & "LauncherPlus.log", "FormazioneProfessionale.exe, 1, AggiornaDbEsitoPoiEsci"))
        ' One run asks for the portal update with AncheInISI True and another with False. Both
        ' lines must be in the error log.
        Assert.Contains("Portale: aggiornamento globale richiesto, pAggiornaAncheInISI = True", File.ReadAllText(g.dbPath & "errors.log"))
        Assert.Contains("Portale: aggiornamento globale richiesto, pAggiornaAncheInISI = False", File.ReadAllText(g.dbPath & "errors.log"))
    End Sub
End Class
