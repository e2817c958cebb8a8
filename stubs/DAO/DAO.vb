' Stand-in for DAO (the Jet engine's COM object model): the members the program calls, on the Jet stand-in's
' OleDbConnection, so the SQL (cross-database SELECT INTO and INSERT included) runs on SQLite as Jet SQL.

Public Enum RecordsetTypeEnum
    dbOpenTable = 1
    dbOpenDynaset = 2
    dbOpenSnapshot = 4
End Enum

Public Class DBEngine
    ''' <summary>Opens the database file; Connect is Jet's ";pwd=..." string, accepted and not checked.</summary>
    Public Function OpenDatabase(ByVal Name As String, ByVal Exclusive As Object, ByVal [ReadOnly] As Object, ByVal Connect As Object) As Database
        Return New Database(Name)
    End Function
End Class

Public Class DBEngineClass
    Inherits DBEngine
End Class

Public Class Database
    Friend ReadOnly Connection As OleDbConnection

    Friend Sub New(ByVal path As String)
        Connection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path)
        Connection.Open()
    End Sub

    Public Sub Execute(ByVal Query As String)
        Using cmd As New OleDbCommand(Query, Connection)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function OpenRecordset(ByVal Name As String, ByVal Type As Object) As Recordset
        Dim rows As New DataTable
        Using da As New OleDbDataAdapter(Name, Connection)
            da.Fill(rows)
        End Using
        Return New Recordset(rows)
    End Function

    Public ReadOnly Property TableDefs As TableDefs
        Get
            Return New TableDefs(Me)
        End Get
    End Property

    Public Sub Close()
        Connection.Close()
    End Sub
End Class

Public Class TableDefs
    Private ReadOnly db As Database

    Friend Sub New(ByVal db As Database)
        Me.db = db
    End Sub

    Public Sub Delete(ByVal Name As String)
        db.Execute("DROP TABLE [" & Name & "]")
    End Sub
End Class

''' <summary>A snapshot: the rows read when it was opened, positioned on the first.</summary>
Public Class Recordset
    Private ReadOnly rows As DataTable

    Friend Sub New(ByVal rows As DataTable)
        Me.rows = rows
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return rows.Rows.Count = 0
        End Get
    End Property

    Public Sub Close()
        rows.Clear()
    End Sub
End Class
