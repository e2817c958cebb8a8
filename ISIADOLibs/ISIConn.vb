Imports System.Data.Common
Imports IXVEBEX

''' <summary>
''' A database connection of the application: it keeps one OleDbConnection (opened on demand and, with the
''' EntireApplication policy, kept open), runs commands with a chosen exception behaviour and creates adapters.
''' </summary>
Public Class ISIConn
    ''' <summary>
    ''' The constructor stores the type only in ConnectionType and builds an OleDbConnection for
    ''' every value, so DAO and SQLAzure still go through OLE DB; dbcOLEDB is the same value as
    ''' OLEDb.
    ''' </summary>
    Public Enum enConnectionType
        OLEDb
        DAO
        SQLAzure
        dbcOLEDB = OLEDb
    End Enum

    Public Enum enConnectionPolicy
        EntireApplication
    End Enum

    Public Enum enUpdatePolicy
        immediate
    End Enum

    ''' <summary>What a failing command does: throw, log and show, or log only (also handing the exception back).</summary>
    Public Enum enDBExceptionBehavior
        ThrowException
        LogAndShow
        IgnoreException
        dbeReturnExceptionObject
        dbeRaiseException = ThrowException
        dbeDontRaiseException = IgnoreException
        ThrowNoException = IgnoreException
    End Enum

    ''' <summary>
    ''' result stays Nothing when the command fails. exception is set on failure, but the caller
    ''' sees it only when the behaviour does not rethrow.
    ''' </summary>
    Public Class scalarResult
        Public result As Object
        Public exception As Exception
    End Class

    ''' <summary>An adapter over a DataTable and its SELECT: Fill reads the rows, inside the given transaction or none.</summary>
    Public Class ISIDataAdapter
        Protected ReadOnly table As DataTable
        Protected ReadOnly adapter As OleDbDataAdapter
        Private ReadOnly fillSchema As Boolean

        Public Sub New(ByVal conn As ISIConn, ByVal table As DataTable, ByVal sql As String, ByVal fillSchema As Boolean)
            Me.table = table
            Me.fillSchema = fillSchema
            ' Reading getConnection opens a closed connection here, so building an adapter already
            ' needs a reachable database.
            adapter = New OleDbDataAdapter(New OleDbCommand(sql, conn.getConnection) With {.CommandTimeout = conn.timeout})
        End Sub

        Public Sub Fill(ByVal trans As IDbTransaction)
            ' Nothing clears any earlier transaction. DirectCast accepts only an OleDbTransaction,
            ' so any other IDbTransaction throws InvalidCastException.
            adapter.SelectCommand.Transaction = DirectCast(trans, OleDbTransaction)
            ' FillSchema runs before Fill so the table takes its columns, types and key from the
            ' source before rows arrive.
            If fillSchema Then adapter.FillSchema(table, SchemaType.Source)
            adapter.Fill(table)
        End Sub
    End Class

    ''' <summary>
    ''' Registry of instances opened through OpenConnection, shared by all threads and always
    ''' locked. CloseOpenDbConnectionFORCED closes what it holds.
    ''' </summary>
    Private Shared ReadOnly openConnections As New List(Of ISIConn)

    Private ReadOnly connection As OleDbConnection
    Private ReadOnly timeout As Integer
    Public ReadOnly Property ConnectionType As enConnectionType

    Public Sub New(ByVal type As enConnectionType, ByVal policy As enConnectionPolicy, ByVal connectionString As String, ByVal updatePolicy As enUpdatePolicy, ByVal timeout As Integer)
        ConnectionType = type
        Me.timeout = timeout
        connection = New OleDbConnection(connectionString)
    End Sub

    ''' <summary>The connection, opened if it was closed.</summary>
    Public ReadOnly Property getConnection As OleDbConnection
        Get
            ' Only Closed triggers an open; an Open or Broken connection is returned as it is.
            If connection.State = ConnectionState.Closed Then OpenConnection()
            Return connection
        End Get
    End Property

    Public ReadOnly Property getOleDbConnection As OleDbConnection
        Get
            Return getConnection
        End Get
    End Property

    Public Sub OpenConnection(Optional ByVal behavior As enDBExceptionBehavior = enDBExceptionBehavior.ThrowException)
        Try
            ' A second call on an open connection returns early, so an instance is registered
            ' once.
            If connection.State <> ConnectionState.Closed Then Return
            connection.Open()
            SyncLock openConnections
                openConnections.Add(Me)
            End SyncLock
        Catch ex As Exception
            ' With ThrowException this rethrows; otherwise the connection stays closed and
            ' unregistered.
            Handle(ex, behavior, "OpenConnection", Nothing)
        End Try
    End Sub

    Public Sub CloseConnection()
        connection.Close()
        SyncLock openConnections
            ' Removing an instance that is not registered does nothing, so closing twice is
            ' harmless.
            openConnections.Remove(Me)
        End SyncLock
    End Sub

    ''' <summary>Closes every connection the application holds open, after pDelayMs milliseconds.</summary>
    Public Shared Sub CloseOpenDbConnectionFORCED(ByVal pDelayMs As Integer)
        ' The delay blocks the calling thread.
        Threading.Thread.Sleep(pDelayMs)
        Dim all As ISIConn()
        SyncLock openConnections
            ' A copy is taken because each CloseConnection removes its entry, and changing the
            ' list while iterating it would throw.
            all = openConnections.ToArray()
        End SyncLock
        For Each c In all
            c.CloseConnection()
        Next
    End Sub

    Public Function ApriTransazione() As IDbTransaction
        ' OLE DB rejects commands on this connection that do not carry the pending transaction, so
        ' pass it to every call until commit or rollback.
        Return getConnection.BeginTransaction()
    End Function

    ''' <summary>An adapter filling table; a table not yet created (Nothing) is created here for the caller.</summary>
    Public Function CreateISIDataAdapter(ByRef table As DataTable, ByVal sql As String, ByVal fillSchema As Boolean) As ISIDA.ISIDA
        ' table is ByRef, so the caller's variable receives the table created here and later
        ' filled.
        If table Is Nothing Then table = New DataTable
        Return New ISIDA.ISIDA(Me, table, sql, fillSchema)
    End Function

    Private Function NewCommand(ByVal sql As String, ByVal trans As IDbTransaction) As OleDbCommand
        Return New OleDbCommand(sql, getConnection, DirectCast(trans, OleDbTransaction)) With {.CommandTimeout = timeout}
    End Function

    Public Function ISIExecuteScalar(ByVal sql As String, Optional ByVal behavior As enDBExceptionBehavior = enDBExceptionBehavior.ThrowException, Optional ByVal trans As IDbTransaction = Nothing) As scalarResult
        Dim r As New scalarResult
        Try
            Using cmd = NewCommand(sql, trans)
                ' ExecuteScalar gives Nothing when no row returns and DBNull when the first column
                ' is NULL.
                r.result = cmd.ExecuteScalar()
            End Using
        Catch ex As Exception
            r.exception = ex
            ' With ThrowException, Handle rethrows and r is never returned.
            Handle(ex, behavior, "ISIExecuteScalar", sql)
        End Try
        Return r
    End Function

    ''' <summary>Runs the statement; with pKeepConnectionOpen False and no transaction the connection is closed afterwards.</summary>
    Public Function ISIExecuteNonQuery(ByVal sql As String, Optional ByVal behavior As enDBExceptionBehavior = enDBExceptionBehavior.ThrowException, Optional ByVal pKeepConnectionOpen As Boolean = True, Optional ByVal trans As IDbTransaction = Nothing) As Integer
        Try
            Using cmd = NewCommand(sql, trans)
                Return cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Handle(ex, behavior, "ISIExecuteNonQuery", sql)
            ' -1 is returned only for the behaviours that do not rethrow.
            Return -1
        Finally
            ' This runs on success and failure. It skips closing inside a transaction, because
            ' closing the connection would end that transaction.
            If Not pKeepConnectionOpen AndAlso trans Is Nothing Then CloseConnection()
        End Try
    End Function

    Private Shared Sub Handle(ByVal ex As Exception, ByVal behavior As enDBExceptionBehavior, ByVal title As String, ByVal sql As String)
        ' The last argument shows the error only for LogAndShow; with no SQL the detail reads just
        ' "SQL=".
        ErrorLog.Log(title, ex, False, "SQL=" & sql, True, behavior = enDBExceptionBehavior.LogAndShow)
        If behavior = enDBExceptionBehavior.ThrowException Then Throw ex
    End Sub
End Class
