Imports System.Data.OleDb
Imports Mono.Data.Sqlite

''' <summary>A fresh AlboDb (stubs/AlboDb/AlboDb.sql with its sample training data) in a file of its own, opened
''' through the Jet stand-in as the library's callers open it.</summary>
Public Class AlboDbFile
    Implements IDisposable

    Public ReadOnly FileName As String = Path.Combine(Path.GetTempPath(), "albo-" & Guid.NewGuid.ToString("N") & ".mdb")
    Public ReadOnly Connection As OleDbConnection

    Public Sub New()
        ErrorLog.ShowDialogs = False
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.."))
        Using conn As New SqliteConnection("Data Source=" & FileName)
            conn.Open()
            Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(root, "stubs/AlboDb/AlboDb.sql")), conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Connection = DataUtils.CreateNewOleDbConnectionMDB(FileName)
    End Sub

    ''' <summary>Runs a Jet statement whose values are given as parameters, in order.</summary>
    Public Sub Exec(ByVal sql As String, ParamArray values() As Object)
        Using cmd As New OleDbCommand(sql, Connection)
            For Each v In values
                cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, v)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DataUtils.CloseAndDisposeOleDbConnection(Connection)
        File.Delete(FileName)
    End Sub
End Class
