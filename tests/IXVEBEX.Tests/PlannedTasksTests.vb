''' <summary>
''' The library's planned tasks on the training database (its PlannedTasks 1-3). clsAdminPlannedTasks is a singleton
''' that keeps the first connection, so the tests of this class share one database; its runs write their logs in the
''' working folder, a temporary one here.
''' </summary>
Public Class PlannedTasksTests
    Implements IClassFixture(Of TrainingDatabase), IDisposable

    Private ReadOnly db As TrainingDatabase
    Private ReadOnly folder As String = Environment.CurrentDirectory

    Public Sub New(ByVal db As TrainingDatabase)
        Me.db = db
        g.dbPath = Path.Combine(Path.GetTempPath(), "tasks-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(g.dbPath)
        Environment.CurrentDirectory = g.dbPath
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = folder
        Directory.Delete(g.dbPath, True)
    End Sub

    <Fact>
    Public Sub BackgroundRun_IsRecorded_AndItsFailureToo()
        Dim tasks = clsAdminPlannedTasks.Intance(db.Connection)
        tasks.taskType = PlannedTasksType.AdmBLISIAggiornaFPCeDBeSitoPoiEsci
        Dim failure As String = Nothing
        tasks.ExecuteBackgroundPlannedTask(failure)
        Dim run = DataUtils.LoadDataTable(db.Connection, "SELECT * FROM PlannedTaskPerformed ORDER BY IDPlannedTaskPerformed DESC").Rows(0)
        Assert.Equal(1, run("IDPlannedTask"))
        Assert.Equal(Today, run("DateExecution"))
        Assert.False(CBool(run("FlgExecutionFailure")))
        SQLUtils.ExecSqlCommand(failure, db.Connection)
        Assert.True(CBool(SQLUtils.ExecSqlScalar("SELECT FlgExecutionFailure FROM PlannedTaskPerformed WHERE IDPlannedTaskPerformed = " & run("IDPlannedTaskPerformed"), db.Connection)))
    End Sub
End Class
