''' <summary>
''' Stores a database connection string, a latest-version URL, a local update-file path and the main
''' executable's path. All four are set once by the constructor and kept in private fields.
''' </summary>
Public Class UpdateManager
    Private mConnectionString As String
    Private mLatestVersionURL As String
    Private mLocalUpdateFile As String
    Private mMainApplicationExecutable As String


    Public Sub New(ByVal pDbConnectionString As String, ByVal pLatestVersionURL As String, ByVal pLocalUpdateFile As String, ByVal pMainApplicationExecutable As String)
        mConnectionString = pDbConnectionString
        mLatestVersionURL = pLatestVersionURL
        mLocalUpdateFile = pLocalUpdateFile
        mMainApplicationExecutable = pMainApplicationExecutable

    End Sub

End Class
