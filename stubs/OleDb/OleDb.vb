' Stand-in for System.Data.OleDb with the Microsoft Jet 4.0 provider: the types and members the code calls, on
' Mono.Data.Sqlite. The file named by the connection string's Data Source is an SQLite database; the SQL is Jet's and
' is rewritten by JetSql before it runs. Connection strings whose Extended Properties say Excel open a workbook
' (ExcelWorkbook, through NPOI) instead. The Jet database password is accepted and not checked.
Imports System.ComponentModel
Imports System.IO

Namespace System.Data.OleDb

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        BSTR = 8
        [Boolean] = 11
        [Variant] = 12
        [Decimal] = 14
        TinyInt = 16
        BigInt = 20
        Guid = 72
        Binary = 128
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBDate = 133
        DBTimeStamp = 135
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
        VarBinary = 204
        LongVarBinary = 205
    End Enum

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection
        Implements ICloneable

        Private _connectionString As String = ""
        Private _state As ConnectionState = ConnectionState.Closed
        Private ReadOnly attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Sqlite As SqliteConnection
        Friend Excel As ExcelWorkbook

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                If _state <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is open.")
                _connectionString = If(value, "")
            End Set
        End Property

        Private Function Setting(ByVal key As String) As String
            Dim builder As New DbConnectionStringBuilder With {.ConnectionString = _connectionString}
            Dim value As Object = Nothing
            Return If(builder.TryGetValue(key, value), CStr(value), "")
        End Function

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Setting("Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' The version string is fixed and is returned whether or not the connection is open. The
        ''' real OleDbConnection asks the provider for it and throws InvalidOperationException while
        ''' the connection is closed.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Public Overrides Sub Open()
            If _state = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim path As String = LocalPath(DataSource)
            If Setting("Extended Properties").StartsWith("Excel", StringComparison.OrdinalIgnoreCase) Then
                Excel = New ExcelWorkbook(path, Not Setting("Extended Properties").ToUpperInvariant().Contains("HDR=NO"))
                Sqlite = Excel.Connection
            Else
                If Not File.Exists(path) Then Throw New FileNotFoundException("Impossibile trovare il file '" & path & "'.", path)
                JetSql.RegisterFunctions()
                Sqlite = New SqliteConnection("Data Source=" & path & ";Version=3;")
                Sqlite.Open()
            End If
            attached.Clear()
            _state = ConnectionState.Open
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _state = ConnectionState.Closed Then Return
            If Excel IsNot Nothing Then Excel.Close() Else Sqlite.Close()
            Sqlite = Nothing
            Excel = Nothing
            _state = ConnectionState.Closed
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, OpenSqlite().BeginTransaction())
        End Function

        ''' <summary>
        ''' The isolationLevel argument is ignored here. The real OleDbConnection passes the
        ''' requested level on to the provider.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return BeginTransaction()
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbConnection(_connectionString)
        End Function

        Friend Function OpenSqlite() As SqliteConnection
            If _state <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            Return Sqlite
        End Function

        ''' <summary>A Jet file path as this machine spells it: Windows' \ separators become its own.</summary>
        Private Shared Function LocalPath(ByVal path As String) As String
            Return path.Replace("\\", "\").Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        ''' <summary>
        ''' The schema name under which another database file is attached to this connection. It is attached without file
        ''' locks (as a URI with nolock): Jet lets the process's other connections write a file that a query here, even
        ''' inside a transaction, has read, where SQLite would hold its lock on the file until the transaction ends.
        ''' </summary>
        Friend Function AttachAlias(ByVal path As String) As String
            path = LocalPath(path)
            Dim name As String = Nothing
            If Not attached.TryGetValue(path, name) Then
                name = "jetdb" & (attached.Count + 1).ToString()
                Using cmd As New SqliteCommand("ATTACH DATABASE ? AS " & name, OpenSqlite())
                    cmd.Parameters.Add(New SqliteParameter With {.Value = New Uri(IO.Path.GetFullPath(path)).AbsoluteUri & "?nolock=1"})
                    cmd.ExecuteNonQuery()
                End Using
                attached.Add(path, name)
            End If
            Return name
        End Function

        ''' <summary>Tables gives TABLE_NAME and TABLE_TYPE (TABLE, VIEW) of the user's tables and saved queries.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' Only the Tables schema is served here, and any other schema Guid throws
            ' NotSupportedException. The real OleDbConnection serves many schemas, and the real
            ' Tables rowset has more columns than the four built here. Of the restrictions, only
            ' the fourth one (the table type) filters rows in this stub; the table-name
            ' restriction is ignored, where the real provider filters on it.
            If schema <> OleDbSchemaGuid.Tables Then Throw New NotSupportedException(schema.ToString())
            Dim result As New DataTable("Tables")
            For Each name In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                result.Columns.Add(name, GetType(String))
            Next
            Using cmd As New SqliteCommand("SELECT name, upper(type) FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite_%' ORDER BY name", OpenSqlite())
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim row() As Object = {DBNull.Value, DBNull.Value, reader.GetString(0) & If(Excel IsNot Nothing, "$", ""), reader.GetString(1)}
                        If restrictions Is Nothing OrElse restrictions.Length < 4 OrElse restrictions(3) Is Nothing OrElse String.Equals(CStr(restrictions(3)), CStr(row(3)), StringComparison.OrdinalIgnoreCase) Then result.Rows.Add(row)
                    End While
                End Using
            End Using
            Return result
        End Function
    End Class

    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private ReadOnly _connection As OleDbConnection
        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(ByVal connection As OleDbConnection, ByVal inner As SqliteTransaction)
            _connection = connection
            Me.Inner = inner
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                ' This is always ReadCommitted, whatever level was asked for. The real
                ' OleDbTransaction reports the level the transaction was started with.
                Return IsolationLevel.ReadCommitted
            End Get
        End Property

        ''' <summary>
        ''' After Commit or Rollback, Connection still returns the connection in this stub. The real
        ''' OleDbTransaction returns null once the transaction has ended.
        ''' </summary>
        Public Overrides Sub Commit()
            Inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand
        Implements ICloneable

        Private ReadOnly _parameters As New OleDbParameterCollection()
        Private _commandText As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            _commandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _commandText = cmdText
            Me.Connection = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Me.New(cmdText, connection)
            Me.Transaction = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _commandText
            End Get
            Set(value As String)
                _commandText = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Public Shadows Property Connection As OleDbConnection
        Public Shadows Property Transaction As OleDbTransaction

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(value As DbConnection)
                Connection = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Transaction
            End Get
            Set(value As DbTransaction)
                Transaction = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        ''' <summary>
        ''' The body is empty, so a running command is not stopped. The real OleDbCommand tries to
        ''' cancel the execution.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' The body is empty and makes no checks. The real OleDbCommand prepares the statement on
        ''' the provider and throws InvalidOperationException when the connection is not set or not
        ''' open.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim copy As New OleDbCommand(_commandText, Connection, Transaction) With {.CommandType = CommandType, .CommandTimeout = CommandTimeout, .UpdatedRowSource = UpdatedRowSource}
            For Each p As OleDbParameter In _parameters
                copy.Parameters.Add(DirectCast(p.Clone(), OleDbParameter))
            Next
            Return copy
        End Function

        ''' <summary>The SQLite command that runs this Jet command: rewritten SQL, positional parameters.</summary>
        Private Function Build() As SqliteCommand
            If Connection Is Nothing Then Throw New InvalidOperationException("Connection property has not been initialized.")
            Dim sql As String = If(CommandType = CommandType.Text, _commandText, "SELECT * FROM [" & _commandText & "]")
            Dim cmd As SqliteCommand = Connection.OpenSqlite().CreateCommand()
            cmd.CommandText = If(Connection.Excel IsNot Nothing, Connection.Excel.Prepare(sql), JetSql.Rewrite(sql, Connection))
            cmd.CommandTimeout = CommandTimeout
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Inner
            For Each p As OleDbParameter In _parameters
                cmd.Parameters.Add(New SqliteParameter With {.Value = JetSql.ToSqlite(p.Value, p.OleDbType)})
            Next
            Return cmd
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd = Build()
                Dim n As Integer = cmd.ExecuteNonQuery()
                If Connection.Excel IsNot Nothing Then Connection.Excel.Changed = True
                Return n
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using cmd = Build()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Shadows Function ExecuteReader(Optional ByVal behavior As CommandBehavior = CommandBehavior.Default) As OleDbDataReader
            Dim cmd As SqliteCommand = Build()
            Return New OleDbDataReader(cmd.ExecuteReader(behavior), Text.RegularExpressions.Regex.IsMatch(cmd.CommandText, "\bJOIN\b", Text.RegularExpressions.RegexOptions.IgnoreCase))
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Implements ICloneable

        ''' <summary>
        ''' The type stays VarWChar/String until it is set explicitly. The real OleDbParameter
        ''' infers its type from Value when no type has been set.
        ''' </summary>
        Private _oleDbType As OleDbType = OleDbType.VarWChar
        Private _dbType As DbType = DbType.String

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal sourceColumn As String)
            Me.New(name, dataType, size)
            Me.SourceColumn = sourceColumn
        End Sub

        Public Property OleDbType As OleDbType
            Get
                Return _oleDbType
            End Get
            Set(value As OleDbType)
                _oleDbType = value
                ' Only Date, DBDate, DBTimeStamp, Boolean and Integer get a matching DbType here;
                ' every other OleDbType maps to String. For example, Double gives DbType.String in
                ' this stub, whereas the real class maps it to DbType.Double, and it maps its
                ' other types one to one as well.
                _dbType = If(value = OleDbType.Date OrElse value = OleDbType.DBDate OrElse value = OleDbType.DBTimeStamp, DbType.DateTime,
                          If(value = OleDbType.Boolean, DbType.Boolean, If(value = OleDbType.Integer, DbType.Int32, DbType.String)))
            End Set
        End Property

        Public Overrides Property DbType As DbType
            Get
                Return _dbType
            End Get
            Set(value As DbType)
                _dbType = value
                _oleDbType = If(value = DbType.DateTime OrElse value = DbType.Date, OleDbType.Date, If(value = DbType.Boolean, OleDbType.Boolean,
                             If(value = DbType.Int32, OleDbType.Integer, OleDbType.VarWChar)))
            End Set
        End Property

        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Shadows Property Precision As Byte
        Public Shadows Property Scale As Byte

        Public Overrides Sub ResetDbType()
            OleDbType = OleDbType.VarWChar
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly items As New List(Of OleDbParameter)

        ''' <summary>
        ''' Neither null nor a parameter that already belongs to another collection is rejected
        ''' here. The real OleDbParameterCollection throws ArgumentNullException for the first and
        ''' ArgumentException for the second.
        ''' </summary>
        Public Overloads Function Add(ByVal parameter As OleDbParameter) As OleDbParameter
            items.Add(parameter)
            Return parameter
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size))
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal sourceColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size, sourceColumn))
        End Function

        Public Overrides Function Add(ByVal value As Object) As Integer
            items.Add(DirectCast(value, OleDbParameter))
            Return items.Count - 1
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return items(index)
            End Get
            Set(value As OleDbParameter)
                items(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(ByVal name As String) As OleDbParameter
            Get
                ' When no parameter has this name, IndexOf gives -1, so List throws
                ' ArgumentOutOfRangeException. The real collection throws IndexOutOfRangeException
                ' instead.
                Return items(IndexOf(name))
            End Get
            Set(value As OleDbParameter)
                items(IndexOf(name)) = value
            End Set
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return items
            End Get
        End Property

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each v In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            items.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            DirectCast(items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return items.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            items.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            items.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return items(index)
        End Function

        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return items(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            items(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            items(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub
    End Class

    Public Delegate Sub OleDbRowUpdatedEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)
    Public Delegate Sub OleDbRowUpdatingEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatingEventArgs)

    Public NotInheritable Class OleDbRowUpdatedEventArgs
        Inherits RowUpdatedEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub

        Public Shadows ReadOnly Property Command As OleDbCommand
            Get
                Return DirectCast(MyBase.Command, OleDbCommand)
            End Get
        End Property
    End Class

    Public NotInheritable Class OleDbRowUpdatingEventArgs
        Inherits RowUpdatingEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Event RowUpdated As OleDbRowUpdatedEventHandler
        Public Event RowUpdating As OleDbRowUpdatingEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Me.New(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        ''' <summary>Copies the rows of an ADODB recordset (the ADODB stand-in hands them over as a list source).</summary>
        Public Overloads Function Fill(ByVal dataTable As DataTable, ByVal ADODBRecordSet As Object) As Integer
            Dim view = DirectCast(DirectCast(ADODBRecordSet, IListSource).GetList(), DataView)
            Dim rows As DataTable = view.Table.Clone()
            For Each r As DataRowView In view
                rows.ImportRow(r.Row)
            Next
            Return Fill({dataTable}, rows.CreateDataReader(), 0, 0)
        End Function

        Protected Overrides Function CreateRowUpdatedEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping) As RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Function CreateRowUpdatingEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping) As RowUpdatingEventArgs
            Return New OleDbRowUpdatingEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Sub OnRowUpdated(ByVal value As RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, DirectCast(value, OleDbRowUpdatedEventArgs))
        End Sub

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, DirectCast(value, OleDbRowUpdatingEventArgs))
        End Sub
    End Class

    Public NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
        End Sub

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Me.New()
            DataAdapter = adapter
        End Sub

        Public Shadows Property DataAdapter As OleDbDataAdapter
            Get
                Return DirectCast(MyBase.DataAdapter, OleDbDataAdapter)
            End Get
            Set(value As OleDbDataAdapter)
                MyBase.DataAdapter = value
            End Set
        End Property

        Public Shadows Function GetInsertCommand() As OleDbCommand
            Return DirectCast(MyBase.GetInsertCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetUpdateCommand() As OleDbCommand
            Return DirectCast(MyBase.GetUpdateCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetDeleteCommand() As OleDbCommand
            Return DirectCast(MyBase.GetDeleteCommand(), OleDbCommand)
        End Function

        ''' <summary>
        ''' The body is empty, so generated parameters keep the default VarWChar type. The real
        ''' OleDbCommandBuilder sets each parameter's OleDbType, precision and scale from the schema
        ''' row.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal datarow As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal.ToString()
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            Dim oleDbAdapter = DirectCast(adapter, OleDbDataAdapter)
            If adapter Is MyBase.DataAdapter Then
                RemoveHandler oleDbAdapter.RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler oleDbAdapter.RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(ByVal sender As Object, ByVal e As OleDbRowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class
End Namespace
