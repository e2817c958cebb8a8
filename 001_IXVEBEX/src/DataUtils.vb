' Collects Shared ADO.NET helpers for OleDb and SqlClient. Most of them fill a table through a
' data adapter, derive insert, update and delete commands from a SELECT with a command builder, or
' turn tables, columns and rows into lists, hashtables or text. Every loader follows the same
' steps: open the connection if it is closed, build a select command with a one-hour timeout, run
' FillSchema and then Fill, and leave the connection open for the caller. LoadSchema followed by
' LoadData splits those steps so one adapter can be refilled, and the command-generation routines
' chain LoadSchema and SetUpStandardCommandBuilder three times on fresh temporaries. Further down,
' lookups run fixed queries on person, edition and accreditation tables, and connection helpers
' build, clone and dispose OleDb connections to database files, workbooks and folders. The only
' state kept between calls is the cache behind ColumnExist.
Option Compare Text

Imports System.IO
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text



''' <summary>
''' All members are Shared, so the class is never instantiated. Option Compare Text above makes =
''' and &lt;&gt; on strings case-insensitive throughout the class, and tests such as
''' SelectSQL4Insert = "" or the Data Source key match depend on that. String.Equals calls, as in
''' IsInternal, stay ordinal and case-sensitive.
''' </summary>
Public Class DataUtils

    'finestruttura della tabella delle DataSet su cui fare la fill
    Public Shared Function LoadSchemaAndData(ByVal DbConnection As OleDbConnection _
                                             , ByRef DestDataset As DataSet _
                                             , ByVal DestTableName As String _
                                             , ByRef UsedDataAdapter As OleDbDataAdapter _
                                             , ByVal SqlSelectCommand As String _
                                             , Optional ByVal DefaultSortingFields As String = "" _
                                             , Optional ByVal AutoInitDatasetAndDataAdapterIfNull As Boolean = False _
                                             , Optional ByVal SqlSelectCommandType As CommandType = CommandType.Text _
                                             , Optional ByVal cnTransaction As OleDbTransaction = Nothing) As DataTable

        ' Fills the named table inside DestDataset with schema and rows and returns that table.
        ' DestDataset and UsedDataAdapter are ByRef, so with AutoInitDatasetAndDataAdapterIfNull
        ' set, objects created here reach the caller. With the flag off, Nothing in either
        ' argument is not replaced, the adapter calls below fail inside this Try, and the
        ' exception leaves the method.
        Try
            If DestDataset Is Nothing Then
                If AutoInitDatasetAndDataAdapterIfNull Then
                    DestDataset = New DataSet
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDatasetAndDataAdapterIfNull Then
                    UsedDataAdapter = New OleDbDataAdapter
                End If
            End If


            ' Only a Closed connection is opened here, and the method never closes it, so the
            ' caller owns closing it. Because the connection is already open when Fill runs, the
            ' adapter leaves it open afterwards instead of opening and closing it around the fill.
            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            ' A new command is built on every call and becomes the adapter's SelectCommand,
            ' replacing any select command the caller's adapter held. CommandTimeout is in
            ' seconds, so 3600 allows one hour. When the connection has a pending local
            ' transaction, ADO.NET requires the command to carry that transaction, so
            ' cnTransaction must be it.
            Dim MyAutoSelectCmd As OleDbCommand = New OleDbCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = SqlSelectCommandType
            MyAutoSelectCmd.CommandText = SqlSelectCommand
            MyAutoSelectCmd.Transaction = cnTransaction
            MyAutoSelectCmd.CommandTimeout = 3600


            UsedDataAdapter.SelectCommand = MyAutoSelectCmd
            ' FillSchema with SchemaType.Source runs first so the table gets the source column
            ' types, primary key and constraints before rows arrive. With a key in place, a Fill
            ' into a table that already holds rows refreshes rows with matching keys instead of
            ' appending duplicates.
            UsedDataAdapter.FillSchema(DestDataset, SchemaType.Source, DestTableName)
            UsedDataAdapter.Fill(DestDataset, DestTableName)
            ' The sort applies only to the table's DefaultView, not to the order of Rows, and uses
            ' DataView syntax such as "Col1 ASC, Col2 DESC". The empty default leaves the view
            ' unsorted.
            DestDataset.Tables(DestTableName).DefaultView.Sort = DefaultSortingFields

            Return DestDataset.Tables(DestTableName)
        Catch ex As Exception
            ' The query text and arguments are logged, then the bare Throw rethrows the same
            ' exception with its original stack trace.
            ErrorLog.Log("Errore LoadSchemaAndData", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields & " " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "DestTableName=" & DestTableName & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString())
            Throw

        End Try

    End Function

    'carica i dati nella DataTable
    Public Shared Function LoadSchemaAndData(ByVal DbConnection As OleDbConnection _
                                             , ByRef DestDataTable As DataTable _
                                             , ByRef UsedDataAdapter As OleDbDataAdapter _
                                             , ByVal SqlSelectCommand As String _
                                             , Optional ByVal DefaultSortingFields As String = "" _
                                             , Optional ByVal AutoInitDatatableAndDataAdapterIfNull As Boolean = False _
                                             , Optional ByVal SqlSelectCommandType As CommandType = CommandType.Text _
                                             , Optional ByVal cnTransaction As OleDbTransaction = Nothing _
                                             , Optional ByVal pOleDbParametersArray As List(Of OleDbParameter) = Nothing) As DataTable

        ' Same flow as the DataSet overload, but it fills the given DataTable directly and can
        ' bind parameters. The OleDb LoadDataTable calls this overload with auto-init on.
        Try
            If DestDataTable Is Nothing Then
                If AutoInitDatatableAndDataAdapterIfNull Then
                    DestDataTable = New DataTable
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDatatableAndDataAdapterIfNull Then
                    UsedDataAdapter = New OleDbDataAdapter
                End If
            End If


            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If


            Dim MyAutoSelectCmd As OleDbCommand = New OleDbCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = SqlSelectCommandType
            MyAutoSelectCmd.CommandText = SqlSelectCommand
            MyAutoSelectCmd.Transaction = cnTransaction
            MyAutoSelectCmd.CommandTimeout = 3600


            ' OleDb binds parameters by position, so they are added in list order to match the ?
            ' placeholders in the text. A Nothing entry is skipped, which moves every later
            ' parameter one place earlier. ADO.NET refuses a parameter that already belongs to
            ' another command's collection, so a list reused for a second call needs new parameter
            ' objects.
            If Not (pOleDbParametersArray Is Nothing) Then
                For Each Par As OleDbParameter In pOleDbParametersArray
                    If Not (Par Is Nothing) Then
                        MyAutoSelectCmd.Parameters.Add(Par)
                    End If
                Next
            End If

            UsedDataAdapter.SelectCommand = MyAutoSelectCmd
            ' With no table name, both calls work on the DataTable object itself, so the instance
            ' passed in (or the one created above) is the one returned.
            UsedDataAdapter.FillSchema(DestDataTable, SchemaType.Source)
            UsedDataAdapter.Fill(DestDataTable)
            DestDataTable.DefaultView.Sort = DefaultSortingFields

            Return DestDataTable
        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchemaAndData", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields & " " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString())
            Throw

        End Try

    End Function


    Public Shared Function LoadSchemaAndData(ByVal DbConnection As OleDbConnection _
                                             , ByRef DestDataset As DataSet _
                                             , ByVal DestTableName As String _
                                             , ByVal SqlSelectCommand As String _
                                             , Optional ByVal DefaultSortingFields As String = "" _
                                             , Optional ByVal AutoInitDatasetIfNull As Boolean = False _
                                             , Optional ByVal SqlSelectCommandType As CommandType = CommandType.Text _
                                             , Optional ByVal cnTransaction As OleDbTransaction = Nothing) As DataTable

        ' This overload owns its adapter. A new one is created on every call, used for schema and
        ' rows, and never handed back, so the caller cannot reuse it for updates or refills.
        Dim da As OleDbDataAdapter = New OleDbDataAdapter

        Try
            If DestDataset Is Nothing Then
                If AutoInitDatasetIfNull Then
                    DestDataset = New DataSet
                End If
            End If

            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            Dim MyAutoSelectCmd As OleDbCommand = New OleDbCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = SqlSelectCommandType
            MyAutoSelectCmd.CommandText = SqlSelectCommand
            MyAutoSelectCmd.Transaction = cnTransaction
            MyAutoSelectCmd.CommandTimeout = 3600


            da.SelectCommand = MyAutoSelectCmd
            da.FillSchema(DestDataset, SchemaType.Source, DestTableName)
            da.Fill(DestDataset, DestTableName)
            DestDataset.Tables(DestTableName).DefaultView.Sort = DefaultSortingFields

            ' The returned table does not depend on the adapter, because Fill has already copied
            ' the rows into it, so the adapter can be disposed before the return.
            da.Dispose()
            Return DestDataset.Tables(DestTableName)
        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchemaAndData", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields & " " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "DestTableName=" & DestTableName & " " & _
                         "UsedDataAdapter=" & da.ToString())
            Throw

        End Try

    End Function


    Public Shared Function LoadSchemaAndData(ByVal DbConnection As OleDbConnection _
                                             , ByRef DestDataTable As DataTable _
                                             , ByVal SqlSelectCommand As String _
                                             , Optional ByVal DefaultSortingFields As String = "" _
                                             , Optional ByVal AutoInitDatatableIfNull As Boolean = False _
                                             , Optional ByVal SqlSelectCommandType As CommandType = CommandType.Text _
                                             , Optional ByVal cnTransaction As OleDbTransaction = Nothing) As DataTable

        ' As in the DataSet variant, a private adapter is created per call and not returned. This
        ' DataTable variant does not dispose it.
        Dim da As OleDbDataAdapter = New OleDbDataAdapter

        Try
            If DestDataTable Is Nothing Then
                If AutoInitDatatableIfNull Then
                    DestDataTable = New DataTable
                End If
            End If

            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            Dim MyAutoSelectCmd As OleDbCommand = New OleDbCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = SqlSelectCommandType
            MyAutoSelectCmd.CommandText = SqlSelectCommand
            MyAutoSelectCmd.Transaction = cnTransaction
            MyAutoSelectCmd.CommandTimeout = 3600


            da.SelectCommand = MyAutoSelectCmd
            da.FillSchema(DestDataTable, SchemaType.Source)
            da.Fill(DestDataTable)
            DestDataTable.DefaultView.Sort = DefaultSortingFields

            Return DestDataTable
        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchemaAndData", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields & " " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "UsedDataAdapter=" & da.ToString())
            Throw

        End Try

    End Function

    Public Shared Function LoadSchemaAndData(ByVal DbConnection As SqlClient.SqlConnection _
                                             , ByRef DestDataTable As DataTable _
                                             , ByVal SqlSelectCommand As String _
                                             , Optional ByVal DefaultSortingFields As String = "" _
                                             , Optional ByVal AutoInitDatatableIfNull As Boolean = False _
                                             , Optional ByVal SqlSelectCommandType As CommandType = CommandType.Text _
                                             , Optional ByVal cnTransaction As SqlClient.SqlTransaction = Nothing) As DataTable

        ' SqlClient counterpart of the private-adapter DataTable overload. SqlCommand,
        ' SqlDataAdapter and SqlTransaction replace the OleDb types, and the log call passes two
        ' extra flags that the OleDb variants omit.
        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter

        Try
            If DestDataTable Is Nothing Then
                If AutoInitDatatableIfNull Then
                    DestDataTable = New DataTable
                End If
            End If

            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            Dim MyAutoSelectCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = SqlSelectCommandType
            MyAutoSelectCmd.CommandText = SqlSelectCommand
            MyAutoSelectCmd.Transaction = cnTransaction
            MyAutoSelectCmd.CommandTimeout = 3600


            da.SelectCommand = MyAutoSelectCmd
            da.FillSchema(DestDataTable, SchemaType.Source)
            da.Fill(DestDataTable)
            DestDataTable.DefaultView.Sort = DefaultSortingFields

            Return DestDataTable
        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchemaAndData", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields & " " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "UsedDataAdapter=" & da.ToString(), True, False)
            Throw

        End Try

    End Function


    Public Shared Function LoadSchemaAndData(ByVal DbConnection As SqlClient.SqlConnection _
                                             , ByRef DestDataTable As DataTable _
                                             , ByRef UsedDataAdapter As SqlClient.SqlDataAdapter _
                                             , ByVal SqlSelectCommand As String _
                                             , Optional ByVal DefaultSortingFields As String = "" _
                                             , Optional ByVal AutoInitDatatableAndDataAdapterIfNull As Boolean = False _
                                             , Optional ByVal SqlSelectCommandType As CommandType = CommandType.Text _
                                             , Optional ByVal cnTransaction As SqlClient.SqlTransaction = Nothing _
                                             , Optional ByVal pParameterList As List(Of SqlClient.SqlParameter) = Nothing) As DataTable

        ' SqlClient form of the caller-adapter overload. Every SqlClient LoadDataTable overload
        ' calls this one, passing a new DataTable and auto-init on.
        Try
            If DestDataTable Is Nothing Then
                If AutoInitDatatableAndDataAdapterIfNull Then
                    DestDataTable = New DataTable
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDatatableAndDataAdapterIfNull Then
                    UsedDataAdapter = New SqlClient.SqlDataAdapter
                End If
            End If


            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            Dim MyAutoSelectCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = SqlSelectCommandType
            MyAutoSelectCmd.CommandText = SqlSelectCommand
            MyAutoSelectCmd.Transaction = cnTransaction
            MyAutoSelectCmd.CommandTimeout = 3600

            ' SqlClient binds parameters by name, so the list order need not follow the text.
            ' AddRange attaches the whole array to this new command, which then owns every
            ' parameter in it.
            If Not (pParameterList Is Nothing) Then
                MyAutoSelectCmd.Parameters.AddRange(pParameterList.ToArray())
            End If

            UsedDataAdapter.SelectCommand = MyAutoSelectCmd
            UsedDataAdapter.FillSchema(DestDataTable, SchemaType.Source)
            UsedDataAdapter.Fill(DestDataTable)
            DestDataTable.DefaultView.Sort = DefaultSortingFields

            Return DestDataTable
        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchemaAndData", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields & " " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString(), True, False)
            Throw

        End Try

    End Function


    Public Shared Function LoadDataTable(ByVal DbConnection As OleDbConnection _
                                             , ByVal Sql As String _
                                             , Optional ByVal UsedDataAdapter As OleDbDataAdapter = Nothing _
                                             , Optional ByVal cnTransaction As OleDbTransaction = Nothing _
                                             , Optional ByVal pOleDbParametersArray As List(Of OleDbParameter) = Nothing) As DataTable

        ' Wraps the caller-adapter LoadSchemaAndData with a fresh DataTable, no sort, Text command
        ' type and auto-init on. UsedDataAdapter is ByVal here, so an adapter created for a
        ' Nothing argument stays local. A failure is logged twice, once inside LoadSchemaAndData
        ' and once here.
        Try
            Dim tmpDT = New DataTable

            LoadSchemaAndData(DbConnection, tmpDT, UsedDataAdapter, Sql, "", True, , cnTransaction, pOleDbParametersArray)

            Return tmpDT
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataTable", ex, False, "Sql='" & Sql & "'", True, False)
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Same wrapper for SqlClient without parameters. An adapter passed in has its SelectCommand
    ''' replaced and keeps it for later use.
    ''' </summary>
    Public Shared Function LoadDataTable(ByVal DbConnection As SqlClient.SqlConnection _
                                             , ByVal Sql As String _
                                             , Optional ByVal UsedDataAdapter As SqlClient.SqlDataAdapter = Nothing _
                                             , Optional ByVal cnTransaction As SqlClient.SqlTransaction = Nothing) As DataTable

        Try
            Dim tmpDT = New DataTable

            LoadSchemaAndData(DbConnection, tmpDT, UsedDataAdapter, Sql, "", True, , cnTransaction)

            Return tmpDT
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataTable", ex, False, "Sql='" & Sql & "'", True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Takes adapter, transaction and parameter list as required positional arguments. Any of them
    ''' may still be Nothing: LoadSchemaAndData then creates the adapter, sets no transaction and
    ''' binds no parameters.
    ''' </summary>
    Public Shared Function LoadDataTable(ByVal DbConnection As SqlClient.SqlConnection _
                                         , ByVal Sql As String _
                                         , ByVal UsedDataAdapter As SqlClient.SqlDataAdapter _
                                         , ByVal cnTransaction As SqlClient.SqlTransaction _
                                         , ByVal pParameterList As List(Of SqlClient.SqlParameter) _
                                         ) As DataTable

        Try
            Dim tmpDT = New DataTable

            LoadSchemaAndData(DbConnection, tmpDT, UsedDataAdapter, Sql, "", True, , cnTransaction, pParameterList)

            Return tmpDT
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataTable", ex, False, "Sql='" & Sql & "'", True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Shortcut without adapter or transaction. Nothing is passed for both, and the adapter created
    ''' inside is discarded.
    ''' </summary>
    Public Shared Function LoadDataTable(ByVal pDbConnection As SqlClient.SqlConnection _
                                         , ByVal pSql As String _
                                         , ByVal pParameterList As List(Of SqlClient.SqlParameter) _
                                         ) As DataTable

        Try
            Dim tmpDT = New DataTable
            LoadSchemaAndData(pDbConnection, tmpDT, Nothing, pSql, "", True, , Nothing, pParameterList)
            Return tmpDT
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataTable", ex, False, "Sql='" & pSql & "'", True, False)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same shortcut with a transaction, needed when the connection already has one pending.
    ''' </summary>
    Public Shared Function LoadDataTable(ByVal pDbConnection As SqlClient.SqlConnection _
                                         , ByVal pSql As String _
                                         , ByVal pTrn As SqlClient.SqlTransaction _
                                         , ByVal pParameterList As List(Of SqlClient.SqlParameter) _
                                         ) As DataTable

        Try
            Dim tmpDT = New DataTable
            LoadSchemaAndData(pDbConnection, tmpDT, Nothing, pSql, "", True, , pTrn, pParameterList)
            Return tmpDT
        Catch ex As Exception
            ErrorLog.Log("Errore LoadDataTable", ex, False, "Sql='" & pSql & "'", True, False)
            Throw
        End Try

    End Function

    'finestruttura della tabella delle DataSet su cui fare la fill
    Public Shared Sub LoadSchema(ByVal DbConnection As OleDbConnection _
                                             , ByRef DestDataset As DataSet _
                                             , ByVal DestTableName As String _
                                             , ByRef UsedDataAdapter As OleDbDataAdapter _
                                             , ByVal SqlSelectCommand As String _
                                             , Optional ByVal AutoInitDatasetAndDataAdapterIfNull As Boolean = False _
                                             , Optional ByVal SqlSelectCommandType As CommandType = CommandType.Text)

        ' Schema-only counterpart of the DataSet LoadSchemaAndData. FillSchema builds the named
        ' table's columns and key but loads no rows, and leaves the adapter's SelectCommand ready
        ' for LoadData. This variant sets neither CommandTimeout nor Transaction on the command.
        Try
            If DestDataset Is Nothing Then
                If AutoInitDatasetAndDataAdapterIfNull Then
                    DestDataset = New DataSet
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDatasetAndDataAdapterIfNull Then
                    UsedDataAdapter = New OleDbDataAdapter
                End If
            End If


            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            Dim MyAutoSelectCmd As OleDbCommand = New OleDbCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = SqlSelectCommandType
            MyAutoSelectCmd.CommandText = SqlSelectCommand

            UsedDataAdapter.SelectCommand = MyAutoSelectCmd
            UsedDataAdapter.FillSchema(DestDataset, SchemaType.Source, DestTableName)

        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchema", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "DestTableName=" & DestTableName & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString())
            Throw

        End Try

    End Sub

    'finestruttura della tabella delle DataSet su cui fare la fill
    Public Shared Sub LoadSchema(ByRef DestDataset As DataSet _
                                         , ByVal DestTableName As String _
                                         , ByRef UsedDataAdapter As OleDbDataAdapter _
                                         , ByVal SqlSelectOleDBCommand As OleDbCommand _
                                         , Optional ByVal AutoInitDatasetAndDataAdapterIfNull As Boolean = False)

        ' Uses the caller's OleDbCommand as it is, with its parameters, transaction and timeout,
        ' and opens that command's own connection if it is closed. A command without a connection
        ' fails at the State check.
        Try
            If DestDataset Is Nothing Then
                If AutoInitDatasetAndDataAdapterIfNull Then
                    DestDataset = New DataSet
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDatasetAndDataAdapterIfNull Then
                    UsedDataAdapter = New OleDbDataAdapter
                End If
            End If


            If SqlSelectOleDBCommand.Connection.State = ConnectionState.Closed Then
                SqlSelectOleDBCommand.Connection.Open()
            End If

            UsedDataAdapter.SelectCommand = SqlSelectOleDBCommand
            UsedDataAdapter.FillSchema(DestDataset, SchemaType.Source, DestTableName)

        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchema", ex, False, "SqlSelectCommand='" & SqlSelectOleDBCommand.CommandText & " " & _
                         "DestTableName=" & DestTableName & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString())
            Throw

        End Try

    End Sub

    'carica lo schema dei dati nella DataTable 
    Public Shared Sub LoadSchema(ByVal DbConnection As OleDbConnection _
                                 , ByRef DestDataTable As DataTable _
                                 , ByRef UsedDataAdapter As OleDbDataAdapter _
                                 , ByVal SqlSelectCommand As String _
                                 , Optional ByVal AutoInitDataTabletAndDataAdapterIfNull As Boolean = False)

        ' Schema-only load into a DataTable with a Text command. LoadDatatableFromExcel and the
        ' command-generation routines call it with auto-init on. The adapter they then use, and in
        ' the generators also the table, come from these ByRef assignments.
        Try
            If DestDataTable Is Nothing Then
                If AutoInitDataTabletAndDataAdapterIfNull Then
                    DestDataTable = New DataTable
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDataTabletAndDataAdapterIfNull Then
                    UsedDataAdapter = New OleDbDataAdapter
                End If
            End If


            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            Dim MyAutoSelectCmd As OleDbCommand = New OleDbCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = CommandType.Text
            MyAutoSelectCmd.CommandText = SqlSelectCommand

            UsedDataAdapter.SelectCommand = MyAutoSelectCmd
            UsedDataAdapter.FillSchema(DestDataTable, SchemaType.Source)

        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchema", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString())
            Throw

        End Try

    End Sub


    'carica lo schema dei dati nella DataTable 
    Public Shared Sub LoadSchema(ByVal DbConnection As SqlClient.SqlConnection _
                                 , ByRef DestDataTable As DataTable _
                                 , ByRef UsedDataAdapter As SqlClient.SqlDataAdapter _
                                 , ByVal SqlSelectCommand As String _
                                 , Optional ByVal AutoInitDataTabletAndDataAdapterIfNull As Boolean = False)

        ' SqlClient copy of the DataTable schema loader, used by the SqlClient
        ' SetupDbCommandsFromSelect.
        Try
            If DestDataTable Is Nothing Then
                If AutoInitDataTabletAndDataAdapterIfNull Then
                    DestDataTable = New DataTable
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDataTabletAndDataAdapterIfNull Then
                    UsedDataAdapter = New SqlClient.SqlDataAdapter
                End If
            End If


            If DbConnection.State = ConnectionState.Closed Then
                DbConnection.Open()
            End If

            Dim MyAutoSelectCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
            MyAutoSelectCmd.Connection = DbConnection
            MyAutoSelectCmd.CommandType = CommandType.Text
            MyAutoSelectCmd.CommandText = SqlSelectCommand

            UsedDataAdapter.SelectCommand = MyAutoSelectCmd
            UsedDataAdapter.FillSchema(DestDataTable, SchemaType.Source)

        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchema", ex, False, "SqlSelectCommand='" & SqlSelectCommand & "'  " & _
                         "DbConnection=" & DbConnection.ToString() & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString())
            Throw

        End Try

    End Sub


    'carica lo schema dei dati nella DataTable 
    Public Shared Sub LoadSchema(ByRef DestDatatable As DataTable _
                                             , ByRef UsedDataAdapter As OleDbDataAdapter _
                                             , ByVal SqlSelectOleDBCommand As OleDbCommand _
                                             , Optional ByVal AutoInitDataTabletAndDataAdapterIfNull As Boolean = False)

        ' DataTable form of the command-based LoadSchema. Connection, parameters and timeout all
        ' come from SqlSelectOleDBCommand.
        Try
            If DestDatatable Is Nothing Then
                If AutoInitDataTabletAndDataAdapterIfNull Then
                    DestDatatable = New DataTable
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If AutoInitDataTabletAndDataAdapterIfNull Then
                    UsedDataAdapter = New OleDbDataAdapter
                End If
            End If


            If SqlSelectOleDBCommand.Connection.State = ConnectionState.Closed Then
                SqlSelectOleDBCommand.Connection.Open()
            End If

            UsedDataAdapter.SelectCommand = SqlSelectOleDBCommand
            UsedDataAdapter.FillSchema(DestDatatable, SchemaType.Source)

        Catch ex As Exception
            ErrorLog.Log("Errore LoadSchema", ex, False, "SqlSelectCommand='" & SqlSelectOleDBCommand.CommandText & " " & _
                         "UsedDataAdapter=" & UsedDataAdapter.ToString())
            Throw

        End Try

    End Sub


    'carica i dati nel dataset in una tabella specifica con lo schema già creato
    Public Shared Sub LoadData(ByVal Dataset As DataSet _
                               , ByVal DataTableName As String _
                               , ByVal UsedDataAdapter As OleDbDataAdapter _
                               , Optional ByVal DefaultSortingFields As String = "" _
                               , Optional ByVal ClearTableRowsBeforeFill As Boolean = False)

        ' Refills a table whose adapter was prepared by LoadSchema or LoadSchemaAndData, so
        ' SelectCommand and its Connection must be set. With ClearTableRowsBeforeFill off, Fill
        ' adds to the existing rows: rows with a known primary key are refreshed and others are
        ' appended, so a table without a key collects duplicates on each refresh.
        Try
            If ClearTableRowsBeforeFill Then
                Dataset.Tables(DataTableName).Clear()
            End If

            If UsedDataAdapter.SelectCommand.Connection.State = ConnectionState.Closed Then
                UsedDataAdapter.SelectCommand.Connection.Open()
            End If

            ' The one-hour timeout is forced onto the adapter's existing select command and
            ' overwrites whatever the caller set.
            UsedDataAdapter.SelectCommand.CommandTimeout = 3600
            UsedDataAdapter.Fill(Dataset, DataTableName)
            Dataset.Tables(DataTableName).DefaultView.Sort = DefaultSortingFields

        Catch ex As Exception
            ErrorLog.Log("Errore LoadData", ex, False, "SqlSelectCommand='" & UsedDataAdapter.SelectCommand.CommandText & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields)
            Throw

        End Try

    End Sub


    'carica i dati nella datatable con lo schema già creato
    Public Shared Sub LoadData(ByVal DataTable As DataTable _
                               , ByVal UsedDataAdapter As OleDbDataAdapter _
                               , Optional ByVal DefaultSortingFields As String = "" _
                               , Optional ByVal ClearTableRowsBeforeFill As Boolean = False)

        ' Standalone-table version of LoadData. LoadDatatableFromExcel pairs it with LoadSchema on
        ' the same adapter.
        Try
            If ClearTableRowsBeforeFill Then
                DataTable.Clear()
            End If

            If UsedDataAdapter.SelectCommand.Connection.State = ConnectionState.Closed Then
                UsedDataAdapter.SelectCommand.Connection.Open()
            End If

            UsedDataAdapter.SelectCommand.CommandTimeout = 3600
            UsedDataAdapter.Fill(DataTable)
            DataTable.DefaultView.Sort = DefaultSortingFields

        Catch ex As Exception
            ErrorLog.Log("Errore LoadData", ex, False, "SqlSelectCommand='" & UsedDataAdapter.SelectCommand.CommandText & "'  " & _
                         "DefaultSortingFields=" & DefaultSortingFields)
            Throw

        End Try

    End Sub


    Public Shared Function SetUpStandardCommandBuilder(ByVal UpdatableDataAdapter As OleDbDataAdapter _
                                                       , Optional ByVal ThrowExceptionOnUpdateError As Boolean = True _
                                                       , Optional ByVal pUpdateDeleteOnlyUsingPrimaryKEY As Boolean = False) As OleDbCommandBuilder

        ' Attaches a command builder to the adapter and fixes its generated commands on it. The
        ' adapter's SelectCommand must be set, and the select must expose key information (a
        ' primary key or unique column), otherwise GetUpdateCommand and GetDeleteCommand throw.
        Try
            Dim MyDestCmdBuilder As OleDbCommandBuilder

            MyDestCmdBuilder = New OleDbCommandBuilder(UpdatableDataAdapter)
            ' Square-bracket quoting lets the generated SQL handle table and column names with
            ' spaces or reserved words, such as [Order Date].
            MyDestCmdBuilder.QuotePrefix = "["
            MyDestCmdBuilder.QuoteSuffix = "]"

            ' OverwriteChanges makes the generated UPDATE and DELETE find rows by primary key
            ' only. The builder's default compares every searchable original value in the WHERE
            ' clause, so a row changed elsewhere since the fill matches nothing and raises a
            ' concurrency error.
            If pUpdateDeleteOnlyUsingPrimaryKEY Then
                MyDestCmdBuilder.ConflictOption = ConflictOption.OverwriteChanges
            End If


            ' Reading the three commands and assigning them stores them on the adapter as real
            ' properties, instead of leaving them to be built on demand during Update. This is
            ' what lets the generators below read UpdateCommand, InsertCommand and DeleteCommand.
            UpdatableDataAdapter.InsertCommand = MyDestCmdBuilder.GetInsertCommand
            UpdatableDataAdapter.UpdateCommand = MyDestCmdBuilder.GetUpdateCommand
            UpdatableDataAdapter.DeleteCommand = MyDestCmdBuilder.GetDeleteCommand

            ' The flag is inverted: with ThrowExceptionOnUpdateError False, a failing row gets a
            ' RowError during Update and the remaining rows go on. GetDatatableError can collect
            ' those messages afterwards.
            UpdatableDataAdapter.ContinueUpdateOnError = Not ThrowExceptionOnUpdateError

            ' The builder is returned because it stays bound to the adapter. The generation
            ' routines dispose it once they have used the commands.
            Return MyDestCmdBuilder
        Catch ex As Exception
            ErrorLog.Log("Errore SetUpStandardCommandBuilder", ex, False, "SqlSelectCommand='" & UpdatableDataAdapter.SelectCommand.CommandText & "'")
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same setup for SqlClient, with SqlCommandBuilder and the same quoting, conflict and error
    ''' options.
    ''' </summary>
    Public Shared Function SetUpStandardCommandBuilder(ByVal UpdatableDataAdapter As SqlClient.SqlDataAdapter _
                                                       , Optional ByVal ThrowExceptionOnUpdateError As Boolean = True _
                                                       , Optional ByVal pUpdateDeleteOnlyUsingPrimaryKEY As Boolean = False) As SqlClient.SqlCommandBuilder

        Try
            Dim MyDestCmdBuilder As SqlClient.SqlCommandBuilder

            MyDestCmdBuilder = New SqlClient.SqlCommandBuilder(UpdatableDataAdapter)
            MyDestCmdBuilder.QuotePrefix = "["
            MyDestCmdBuilder.QuoteSuffix = "]"

            If pUpdateDeleteOnlyUsingPrimaryKEY Then
                MyDestCmdBuilder.ConflictOption = ConflictOption.OverwriteChanges
            End If


            UpdatableDataAdapter.InsertCommand = MyDestCmdBuilder.GetInsertCommand
            UpdatableDataAdapter.UpdateCommand = MyDestCmdBuilder.GetUpdateCommand
            UpdatableDataAdapter.DeleteCommand = MyDestCmdBuilder.GetDeleteCommand

            UpdatableDataAdapter.ContinueUpdateOnError = Not ThrowExceptionOnUpdateError

            Return MyDestCmdBuilder
        Catch ex As Exception
            ErrorLog.Log("Errore SetUpStandardCommandBuilder", ex, False, "SqlSelectCommand='" & UpdatableDataAdapter.SelectCommand.CommandText & "'")
            Throw
        End Try

    End Function


    ''' <summary>
    ''' genera il codice di creazione di un OleDbCommand partendo da un OleDbCommand esistente
    ''' </summary>
    ''' <param name="Cmd"></param>
    ''' <param name="VbCmdName"></param>
    ''' <param name="VbParName"></param>
    ''' <param name="VbConnectionName"></param>
    ''' <param name="Comments"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GenerateVbCodeForOleDbCommand(ByVal Cmd As System.Data.OleDb.OleDbCommand _
                                                         , ByVal VbCmdName As String _
                                                         , Optional ByVal VbParName As String = "" _
                                                         , Optional ByVal VbConnectionName As String = "" _
                                                         , Optional ByVal Comments As String = "OleDbCommand generato da codice") As String

        ' Builds VB source text that recreates Cmd. The text holds a banner of comment lines,
        ' declarations of a command and a parameter variable, the command text, an optional
        ' connection line, and one block per parameter. On any error the outer handler returns the
        ' text built so far, so a caller can receive truncated code without an exception.
        Dim RetCode As StringBuilder = New StringBuilder
        Dim i As Integer

        Dim WhereParameterPresent As Boolean = False
        Dim InCodeParameterPresent As Boolean = False
        Dim VbParNameFinal As String
        Dim SQLCommandTypeExtracted As String = ""

        Try
            'calcola i parametri di funzionamento della procedura
            If CStr(VbParName) = "" Then
                ' With no parameter variable name given, one is derived from the command name:
                ' VbCmdName "UpdCmd" gives "UpdCmdOleDbParam".
                VbParNameFinal = VbCmdName & "OleDbParam"
            Else
                VbParNameFinal = VbParName
            End If



            ' The first space-separated word of the command text labels the banner and the
            ' parameter headers: "UPDATE [T] SET ..." gives "UPDATE". Text that starts with a
            ' space yields an empty label.
            SQLCommandTypeExtracted = Cmd.CommandText.Split(New Char() {" "c})(0)


            'genera l'intestazione della funzione 
            RetCode.Append(vbCrLf)
            RetCode.Append("'#####################################################################" & vbCrLf)
            RetCode.Append("'# Task:   Creazione automatica comando OleDB" & vbCrLf)
            RetCode.Append("'# Author: Function GenerateVbCodeForOleDbCommand" & vbCrLf)
            ' The banner records the generation moment in the current culture's short date and
            ' short time formats.
            RetCode.Append("'# Date:   " & Date.Now.ToShortDateString() & " " & Date.Now.ToShortTimeString() & vbCrLf)
            RetCode.Append("'# " & vbCrLf)
            RetCode.Append("'# Description:  " & Comments & vbCrLf)
            RetCode.Append("'# " & vbCrLf)
            RetCode.Append("'# SQL Command Type: " & SQLCommandTypeExtracted & vbCrLf)
            RetCode.Append("'# " & vbCrLf)
            RetCode.Append("'# VB OleDbCommand Name:   " & VbCmdName & vbCrLf)
            RetCode.Append("'# VB OleDbParameter Name: " & VbParNameFinal & vbCrLf)
            RetCode.Append("'# VB Connection Name:     " & VbConnectionName & vbCrLf)
            RetCode.Append("'# " & vbCrLf)
            RetCode.Append("'#####################################################################" & vbCrLf)
            RetCode.Append(vbCrLf)
            RetCode.Append(vbCrLf)
            RetCode.Append("Dim " & VbCmdName & " As New OleDbCommand" & vbCrLf)
            RetCode.Append("Dim " & VbParNameFinal & " As OleDbParameter" & vbCrLf)
            RetCode.Append(vbCrLf)

            ' The generated code always sets CommandType.Text, whatever Cmd.CommandType is.
            RetCode.Append(VbCmdName & ".CommandType = CommandType.Text" & vbCrLf)
            ' Double quotes inside the SQL are doubled so the output stays a valid VB string
            ' literal: the text a"b is written as "a""b".
            RetCode.Append(VbCmdName & ".CommandText = " & Chr(34) & Cmd.CommandText.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34) & vbCrLf)

            If Not (VbConnectionName = "") Then
                RetCode.Append(VbCmdName & ".Connection = " & VbConnectionName & vbCrLf)
            End If

            RetCode.Append(vbCrLf)

            'genera parametri
            For i = 0 To Cmd.Parameters.Count - 1

                ' Each parameter matches at most one of three header groups, judged by
                ' SourceVersion, SourceColumn and IsNullable. Current-value parameters bound to a
                ' column form the section named after the statement word. A nullable, column-less
                ' current parameter whose value, through Utils.NullToZero with -1, converts to 1
                ' goes in the WHERE section, and so do non-nullable original-value parameters
                ' bound to a column. Each group banner prints only once, tracked by its flag.
                ' Unmatched parameters get their property block without a header.
                If Cmd.Parameters(i).SourceVersion = DataRowVersion.Current And Cmd.Parameters(i).SourceColumn <> "" Then
                    If InCodeParameterPresent = False Then
                        InCodeParameterPresent = True

                        RetCode.Append(vbCrLf)
                        RetCode.Append("'###############################################" & vbCrLf)
                        RetCode.Append("'# Parametri " & SQLCommandTypeExtracted & vbCrLf)
                        RetCode.Append("'###############################################" & vbCrLf)
                        RetCode.Append(vbCrLf)
                    End If

                    RetCode.Append(vbCrLf)
                    RetCode.Append("'#------------------------------------------------------------------------------" & vbCrLf)
                    RetCode.Append("'# Parametro " & SQLCommandTypeExtracted.ToLower() & " : " & Cmd.Parameters(i).SourceColumn.ToString() & vbCrLf)
                    RetCode.Append("'#------------------------------------------------------------------------------" & vbCrLf)
                    RetCode.Append(vbCrLf)

                ElseIf Cmd.Parameters(i).IsNullable And (Cmd.Parameters(i).SourceVersion = DataRowVersion.Current) And Cmd.Parameters(i).SourceColumn = "" And CInt(Utils.NullToZero(Cmd.Parameters(i).Value, -1)) = 1 Then

                    If WhereParameterPresent = False Then
                        WhereParameterPresent = True

                        RetCode.Append(vbCrLf)
                        RetCode.Append("'###############################################" & vbCrLf)
                        RetCode.Append("'# Parametri WHERE" & vbCrLf)
                        RetCode.Append("'###############################################" & vbCrLf)
                        RetCode.Append(vbCrLf)

                    End If

                    RetCode.Append(vbCrLf)
                    RetCode.Append("'#------------------------------------------------------------------------------" & vbCrLf)
                    ' This header names the SourceColumn of the next parameter, Parameters(i + 1),
                    ' not of the current one.
                    RetCode.Append("'# Parametro Where (Nullable)    : " & Cmd.Parameters(i + 1).SourceColumn.ToString() & vbCrLf)
                    RetCode.Append("'#------------------------------------------------------------------------------" & vbCrLf)
                    RetCode.Append(vbCrLf)

                ElseIf Not Cmd.Parameters(i).IsNullable And (Cmd.Parameters(i).SourceVersion = DataRowVersion.Original) And Not Cmd.Parameters(i).SourceColumn = "" Then

                    If WhereParameterPresent = False Then
                        WhereParameterPresent = True

                        RetCode.Append(vbCrLf)
                        RetCode.Append("'###############################################" & vbCrLf)
                        RetCode.Append("'# Parametri WHERE" & vbCrLf)
                        RetCode.Append("'###############################################" & vbCrLf)
                        RetCode.Append(vbCrLf)

                    End If

                    RetCode.Append(vbCrLf)
                    RetCode.Append("'#------------------------------------------------------------------------------" & vbCrLf)
                    RetCode.Append("'# Parametro Where (Not Nullable): " & Cmd.Parameters(i).SourceColumn.ToString() & vbCrLf)
                    RetCode.Append("'#------------------------------------------------------------------------------" & vbCrLf)
                    RetCode.Append(vbCrLf)

                End If

                ' Every property is written out, including Precision, Scale and Size, so the
                ' generated parameter matches the source one field by field. Enum values are
                ' written by member name, such as DbType.Int32 or ParameterDirection.Input.
                RetCode.Append(VbParNameFinal & " = New OleDbParameter" & vbCrLf)
                RetCode.Append(VbParNameFinal & ".DbType = DbType." & Cmd.Parameters(i).DbType.ToString() & vbCrLf)
                RetCode.Append(VbParNameFinal & ".Direction = ParameterDirection." & Cmd.Parameters(i).Direction.ToString() & vbCrLf)
                RetCode.Append(VbParNameFinal & ".IsNullable = " & Cmd.Parameters(i).IsNullable.ToString() & vbCrLf)
                RetCode.Append(VbParNameFinal & ".ParameterName = " & Chr(34) & Cmd.Parameters(i).ParameterName.ToString().Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34) & vbCrLf)
                RetCode.Append(VbParNameFinal & ".Precision = " & Cmd.Parameters(i).Precision.ToString() & vbCrLf)
                RetCode.Append(VbParNameFinal & ".Scale = " & Cmd.Parameters(i).Scale.ToString() & vbCrLf)
                RetCode.Append(VbParNameFinal & ".Size = " & Cmd.Parameters(i).Size.ToString() & vbCrLf)
                RetCode.Append(VbParNameFinal & ".SourceColumn = " & Chr(34) & Cmd.Parameters(i).SourceColumn.ToString().Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34) & vbCrLf)
                RetCode.Append(VbParNameFinal & ".SourceVersion = DataRowVersion." & Cmd.Parameters(i).SourceVersion.ToString() & vbCrLf)

                'genera parametri value
                Try
                    ' Values are rendered by type. A String becomes a quoted literal with doubled
                    ' quotes, a Char becomes a quoted literal with the c suffix (x gives "x"c),
                    ' any other object is written through ToString, and Nothing becomes the
                    ' keyword nothing.
                    If Not IsNothing(Cmd.Parameters(i).Value) Then
                        If TypeOf Cmd.Parameters(i).Value Is String Then
                            RetCode.Append(VbParNameFinal & ".Value = " & Chr(34) & Cmd.Parameters(i).Value.ToString().Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34) & vbCrLf)
                        ElseIf TypeOf Cmd.Parameters(i).Value Is Char Then
                            RetCode.Append(VbParNameFinal & ".Value = " & Chr(34) & Cmd.Parameters(i).Value.ToString().Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34) & "c" & vbCrLf)
                        Else
                            RetCode.Append(VbParNameFinal & ".Value = " & Cmd.Parameters(i).Value.ToString() & vbCrLf)
                        End If
                    Else
                        RetCode.Append(VbParNameFinal & ".Value = nothing" & vbCrLf)
                    End If
                Catch ex As Exception
                    ' A failure while rendering a value is logged with the parameter index and
                    ' source column, then rethrown to the outer handler, which logs again and
                    ' returns the partial text.
                    If IsNothing(Cmd.Parameters(i).Value) Then
                        ErrorLog.Log("GenerateVbCodeForOleDbCommand: Errore nella gestione del Value, probabile tipo di campo non gestito." _
                                     , ex, False, "i = " & CStr(i) & "   Cmd.Parameters(i).SourceColumn = " & Cmd.Parameters(i).SourceColumn.ToString() & _
                                     "   Cmd.Parameters(i).Value = (nothing)")
                    Else
                        ErrorLog.Log("GenerateVbCodeForOleDbCommand: Errore nella gestione del Value, probabile tipo di campo non gestito." _
                                     , ex, False, "i = " & CStr(i) & "   Cmd.Parameters(i).SourceColumn = " & Cmd.Parameters(i).SourceColumn.ToString() & _
                                     "   Cmd.Parameters(i).Value = " & Cmd.Parameters(i).Value.ToString())
                    End If
                    Throw
                End Try

                RetCode.Append(vbCrLf)
                ' The same parameter variable is reassigned with New for every block, so one name
                ' serves all parameters in the generated code.
                RetCode.Append(VbCmdName & ".Parameters.Add(" & VbParNameFinal & ")" & vbCrLf)

                RetCode.Append(vbCrLf)
                RetCode.Append(vbCrLf)

            Next

            RetCode.Append("'#####################################################################" & vbCrLf)
            RetCode.Append(vbCrLf)
            RetCode.Append(vbCrLf)

            Return RetCode.ToString()
        Catch ex As Exception
            ErrorLog.Log("Errore GenerateVbCodeForOleDbCommand", ex)

            Return RetCode.ToString()
        End Try

    End Function


    ''' <summary>
    ''' legge la select e genera il codice vb per gli OleDbCommand di Insert,Update,Delete
    ''' </summary>
    ''' <param name="OutputFileName">Nome completo del file su cui scrivere (fullpath.vb)</param>
    ''' <param name="DbConn">OleDbConnection da utilizzare (solo per verificare la validità della select... non verranno fatte modifiche)</param>
    ''' <param name="SelectSQL4Update">Select contenente i parametri per l'update (e per il delete se non specifica una SelectSQL4Delete differente )</param>
    ''' <param name="SelectSQL4Insert">Select contenente i parametri per l'insert (se non indicata viene utilizzata la SelectSQL4Update)</param>
    ''' <param name="SelectSQL4Delete">Select contenente i parametri per il delete (se non indicata viene utilizzata la SelectSQL4Update)</param>
    ''' <param name="VbConnectionName">Nome della classe connection da associare ai comandi generati</param>
    ''' <param name="CommandComments">Commento per il testo dei comandi generati</param>
    ''' <remarks></remarks>
    Public Shared Sub GenerateVbCodeForOleDbCommandsFromSelect(ByVal OutputFileName As String _
                                                              , ByVal DbConn As OleDbConnection _
                                                              , ByVal SelectSQL4Update As String _
                                                              , Optional ByVal SelectSQL4Insert As String = "" _
                                                              , Optional ByVal SelectSQL4Delete As String = "" _
                                                              , Optional ByVal VbConnectionName As String = "" _
                                                              , Optional ByVal CommandComments As String = "OleDbCommand generato da codice" _
                                                              , Optional ByVal GeneratedCommandNamePrefix As String = "")

        ' Writes generated code for an update, an insert and a delete command, in that order. Each
        ' comes from its own SELECT, and the insert and delete selects default to the update
        ' select, so one query can yield all three.
        Dim MyTmpDT As DataTable
        Dim MyTmpDA As OleDbDataAdapter
        Dim OutStreamWriter As StreamWriter = Nothing


        Try
            ' The writer opens in append mode, so each run adds its blocks after any existing
            ' content in OutputFileName.
            OutStreamWriter = New StreamWriter(OutputFileName, True)

            If SelectSQL4Insert = "" Then
                SelectSQL4Insert = SelectSQL4Update
            End If

            If SelectSQL4Delete = "" Then
                SelectSQL4Delete = SelectSQL4Update
            End If

            ' recupera lo schema e usa un command builder per generare il comando di update
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Update, True)
            ' The builder derives the commands from the schema just loaded. UpdateCommand is
            ' readable on the next line only because SetUpStandardCommandBuilder assigned it to
            ' the adapter.
            Dim MyOleDbCmdBuilder4UpdateInsDel As OleDbCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            OutStreamWriter.WriteLine(GenerateVbCodeForOleDbCommand(MyTmpDA.UpdateCommand, GeneratedCommandNamePrefix & "UpdCmd", "", VbConnectionName, CommandComments))

            MyOleDbCmdBuilder4UpdateInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            ' Setting both temporaries back to Nothing makes the next LoadSchema call create a
            ' fresh table and adapter through auto-init. Left pointing at the disposed objects,
            ' the next pass would reuse the disposed adapter and this same table.
            MyTmpDA = Nothing
            MyTmpDT = Nothing


            ' recupera lo schema e usa un command builder per generare il comando di insert
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Insert, True)
            Dim MyOleDbCmdBuilder4InsInsDel As OleDbCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            OutStreamWriter.WriteLine(GenerateVbCodeForOleDbCommand(MyTmpDA.InsertCommand, GeneratedCommandNamePrefix & "InsCmd", "", VbConnectionName, CommandComments))

            MyOleDbCmdBuilder4InsInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

            ' recupera lo schema e usa un command builder per generare il comando di delete
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Delete, True)
            Dim MyOleDbCmdBuilder4DelInsDel As OleDbCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            OutStreamWriter.WriteLine(GenerateVbCodeForOleDbCommand(MyTmpDA.DeleteCommand, GeneratedCommandNamePrefix & "DelCmd", "", VbConnectionName, CommandComments))

            MyOleDbCmdBuilder4DelInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

            ' The writer is closed here on success and in the catch on failure, so the file is
            ' released in both cases before any exception propagates.
            OutStreamWriter.Close()
        Catch ex As Exception
            ErrorLog.Log("Errore GenerateVbCodeForOleDbCommandsFromSelect", ex)
            If Not IsNothing(OutStreamWriter) Then OutStreamWriter.Close()

            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Converte una select in una serie di cmd parameters di update insert e delete in un altro data adapter
    ''' </summary>
    ''' <param name="DbConn"></param>
    ''' <param name="DestDataAdapter"></param>
    ''' <param name="SelectSQL4Update"></param>
    ''' <param name="SelectSQL4Insert"></param>
    ''' <param name="SelectSQL4Delete"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetupDbCommandsFromSelect(ByVal DbConn As OleDbConnection _
                                                              , ByVal DestDataAdapter As OleDbDataAdapter _
                                                              , ByVal SelectSQL4Update As String _
                                                              , Optional ByVal SelectSQL4Insert As String = "" _
                                                              , Optional ByVal SelectSQL4Delete As String = "")

        Dim MyTmpDT As DataTable
        Dim MyTmpDA As OleDbDataAdapter


        Try
            ' Each pass loads one select's schema into temporaries, lets a builder derive the
            ' command, and installs it on DestDataAdapter. DestDataAdapter's own SelectCommand is
            ' never touched, so its query and the three derived commands may come from different
            ' selects.
            If SelectSQL4Insert = "" Then
                SelectSQL4Insert = SelectSQL4Update
            End If

            If SelectSQL4Delete = "" Then
                SelectSQL4Delete = SelectSQL4Update
            End If

            ' recupera lo schema e usa un command builder per generare il comando di update
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Update, True)
            Dim MyOleDbCmdBuilder4UpdateInsDel As OleDbCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            ' A copy of the command now serves DestDataAdapter; the temporary builder and
            ' adapter that produced the original are disposed just below.
            DestDataAdapter.UpdateCommand = MyTmpDA.UpdateCommand.Clone()

            MyOleDbCmdBuilder4UpdateInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

            ' recupera lo schema e usa un command builder per generare il comando di insert
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Insert, True)
            Dim MyOleDbCmdBuilder4InsInsDel As OleDbCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            DestDataAdapter.InsertCommand = MyTmpDA.InsertCommand.Clone()

            MyOleDbCmdBuilder4InsInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

            ' recupera lo schema e usa un command builder per generare il comando di delete
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Delete, True)
            Dim MyOleDbCmdBuilder4DelInsDel As OleDbCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            DestDataAdapter.DeleteCommand = MyTmpDA.DeleteCommand.Clone()

            MyOleDbCmdBuilder4DelInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

        Catch ex As Exception
            ErrorLog.Log("Errore SetupOleDbCommandsFromSelect", ex)

            Throw
        End Try


    End Sub


    ''' <summary>
    ''' Converte una select in una serie di cmd parameters di update insert e delete in un altro data adapter
    ''' </summary>
    ''' <param name="DbConn"></param>
    ''' <param name="DestDataAdapter"></param>
    ''' <param name="SelectSQL4Update"></param>
    ''' <param name="SelectSQL4Insert"></param>
    ''' <param name="SelectSQL4Delete"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetupDbCommandsFromSelect(ByVal DbConn As SqlClient.SqlConnection _
                                                              , ByVal DestDataAdapter As SqlClient.SqlDataAdapter _
                                                              , ByVal SelectSQL4Update As String _
                                                              , Optional ByVal SelectSQL4Insert As String = "" _
                                                              , Optional ByVal SelectSQL4Delete As String = "")

        Dim MyTmpDT As DataTable
        Dim MyTmpDA As SqlClient.SqlDataAdapter


        Try
            ' Same three passes for SqlClient. Here the commands made by each temporary adapter
            ' are assigned to DestDataAdapter directly rather than cloned, so DestDataAdapter
            ' holds the very objects created in each pass.
            If SelectSQL4Insert = "" Then
                SelectSQL4Insert = SelectSQL4Update
            End If

            If SelectSQL4Delete = "" Then
                SelectSQL4Delete = SelectSQL4Update
            End If

            ' recupera lo schema e usa un command builder per generare il comando di update
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Update, True)
            Dim MyOleDbCmdBuilder4UpdateInsDel As SqlClient.SqlCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            DestDataAdapter.UpdateCommand = MyTmpDA.UpdateCommand

            MyOleDbCmdBuilder4UpdateInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

            ' recupera lo schema e usa un command builder per generare il comando di insert
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Insert, True)
            Dim MyOleDbCmdBuilder4InsInsDel As SqlClient.SqlCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            DestDataAdapter.InsertCommand = MyTmpDA.InsertCommand

            MyOleDbCmdBuilder4InsInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

            ' recupera lo schema e usa un command builder per generare il comando di delete
            LoadSchema(DbConn, MyTmpDT, MyTmpDA, SelectSQL4Delete, True)
            Dim MyOleDbCmdBuilder4DelInsDel As SqlClient.SqlCommandBuilder = SetUpStandardCommandBuilder(MyTmpDA, True)

            DestDataAdapter.DeleteCommand = MyTmpDA.DeleteCommand

            MyOleDbCmdBuilder4DelInsDel.Dispose()
            MyTmpDA.Dispose()
            MyTmpDT.Clear()
            MyTmpDT.Dispose()
            MyTmpDA = Nothing
            MyTmpDT = Nothing

        Catch ex As Exception
            ErrorLog.Log("Errore SetupOleDbCommandsFromSelect", ex)

            Throw
        End Try

    End Sub

#Region "ConvertDatatable"
    ''' <summary>
    ''' Converte una colonna della data table a una lista di oggetti
    ''' </summary>
    ''' <param name="pDataTable"></param>
    ''' <param name="pColumnName"></param>
    ''' <param name="pRemoveDuplicate"></param>
    ''' <param name="pColumnToUpper"></param>
    ''' <param name="pRowFilter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DataTable2List(Of TDataType)(ByVal pDataTable As DataTable, ByVal pColumnName As String, _
                                                        Optional ByVal pRemoveDuplicate As Boolean = False, Optional ByVal pColumnToUpper As Boolean = False, _
                                                        Optional ByVal pRowFilter As String = "", Optional ByVal pSkipNullValue As Boolean = True) As List(Of TDataType)
        ' Collects one column's values, converted to TDataType, from the rows matching pRowFilter
        ' in DataTable.Select syntax. The empty default selects every row. Null values are skipped
        ' by default, uppercasing applies only when the converted value is a String, and duplicate
        ' removal runs after uppercasing.
        Dim objRetList As New List(Of TDataType)

        Dim intColumnIndex As Integer
        Dim intIndex As Integer
        Dim objToInsert As TDataType

        Dim rowarray() As DataRow
        Dim objValue As Object

        ' Only the name is trimmed before the lookup. DataColumnCollection falls back to a
        ' case-insensitive name match, so "id" finds a column named Id.
        intColumnIndex = pDataTable.Columns(pColumnName.Trim()).Ordinal

        rowarray = pDataTable.Select(pRowFilter)
        For intIndex = 0 To rowarray.Length - 1

            objValue = rowarray(intIndex)(intColumnIndex)
            ' With pSkipNullValue True, Nothing and DBNull values are left out. With it False they
            ' go through CType like every other value.
            If Not pSkipNullValue OrElse ((Not objValue Is Nothing) AndAlso (Not IsDBNull(objValue))) Then
                objToInsert = CType(objValue, TDataType)

                If pColumnToUpper AndAlso TypeOf (CObj(objToInsert)) Is String Then
                    objToInsert = CType(CObj(objToInsert.ToString().ToUpper()), TDataType)
                End If

                ' Duplicate checks use List.Contains, a linear scan, so cost grows with the square
                ' of the number of distinct values. With pColumnToUpper and pRemoveDuplicate,
                ' values "a", "A", "b" give ["A", "B"].
                If pRemoveDuplicate Then
                    If (Not objRetList.Contains(objToInsert)) Then
                        objRetList.Add(objToInsert)
                    End If
                Else
                    objRetList.Add(objToInsert)
                End If
            End If

        Next

        Return objRetList
    End Function


    ''' <summary>
    ''' Converte una colonna della data-table in una Hashtable
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="KeyColumnName"></param>
    ''' <param name="ObjectColumnName"></param>
    ''' <param name="KeyToUpper"></param>
    ''' <param name="ObjectToUpper"></param>
    ''' <param name="TableFilter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DataTable2HashTable(ByVal dt As DataTable, ByVal KeyColumnName As String, _
                                               Optional ByVal ObjectColumnName As String = "", _
                                               Optional ByVal KeyToUpper As Boolean = False, Optional ByVal ObjectToUpper As Boolean = False, _
                                               Optional ByVal TableFilter As String = "" _
                                               ) As Hashtable
        ' Builds a Hashtable from a key column and, optionally, a value column over the rows
        ' matching TableFilter. The first occurrence of a key wins and later equal keys are
        ' ignored: with KeyToUpper, rows ("a", 1), ("A", 2) give {"A": 1}. Without
        ' ObjectColumnName every key maps to Nothing, so the table works as a set.
        Dim RetHashTable As Hashtable = New Hashtable(dt.Rows.Count)
        Dim KeyColumnIndex As Integer
        Dim ObjectColumnIndex As Integer
        Dim tmpIndex As Integer
        Dim tmpKey As Object
        Dim tmpObject As Object
        Dim tmpRowArray() As DataRow

        KeyColumnIndex = dt.Columns(KeyColumnName.Trim()).Ordinal
        If (ObjectColumnName.Trim() <> "") Then
            ObjectColumnIndex = dt.Columns(ObjectColumnName).Ordinal
        Else
            ObjectColumnIndex = -1
        End If

        tmpRowArray = dt.Select(TableFilter)

        If ObjectColumnIndex = -1 Then
            For tmpIndex = 0 To tmpRowArray.Length - 1
                tmpKey = tmpRowArray(tmpIndex)(KeyColumnIndex)

                If (KeyToUpper) AndAlso (TypeOf (tmpKey) Is String) Then
                    tmpKey = CType(tmpKey, String).ToUpper()
                End If

                ' DBNull.Value is a valid Hashtable key, so rows with a null key add a single
                ' DBNull entry.
                If (Not RetHashTable.Contains(tmpKey)) Then RetHashTable.Add(tmpKey, Nothing)
            Next

        Else
            For tmpIndex = 0 To tmpRowArray.Length - 1
                tmpKey = tmpRowArray(tmpIndex)(KeyColumnIndex)
                tmpObject = tmpRowArray(tmpIndex)(ObjectColumnIndex)

                If (KeyToUpper) AndAlso (TypeOf (tmpKey) Is String) Then
                    tmpKey = CType(tmpKey, String).ToUpper()
                End If

                If (ObjectToUpper) AndAlso (TypeOf (tmpObject) Is String) Then
                    tmpObject = CType(tmpObject, String).ToUpper()
                End If

                If (Not RetHashTable.Contains(tmpKey)) Then RetHashTable.Add(tmpKey, tmpObject)
            Next


        End If

        Return RetHashTable
    End Function

    ''' <summary>
    ''' Converte una colonna della data-table in un arraylist
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="DataColumnName"></param>
    ''' <param name="DataToUpper"></param>
    ''' <param name="TableFilter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DataTable2ArrayList(ByVal dt As DataTable, ByVal DataColumnName As String, _
                                              Optional ByVal DataToUpper As Boolean = False, _
                                              Optional ByVal TableFilter As String = "" _
                                              ) As ArrayList
        ' Unlike DataTable2List, duplicates are always dropped here. "x", "X", "x" give ["X"] with
        ' DataToUpper and ["x", "X"] without it. Contains uses Equals, so a boxed Integer 1 and a
        ' boxed Long 1 are kept as two entries.
        Dim RetArrayList As ArrayList = New ArrayList(dt.Rows.Count)

        Dim DataColumnIndex As Integer
        Dim tmpIndex As Integer
        Dim tmpData As Object
        Dim tmpRowArray() As DataRow

        DataColumnIndex = dt.Columns(DataColumnName.Trim()).Ordinal

        tmpRowArray = dt.Select(TableFilter)

        For tmpIndex = 0 To tmpRowArray.Length - 1


            tmpData = tmpRowArray(tmpIndex)(DataColumnIndex)


            If (DataToUpper) AndAlso (TypeOf (tmpData) Is String) Then
                tmpData = CType(tmpData, String).ToUpper()
            End If


            If (Not RetArrayList.Contains(tmpData)) Then RetArrayList.Add(tmpData)
        Next

        Return RetArrayList
    End Function

    ''' <summary>
    ''' Converte una data table in una stringa tabellare
    ''' </summary>
    ''' <param name="pDt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DataTable2String(ByVal pDt As System.Data.DataTable) As String
        ' Renders the table as fixed-width text. A header line of "Name (Type)" cells comes first,
        ' then one line per row, with cells separated by " ; " and each column padded to the
        ' widest of its header and its values.
        If pDt Is Nothing Then
            Return "Datatable in (nothing)"
        End If

        Dim tmpSB As System.Text.StringBuilder = New System.Text.StringBuilder

        Dim columnIndex As Integer = pDt.Columns.Count

        Dim GetColumnDesc As Func(Of DataColumn, String) = _
        Function(pDataCol As DataColumn) As String
            ' The System. prefix is removed from type names, so an Int32 column Id is headed "Id
            ' (Int32)", 10 characters.
            Return pDataCol.ColumnName & " (" & pDataCol.DataType.ToString().Replace("System.", "") & ")"
        End Function

        ' One width per column. With zero columns the array is empty, and the output is only line
        ' breaks: one for the header and one per row.
        Dim colArray(columnIndex - 1) As Integer
        Dim strCol As String


        For i As Integer = 0 To pDt.Columns.Count - 1
            colArray(i) = GetColumnDesc.Invoke(pDt.Columns(i)).Length
        Next


        ' This pass widens each column to its longest value text; DBNull prints as empty. Under
        ' the 10-wide header "Id (Int32)", the values 7 and 12345 both pad to 10 characters.
        For Each dr As DataRow In pDt.Rows
            For i As Integer = 0 To columnIndex - 1
                If dr(i).ToString.Length > colArray(i) Then colArray(i) = dr(i).ToString.Length
            Next
        Next


        For i As Integer = 0 To pDt.Columns.Count - 1
            strCol = GetColumnDesc.Invoke(pDt.Columns(i)).PadRight(colArray(i))
            tmpSB.Append(strCol & " ; ")
        Next
        tmpSB.Append(vbCrLf)

        For Each dr As DataRow In pDt.Rows
            For i As Integer = 0 To columnIndex - 1
                tmpSB.Append(dr(i).ToString.PadRight(colArray(i)) & " ; ")
            Next
            tmpSB.Append(vbCrLf)
        Next

        Return tmpSB.ToString
    End Function

    ''' <summary>
    ''' Serve per convertire una matrice di stringhe in una datatable
    ''' </summary>
    ''' <param name="outDT"></param>
    ''' <param name="firtElementAsColumnName"></param>
    ''' <param name="parMatrix"></param>
    ''' <remarks></remarks>
    Public Shared Sub MakeDataTableFromArrayOfString(ByRef outDT As DataTable, ByVal firtElementAsColumnName As Boolean, ParamArray parMatrix As String()())

        ' Reads parMatrix as columns, not rows: each inner array becomes one String column, and
        ' row j takes element j of every array. With firtElementAsColumnName, element 0 names the
        ' column and data starts at 1: {"Name","a","b"} and {"Qty","1","2"} give columns Name and
        ' Qty with rows (a,1) and (b,2). Without the flag the columns are Column1 and Column2 and
        ' the names become data. outDT must already exist, and the row count follows the first
        ' array.
        Try
            Dim j As Integer
            Dim l As Integer
            Dim buildRow As DataRow
            Dim ColName As String
            Dim k As Integer = 1

            'riempie la riga di intestazione
            For Each tmp() As String In parMatrix
                If firtElementAsColumnName Then
                    ' DataColumnCollection rejects a duplicate column name, so two arrays with the
                    ' same first element end up in the catch below.
                    outDT.Columns.Add(New DataColumn(tmp(0), System.Type.GetType("System.String")))
                Else
                    outDT.Columns.Add(New DataColumn("Column" & k.ToString, System.Type.GetType("System.String")))
                End If
                k += 1
            Next

            If firtElementAsColumnName Then
                l = 1
            Else
                l = 0
            End If

            'riempie le righe dati
            For j = l To parMatrix(0).Length - 1
                buildRow = outDT.NewRow()

                k = 1
                For Each tmp() As String In parMatrix
                    If firtElementAsColumnName Then
                        ColName = tmp(0)
                    Else
                        ColName = "Column" & k.ToString
                    End If

                    buildRow.Item(ColName) = tmp(j)

                    k += 1
                Next

                'aggiunge la riga ormai piena
                outDT.Rows.Add(buildRow)
                buildRow = Nothing

            Next

        Catch ex As Exception
            ' Errors are logged and not rethrown, so an empty parMatrix, or an inner array shorter
            ' than the first, leaves the caller with a partly built table.
            ReallyCommonCommand.Log(ex, False, "", True, True)

        End Try

    End Sub

#End Region

#Region "Funzioni utili datatable"

    ''' <summary>
    ''' verifica che la datatable abbia delle modifiche
    ''' </summary>
    ''' <param name="dt">Datatable da verificare </param>
    ''' <returns>restituisce TRUE se sono state rilevate modifiche</returns>
    ''' <remarks></remarks>
    Public Shared Function DataTableHasChanges(ByVal dt As DataTable) As Boolean
        Try

            Dim nChk As Integer 'indice riga da verificare
            Dim StatiModificati As DataRowState

            ' DataRowState values are bit flags (Added 4, Deleted 8, Modified 16), so one And
            ' against their union tests all three; Unchanged and Detached give 0. Deleted rows
            ' remain in Rows until AcceptChanges, so deletions are detected too. The scan stops at
            ' the first changed row.
            StatiModificati = DataRowState.Added Or DataRowState.Deleted Or DataRowState.Modified

            For nChk = 0 To dt.Rows.Count - 1
                If (dt.Rows(nChk).RowState() And StatiModificati) <> 0 Then
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            ErrorLog.Log("Errore in DataTableHasChanges", ex)
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Sets readonly property for each column of datatable
    ''' </summary>
    ''' <param name="dt">Datatable da modificare</param>
    ''' <param name="ReadOnlyFlag">value for readonly properties</param>
    ''' <remarks></remarks>
    Public Shared Sub DataTableSetColumnsReadOnlyFlag(ByVal dt As DataTable, ByVal ReadOnlyFlag As Boolean)
        ' Applies the same ReadOnly value to every column of dt.
        Try
            Dim nChk As Integer 'indice colonna da modificare

            For nChk = 0 To dt.Columns.Count - 1
                dt.Columns(nChk).ReadOnly = ReadOnlyFlag
            Next

        Catch ex As Exception
            ErrorLog.Log("Errore in DataTableSetColumnsReadOnlyFlag", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Pulisce la datatable per ottimizzare l'utilizzo della memoria
    ''' </summary>
    ''' <param name="dt">Datatable da sbiancare</param>
    ''' <param name="InitTableIfNothing">Se TRUE ricrea la datatable</param>
    ''' <remarks></remarks>
    Public Shared Sub ClearDataTable(ByRef dt As DataTable, Optional ByVal InitTableIfNothing As Boolean = False)
        ' Empties a table down to no rows and no columns while keeping the same DataTable object.
        ' For a Nothing dt, the ByRef parameter gets a new table only when InitTableIfNothing is
        ' set; either way nothing else runs.
        Try
            If IsNothing(dt) Then
                If InitTableIfNothing Then
                    dt = New DataTable
                End If
                Exit Sub
            End If


            ' Each step has its own Try and ignores its own failure, so one failing step does not
            ' stop the rest. The order still matters: relations and constraints go first, because
            ' a column they reference cannot be removed, and rows are cleared before columns.
            Try
                ' This first AcceptChanges commits pending edits and drops rows marked Deleted
                ' before the table is taken apart.
                dt.AcceptChanges()
            Catch ex As Exception
                'prosegui
            End Try


            Try
                If (Not IsNothing(dt.ChildRelations)) AndAlso (dt.ChildRelations.Count > 0) Then
                    dt.ChildRelations.Clear()
                End If
            Catch ex As Exception
                'prosegui
            End Try

            Try
                If (Not IsNothing(dt.ParentRelations)) AndAlso (dt.ParentRelations.Count > 0) Then
                    dt.ParentRelations.Clear()
                End If
            Catch ex As Exception
                'prosegui
            End Try

            Try
                If (Not IsNothing(dt.Constraints)) AndAlso (dt.Constraints.Count > 0) Then
                    dt.Constraints.Clear()
                End If
            Catch ex As Exception
                'prosegui
            End Try

            Try
                dt.Clear()
            Catch ex As Exception
                'prosegui
            End Try

            Try
                If (Not IsNothing(dt.Columns)) AndAlso dt.Columns.Count > 0 Then
                    dt.Columns.Clear()
                End If
            Catch ex As Exception
                'prosegui
            End Try

            ' The final AcceptChanges leaves the emptied table with no pending changes.
            Try
                dt.AcceptChanges()
            Catch ex As Exception
                'prosegui
            End Try

        Catch ex As Exception
            ErrorLog.Log("Errore in ClearDataTable", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Rimuove le righe che contengono esclusivamente dei campi nulli !!
    ''' </summary>
    ''' <param name="dt">Datatable da modificare </param>
    ''' <param name="VerifiedColumn">Array con i nomi delle colonne da verificare... se non passato vengono controllate tutte</param>
    ''' <remarks></remarks>
    Public Shared Sub ClearDataTableNullRow(ByRef dt As DataTable, Optional ByVal VerifiedColumn() As String = Nothing)

        Try


            ' With no column list, every column is checked, so only rows that are DBNull
            ' everywhere are removed. An explicit list narrows the test: {"A","B"} removes rows
            ' null in A and B whatever other columns hold. Empty strings are not DBNull and keep a
            ' row.
            If (IsNothing(VerifiedColumn)) Then
                ReDim VerifiedColumn(dt.Columns.Count - 1)
                For i = 0 To dt.Columns.Count - 1
                    VerifiedColumn(i) = dt.Columns(i).ColumnName
                Next
            End If


            Dim j As Integer
            Dim y As Integer
            Dim trovatoCampoNonVuoto As Boolean

            ' Rows are visited from the last index down, because Delete on an Added row removes it
            ' from Rows at once and would shift the indexes of rows a forward loop has not
            ' reached.
            For y = dt.Rows.Count - 1 To 0 Step -1

                ' trovatoCampoNonVuoto starts True and is cleared at the first non-DBNull value,
                ' so it stays True only for a row that is null in every checked column.
                trovatoCampoNonVuoto = True

                For j = 0 To VerifiedColumn.Length - 1
                    If Not IsDBNull(dt.Rows(y)(VerifiedColumn(j))) Then
                        trovatoCampoNonVuoto = False
                        Exit For
                    End If
                Next

                If trovatoCampoNonVuoto Then dt.Rows(y).Delete()

            Next

            ' AcceptChanges turns the Delete marks into removals and also commits every other
            ' pending change, leaving all rows Unchanged.
            dt.AcceptChanges()

        Catch ex As Exception
            ErrorLog.Log("Errore in ClearDataTableNullRow", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Verifica se la query generata sulla DataTable restituisce almeno una riga
    ''' </summary>
    ''' <param name="da">dataAdapter</param>
    ''' <param name="dt">DataTable da verificare</param>
    ''' <param name="condition">Condizione da verificare</param>
    ''' <param name="refreshDataTable">se impostato a falso la datatable non viene aggiornata dalla tabella del database</param>
    ''' <returns>La query include almeno una riga="true", la query non include righe="false"</returns>
    ''' <remarks></remarks>
    Public Shared Function ExistRows4ID(ByVal da As OleDbDataAdapter, ByVal dt As DataTable, ByVal condition As String, Optional ByVal refreshDataTable As Boolean = True) As Boolean

        Dim nVal As DataRow()
        Try
            ' With refreshDataTable, da.Fill reloads dt from the adapter's select before
            ' filtering: keyed rows are refreshed, unkeyed ones appended. condition uses
            ' DataTable.Select syntax, such as "ID = 5", and is evaluated in memory.
            If refreshDataTable Then da.Fill(dt)

            nVal = dt.Select(condition)
            If nVal.Length > 0 Then Return (True)
            Return (False)

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' aggiunge una relazione tra 2 DataTable
    ''' </summary>
    ''' <param name="ds">DataSet su cui aggiungere la relazione</param>
    ''' <param name="MasterTableName">Nome della tabella dataset master</param>
    ''' <param name="MasterTableColumnName">Nome della colonna sulla tabella master</param>
    ''' <param name="ChildTableName">Nome della tabella dataset child</param>
    ''' <param name="ChildTableColumnName">Nome della colonna sulla tabella child</param>
    ''' <param name="DataRelationName">Nome della relazione sul dataset</param>
    ''' <param name="CreateConstraints">Se vera crea il constraint, se falsa non crea constraint</param>
    ''' <param name="AcceptRejectRule"></param>
    ''' <param name="UpdateRule"></param>
    ''' <param name="DeleteRule"></param>
    ''' <remarks></remarks>
    Public Shared Function AddDataRelation(ByVal ds As DataSet, _
                                           ByVal MasterTableName As String, ByVal MasterTableColumnName As String, _
                                           ByVal ChildTableName As String, ByVal ChildTableColumnName As String, _
                                            Optional ByVal DataRelationName As String = "", _
                                            Optional ByVal CreateConstraints As Boolean = True,
                                            Optional ByVal AcceptRejectRule As AcceptRejectRule = Data.AcceptRejectRule.Cascade, _
                                            Optional ByVal UpdateRule As Rule = Data.Rule.Cascade, _
                                            Optional ByVal DeleteRule As Rule = Data.Rule.Cascade) As DataRelation
        Try
            Dim nDataRelation As DataRelation

            'se il nome non viene indicato lo genera automaticamente
            If DataRelationName = "" Then DataRelationName = "Tb_" & MasterTableName & "_2_" & ChildTableName & "___Col_" & MasterTableColumnName & "_2_" & ChildTableColumnName

            ' When no name is given, one is composed from both tables and columns: master M column
            ' Id and child C column MId give "Tb_M_2_C___Col_Id_2_MId". Relation names must be
            ' unique in the DataSet, so adding the same pair twice fails into the catch.
            nDataRelation = New DataRelation(DataRelationName, ds.Tables(MasterTableName).Columns(MasterTableColumnName), ds.Tables(ChildTableName).Columns(ChildTableColumnName), CreateConstraints)

            ds.Relations.Add(nDataRelation)
            ' The rules are set after Relations.Add, once the relation's child-key constraint
            ' exists on the child table. The Cascade defaults make deletes, key updates and
            ' AcceptChanges or RejectChanges on master rows carry over to their child rows.
            nDataRelation.ChildKeyConstraint.AcceptRejectRule = AcceptRejectRule
            nDataRelation.ChildKeyConstraint.DeleteRule = DeleteRule
            nDataRelation.ChildKeyConstraint.UpdateRule = UpdateRule

            Return nDataRelation
        Catch ex As Exception
            ' Errors are logged and Nothing is returned instead of an exception, so callers must
            ' test the result.
            ErrorLog.Log("Errore nell'aggiunta della relazione", ex)

            'queste procedure non devono fermare lo scopo ultimo
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' setta le proprietà principali del datacolumn
    ''' </summary>
    ''' <param name="dc"></param>
    ''' <param name="AllowNull"></param>
    ''' <param name="DefaultValue"></param>
    ''' <param name="ReadOnly"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetDataColumnProperty(ByRef dc As DataColumn _
                                            , Optional ByVal AllowNull As enBool = enBool.Unchanged _
                                            , Optional ByVal DefaultValue As Object = Nothing _
                                            , Optional ByVal [ReadOnly] As enBool = enBool.Unchanged)

        Try
            ' enBool gives each flag a third state, Unchanged, which leaves the column's current
            ' setting alone. DefaultValue Nothing also means "leave as is", so this method cannot
            ' clear a default. DBNull.Value is not Nothing and is applied.
            If AllowNull <> enBool.Unchanged Then
                If AllowNull = enBool.True Then
                    dc.AllowDBNull = True
                Else
                    dc.AllowDBNull = False
                End If
            End If


            If [ReadOnly] <> enBool.Unchanged Then
                If [ReadOnly] = enBool.True Then
                    dc.ReadOnly = True
                Else
                    dc.ReadOnly = False
                End If
            End If


            If Not IsNothing(DefaultValue) Then
                dc.DefaultValue = DefaultValue
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore impostazione proprietà della colonna", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Tri-state flag for SetDataColumnProperty. True is stored as 0 and False as 1, the opposite
    ''' of Boolean conversions, so compare against the members and never convert an enBool to or
    ''' from Boolean.
    ''' </summary>
    Public Enum enBool
        [True] = 0
        [False] = 1
        Unchanged = 2
    End Enum


    ''' <summary>
    ''' setta le proprietà principali di una colonna come AutoIncrement
    ''' </summary>
    ''' <param name="dc"></param>
    ''' <param name="AutoIncrementSeed"></param>
    ''' <param name="AutoIncrementStep"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetupDataColumnAsAutoIncrement(ByRef dc As DataColumn _
                                            , Optional ByVal AutoIncrementSeed As Integer = -1 _
                                            , Optional ByVal AutoIncrementStep As Integer = -1)

        Try
            ' The check comes first because a column's DataType cannot change once the table holds
            ' data; an empty table passes.
            If dc.Table.Rows.Count > 0 Then
                Throw New Exception("Errore SetupDataColumnAsAutoIncrement! Questa procedura va utilizzata PRIMA di caricare dei dati nella tabella.")
            End If

            ' AutoIncrement needs an integral type, so the column becomes Integer. With the
            ' default seed and step of -1, new rows are numbered -1, -2, -3 and so on, which are
            ' negative and cannot match positive keys already loaded.
            dc.DataType = GetType(Integer)
            dc.AutoIncrement = True
            dc.AllowDBNull = False

            ' Seed and step are written only when they differ from the current values.
            If dc.AutoIncrementSeed <> AutoIncrementSeed Then
                dc.AutoIncrementSeed = AutoIncrementSeed
            End If
            If dc.AutoIncrementStep <> AutoIncrementStep Then
                dc.AutoIncrementStep = AutoIncrementStep
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore impostazione proprietà della colonna come AutoIncrement", ex)
            Throw
        End Try

    End Sub

#End Region

#Region "Funzioni utili sulle colonne del datatable"


    ''' <summary>
    ''' Restituisce l'indice dall'elenco delle colonne in base al nome
    ''' </summary>
    ''' <param name="dt">Datatable da verificare </param>
    ''' <param name="ColumnName">Nome della colonna da cercare</param>
    ''' <returns>Restituisce l'indice della colonna</returns>
    ''' <remarks></remarks>
    Public Shared Function GetColumnIndex(ByVal dt As DataTable, ByVal ColumnName As String) As Integer
        Try
            Dim jj As Integer
            ' Both names are lowercased and compared with =, which Option Compare Text already
            ' makes case-insensitive. Returns the first matching position or -1: "NAME" against
            ' columns Id, Name gives 1.
            ColumnName = (ColumnName.ToLower())
            For jj = 0 To dt.Columns.Count - 1
                If (dt.Columns(jj).ColumnName.ToLower() = ColumnName) Then
                    Return (jj)
                End If
            Next

            Return (-1)
        Catch ex As Exception
            ErrorLog.Log("Errore GetColumnIndex", ex)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Converte il campo indicato dal nome contenente un numero di Minuti (es 3857) 
    ''' nella corrispondente espressione di sql per estrarre l'orario nel formato hh:mm
    ''' </summary>
    ''' <param name="pMinutiColumnName"></param>
    ''' <param name="pValueIfNullOrZero">valore da assegnare se la colonna iniziale è a zero o null</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetColumnExpressionDaMinutiAdOrario(ByVal pMinutiColumnName As String, _
                                                               ByVal pValueIfNullOrZero As String) As String
        Dim strNomeColonna As String
        ' A name that already starts with [ is used as given; any other name is wrapped, so Minuti
        ' becomes [Minuti].
        If (pMinutiColumnName.StartsWith("[")) Then
            strNomeColonna = pMinutiColumnName
        Else
            strNomeColonna = "[" & pMinutiColumnName & "]"
        End If

        Dim strOre As String
        ' Hours are the whole part of minutes/60, computed as (m - m % 60) / 60 so the division is
        ' exact: for 3857, 3857 % 60 = 17 and (3857 - 17) / 60 = 64.
        strOre = "((" & strNomeColonna & " - (" & strNomeColonna & " % 60)) / 60)"

        Dim strOreFormat As String
        ' Prefixing '' turns the number into text so LEN counts its digits. Single-digit hours get
        ' a leading space so times align, and single-digit minutes get a leading 0.
        strOreFormat = "IIF(LEN('' + " & strOre & ")=1,' ','')"

        Dim strMinuti As String
        strMinuti = "IIF(LEN('' + (" & strNomeColonna & " % 60))=1,'0','') + (" & strNomeColonna & " % 60)"

        Dim strRis As String
        strRis = " '' + " & strOreFormat & " + " & strOre & " + ':' + " & strMinuti

        ' Null or zero minutes produce pValueIfNullOrZero as a literal. Traced: 125 gives hours 2
        ' padded to " 2" and minutes 5 padded to "05", so " 2:05"; 3857 gives "64:17".
        Return "IIF( (ISNULL(" & strNomeColonna & ", 0) = 0) , '" & pValueIfNullOrZero & "' , " & strRis & " )"

    End Function

#End Region

#Region "Funzioni utili datarow"

    ''' <summary>
    ''' Converte DataRow In String
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <param name="ReportDataType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DataRowToString(ByVal dr As DataRow, Optional ByVal ReportDataType As Boolean = False) As String
        ' Writes each column as [Name]=value; with two trailing spaces, (Null) for DBNull, and the
        ' type name when ReportDataType is set: "[Id - Int32]=5;  [Note - String]=(Null);  ". On
        ' failure it logs and returns an error text holding what was built so far, instead of
        ' throwing.
        Dim PartialRetValue As StringBuilder = New StringBuilder(1000)
        Dim MyDataColum As DataColumn
        Dim FieldType As String

        Try
            For Each MyDataColum In dr.Table.Columns
                If (ReportDataType) Then
                    FieldType = " - " & MyDataColum.DataType.Name
                Else
                    FieldType = ""
                End If

                If IsDBNull(dr(MyDataColum)) Then
                    PartialRetValue.Append("[" & MyDataColum.ColumnName & FieldType & "]=(Null);  ")
                ElseIf IsNothing((dr(MyDataColum))) Then
                    PartialRetValue.Append("[" & MyDataColum.ColumnName & FieldType & "]=(Nothing);  ")
                Else
                    PartialRetValue.Append("[" & MyDataColum.ColumnName & FieldType & "]=" & dr(MyDataColum).ToString() & ";  ")
                End If
            Next

            Return (PartialRetValue.ToString())
        Catch ex As Exception
            ErrorLog.Log("Generata un'eccezione in DataRowToString", ex, False, "PartialRetValue=" & PartialRetValue.ToString())
            Return ("Generata un'eccezione in DataRowToString: " & ex.Message & "  ---  PartialRetValue=" & PartialRetValue.ToString())
        End Try

    End Function


    ''' <summary>
    ''' Verifica se due DataRow sono uguali,
    ''' esegue il .Equals di ogni elemento
    ''' </summary>
    ''' <param name="drA">Riga 1 da verificare </param>
    ''' <param name="drB">Riga 2 da verificare </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DataRowEquals(ByVal drA As DataRow, ByVal drB As DataRow) As Boolean

        Try
            'se hanno un diverso numero di colonne sono diverse
            If (drA.ItemArray.Length <> drB.ItemArray.Length) Then Return (False)

            Dim i As Integer

            For i = 0 To drA.ItemArray.Length - 1
                ' Items are compared by position with Object.Equals, which also compares types: a
                ' boxed Integer 1 and a boxed Long 1 differ, while two DBNull values are equal.
                ' Column names are not compared, only the count and the values.
                If (Not drA(i).Equals(drB(i))) Then
                    Return (False)
                End If
            Next

            Return (True)

        Catch ex As Exception
            ErrorLog.Log("Generata un'eccezione in DataRowEquals", ex)

            Throw
        End Try

    End Function

    Public Shared Function DataRowGetSelectFilterBasedOnKey(ByVal SchemaTable As DataTable, ByVal row As DataRow) As String
        ' Builds a DataTable.Select filter matching row on SchemaTable's primary key, one clause
        ' per key column joined by AND. Strings and Chars are quoted with embedded quotes doubled;
        ' other types are written with ToString. Keys Code = "A'B" and Num = 7 give " ( Code =
        ' 'A''B' )  AND   ( Num = 7 )  ".
        Dim PartialRetValue As String
        Dim i As Integer


        Try
            For i = 0 To SchemaTable.PrimaryKey.Length - 1
                If SchemaTable.PrimaryKey(i).DataType Is GetType(String) Or SchemaTable.PrimaryKey(i).DataType Is GetType(Char) Then
                    PartialRetValue += " ( " & SchemaTable.PrimaryKey(i).ColumnName & " = '" & row(SchemaTable.PrimaryKey(i).ColumnName).ToString().Replace("'", "''") & "' )  AND  "
                ElseIf SchemaTable.PrimaryKey(i).DataType Is GetType(DateTime) Then
                    ' Dates go between # signs in the invariant month-first format the filter
                    ' parser expects.
                    PartialRetValue += " ( " & SchemaTable.PrimaryKey(i).ColumnName & " = #" & CType(row(SchemaTable.PrimaryKey(i).ColumnName), DateTime).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# )  AND  "
                Else
                    PartialRetValue += " ( " & SchemaTable.PrimaryKey(i).ColumnName & " = " & row(SchemaTable.PrimaryKey(i).ColumnName).ToString() & " )  AND  "
                End If
            Next

            ' Every clause ends with " )  AND  ". Cutting the last five characters drops "AND  "
            ' and leaves " )  ". With no key columns the string was never assigned, so Substring
            ' fails and the error is logged and rethrown.
            Return (PartialRetValue.Substring(0, PartialRetValue.Length - 5))
        Catch ex As Exception
            ErrorLog.Log("Generata un'eccezione in DataRowEquals", ex)

            Throw
        End Try

    End Function

    ''' <summary>
    ''' Recupera l'indice della riga del DataTable
    ''' </summary>
    ''' <param name="dr">Riga da verificare</param>
    ''' <returns>Restituisce l'indice della riga o -1</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataRowIndex4DataTable(ByVal dr As DataRow) As Integer

        Try
            Dim i As Integer

            ' Matches by reference identity, not by values, in a linear scan of the row's own
            ' table. A row made with NewRow but not yet added has a Table yet is not in Rows, so
            ' it gets -1.
            For i = 0 To dr.Table.Rows.Count - 1
                If Object.ReferenceEquals(dr, dr.Table.Rows(i)) Then
                    Return (i)
                End If
            Next

            Return (-1)
        Catch ex As Exception
            ErrorLog.Log("Generata un'eccezione in GetDataRowIndex4DataTable", ex)

            Throw
        End Try

    End Function

    ''' <summary>
    ''' Recupera l'indice della riga del DataView
    ''' </summary>
    ''' <param name="dr">Riga da verificare</param>
    ''' <param name="dv">DataView su cui verificare</param>
    ''' <returns>restituisce l'indice della riga o -1</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataRowIndex4DataView(ByVal dr As DataRow, ByVal dv As DataView) As Integer
        Try
            Dim i As Integer

            ' The result is the row's position in the view, after its sort and filter, and can
            ' differ from its table index. A row filtered out of the view gives -1.
            For i = 0 To dv.Count - 1
                If Object.ReferenceEquals(dr, dv(i).Row) Then
                    Return (i)
                End If
            Next

            Return (-1)
        Catch ex As Exception
            ErrorLog.Log("Generata un'eccezione in GetDataRowIndex4DataView", ex)

            Throw
        End Try

    End Function

    ''' <summary>
    ''' Recupera la datarowview dalla datarow dato il dataview 
    ''' </summary>
    ''' <param name="dr">Riga da verificare</param>
    ''' <param name="dv">DataView su cui verificare</param>
    ''' <returns>restituisce il datarowview</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataRowViewFromDataRow(ByVal dr As DataRow, ByVal dv As DataView) As DataRowView
        Try
            Dim i As Integer

            ' Same scan, returning the view's DataRowView wrapper for the row, or Nothing when the
            ' row is not in the view.
            For i = 0 To dv.Count - 1
                If Object.ReferenceEquals(dr, dv(i).Row) Then
                    Return (dv(i))
                End If
            Next

            Return Nothing

        Catch ex As Exception
            ErrorLog.Log("Generata un'eccezione in GetDataRow4DataView", ex)

            Throw
        End Try

    End Function


    ''' <summary>
    ''' Recupera l'indice della riga del DataView in base 0
    ''' </summary>
    ''' <param name="drv">Riga da verificare</param>
    ''' <param name="dv">DataView su cui verificare</param>
    ''' <returns>restituisce l'indice della riga o -1</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataRowViewIndex4DataView(ByVal drv As DataRowView, ByVal dv As DataView) As Integer
        Try
            Dim i As Integer

            ' DataRowView objects are compared by reference, so a wrapper taken from a different
            ' view over the same row never matches.
            For i = 0 To dv.Count - 1
                If Object.ReferenceEquals(drv, dv(i)) Then
                    Return (i)
                End If
            Next

            Return (-1)
        Catch ex As Exception
            ErrorLog.Log("Generata un'eccezione in GetDataRowViewIndex4DataView", ex)

            Throw
        End Try

    End Function

#End Region


#Region "Funzioni di utilità in base alle esigenze"
    ''' <summary>
    ''' Restituisce lo stato del professionista
    ''' </summary>
    ''' <param name="CodFiscPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPersonState(ByVal CodFiscPersona As String, ByVal conn As OleDbConnection) As String
        Try
            ' Looks up the state code by CodiceFiscale, doubling single quotes so the value stays
            ' inside its SQL literal: O'B becomes O''B. The LEFT JOIN keeps persons with no state
            ' row, whose code then comes back null.
            Return (CType(SQLUtils.ExecSqlScalar("SELECT Q_CodStatoPersona.CodStatoPersona FROM Persone LEFT JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona WHERE (Persone.CodiceFiscale='" & CodFiscPersona.Replace("'", "''") & "')", conn, ""), String))
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Restituisce lo stato del professionista
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPersonState(ByVal IDPersona As Integer, ByVal conn As OleDbConnection) As String
        Try
            ' The integer ID is written into the SQL through ToString, so it needs no quoting.
            Return (CType(SQLUtils.ExecSqlScalar("SELECT Q_CodStatoPersona.CodStatoPersona FROM Persone LEFT JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona WHERE (Persone.IDPersona = " & IDPersona.ToString() & ")", conn, ""), String))
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Verifica se esiste un tesserino per il professionista con l'IDPersona indicato
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckPersonBadge(ByVal IDPersona As Integer, ByVal conn As OleDbConnection) As Boolean
        Try
            ' Only the scalar result is tested. The method returns False when
            ' SQLUtils.ExecSqlScalar gives back Nothing, the same value passed as its third
            ' argument, and True otherwise.
            If IsNothing(SQLUtils.ExecSqlScalar("SELECT Badges.IDBadge, Badges.cd_matr, Badges.IDPersona, Badges.numero, Badges.dt_tesserino, Badges.fl_consegnato, Badges.fl_annullato, Badges.progressivo, Badges.password FROM Badges WHERE (Badges.IDPersona = " & IDPersona.ToString() & ")", conn, Nothing)) Then
                Return (False)
            Else
                Return (True)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Restituisce l'IDPersona del professionista selezionato
    ''' </summary>
    ''' <param name="CodFiscPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetIDPersonaFormCodFisc(ByVal CodFiscPersona As String, ByVal conn As OleDbConnection) As Integer

        Try
            ' Tries the people instance first and falls back to a direct query. Each branch of the
            ' If either returns the instance value or sets GloRet False, so the query runs
            ' whenever the instance failed to load, is Nothing or yields an empty string. On
            ' success the lookup runs twice, once to test and once for the value.
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As IXVEBEX.clsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)
            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            ElseIf (tmpClsPeople.GetIdentificativiDaCodiceFiscale(CodFiscPersona).Equals(String.Empty)) Then
                GloRet = False
            Else
                Return (tmpClsPeople.GetIdentificativiDaCodiceFiscale(CodFiscPersona))
            End If

            If (Not GloRet) Then
                ' The fallback query doubles single quotes in the code, passes -1 as
                ' ExecSqlScalar's third argument, and converts the result to Integer with CType.
                Return (CType(SQLUtils.ExecSqlScalar("SELECT Persone.IDPersona FROM Persone WHERE (Persone.CodiceFiscale = '" & CodFiscPersona.Replace("'", "''") & "')", conn, -1), Integer))
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Restituisce il Nome-Cognome dall'IDPersona
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetNomeCognomeCodFiscFromIDPersona(ByVal IDPersona As Integer, ByVal conn As OleDbConnection, Optional ByVal pTrans As OleDbTransaction = Nothing) As String
        Try
            ' Same instance-then-query pattern. The fallback joins name, surname, four spaces and
            ' the fiscal code with &, the string operator of this SQL dialect. Errors are logged
            ' and turned into a bracketed placeholder, so the caller always gets text.
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As clsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)
            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            ElseIf (tmpClsPeople.GetNominativoCodFiscDaIDPersona(IDPersona).Equals(String.Empty)) Then
                GloRet = False
            Else
                Return (tmpClsPeople.GetNominativoCodFiscDaIDPersona(IDPersona))
            End If

            If (Not GloRet) Then
                Return (CType(SQLUtils.ExecSqlScalar("SELECT (Persone.Nome & ' ' & Persone.Cognome & '    ' & Persone.CodiceFiscale) As Nominativo FROM Persone WHERE (Persone.IDPersona = " & IDPersona.ToString() & ")", conn, " <Dati anagrafici del professionista con IDPersona = " & CStr(IDPersona) & " non trovati> ", pTrans), String))
            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, False)
            Return (" <Errore nel recupero le Cognome Nome del professionista con IDPersona = " & CStr(IDPersona) & "> ")
        End Try

    End Function

    ''' <summary>
    ''' Restituisce il codice fiscale dall'IDPersona
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <param name="pTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCodFiscFromIDPersona(ByVal IDPersona As Integer, ByVal conn As OleDbConnection, Optional ByVal pTrans As OleDbTransaction = Nothing) As String
        Try
            ' Same pattern for the fiscal code alone. A missing row or an error both come back as
            ' bracketed placeholder text, not as an exception.
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As clsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)
            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            ElseIf (tmpClsPeople.GetCodiciFiscaleDaIDPersona(IDPersona).Equals(String.Empty)) Then
                GloRet = False
            Else
                Return (tmpClsPeople.GetCodiciFiscaleDaIDPersona(IDPersona))
            End If

            If (Not GloRet) Then
                Return (CType(SQLUtils.ExecSqlScalar("SELECT (Persone.CodiceFiscale) FROM Persone WHERE (Persone.IDPersona = " & IDPersona.ToString() & ")", conn, " <Codice Fiscale del professionista con IDPersona = " & CStr(IDPersona) & " non trovati> ", pTrans), String))
            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, False)
            Return (" <Errore nel recupero le Cognome Nome del professionista con IDPersona = " & CStr(IDPersona) & "> ")
        End Try

    End Function


    ''' <summary>
    ''' Restituisce la data della prima iscrizione di un professionista
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataPrimaIscrizioneProfessionista(ByVal IDPersona As Integer, ByVal conn As OleDbConnection, Optional ByVal dataPrimaIscr As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As Object
        Try
            Dim Sql As String
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As clsPeople

            tmpClsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)
            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            ' dataPrimaIscr chooses between first-registration date and registration date, in the
            ' instance lookup and in the fallback query alike. The fallback reads PersonaAlbi rows
            ' with Ambito A or E and Stato I; when several rows match, the scalar is the first one
            ' the database returns. The result is typed Object, so callers convert it.
            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            Else
                If dataPrimaIscr Then
                    If (tmpClsPeople.GetDataPrimaIscrizioneDaIDPersona(IDPersona).Equals(String.Empty)) Then
                        GloRet = False
                    Else
                        Return (tmpClsPeople.GetDataPrimaIscrizioneDaIDPersona(IDPersona))
                    End If
                Else
                    If (tmpClsPeople.GetDataIscrizioneDaIDPersona(IDPersona).Equals(String.Empty)) Then
                        GloRet = False
                    Else
                        Return (tmpClsPeople.GetDataIscrizioneDaIDPersona(IDPersona))
                    End If
                End If
            End If


            If (Not GloRet) Then
                If dataPrimaIscr Then
                    Sql = "SELECT PersonaAlbi.DataPrimaIscrizione FROM PersonaAlbi WHERE ((PersonaAlbi.IDPersona = " & IDPersona.ToString() & ") And ((PersonaAlbi.Ambito = 'A') Or (PersonaAlbi.Ambito = 'E')) And (PersonaAlbi.Stato = 'I'))"
                Else
                    Sql = "SELECT PersonaAlbi.DataIscrizione FROM PersonaAlbi WHERE ((PersonaAlbi.IDPersona = " & IDPersona.ToString() & ") And ((PersonaAlbi.Ambito = 'A') Or (PersonaAlbi.Ambito = 'E')) And (PersonaAlbi.Stato = 'I'))"
                End If

                Return (SQLUtils.ExecSqlScalar(Sql, conn, Nothing, pTrans))
            End If

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function


    ''' <summary>
    ''' Restituisce la data Anzianità di un professionista
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataAnzianitaProfessionista(ByVal IDPersona As Integer, ByVal conn As OleDbConnection, Optional ByVal pTrans As OleDbTransaction = Nothing) As Object
        Try
            Dim Sql As String
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As clsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)

            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            ' Same pattern for the seniority date, with the same Ambito and Stato filters as the
            ' first-registration fallback.
            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            ElseIf (tmpClsPeople.GetDataAnzianitaDaIDPersona(IDPersona).Equals(String.Empty)) Then
                GloRet = False
            Else
                Return (tmpClsPeople.GetDataAnzianitaDaIDPersona(IDPersona))
            End If

            If (Not GloRet) Then
                Sql = "SELECT PersonaAlbi.DataAnzianita FROM PersonaAlbi WHERE ((PersonaAlbi.IDPersona = " & IDPersona.ToString() & ") And ((PersonaAlbi.Ambito = 'A') Or (PersonaAlbi.Ambito = 'E')) And (PersonaAlbi.Stato = 'I'))"
                Return (SQLUtils.ExecSqlScalar(Sql, conn, Nothing, pTrans))
            End If

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function


    ''' <summary>
    ''' Restituisce la data della prima iscrizione di un Praticante
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataPrimaIscrizionePraticante(ByVal IDPersona As Integer, ByVal conn As OleDbConnection, Optional ByVal dataPrimaIscr As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As Object
        Try
            Dim Sql As String
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As clsPeople

            tmpClsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)

            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            ' The instance branch calls the same two lookups as the professional variant. Only the
            ' fallback query differs, filtering on Ambito P instead of A or E.
            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            Else
                If dataPrimaIscr Then
                    If (tmpClsPeople.GetDataPrimaIscrizioneDaIDPersona(IDPersona).Equals(String.Empty)) Then
                        GloRet = False
                    Else
                        Return (tmpClsPeople.GetDataPrimaIscrizioneDaIDPersona(IDPersona))
                    End If
                Else
                    If (tmpClsPeople.GetDataIscrizioneDaIDPersona(IDPersona).Equals(String.Empty)) Then
                        GloRet = False
                    Else
                        Return (tmpClsPeople.GetDataIscrizioneDaIDPersona(IDPersona))
                    End If
                End If
            End If

            If (Not GloRet) Then
                If dataPrimaIscr Then
                    Sql = "SELECT PersonaAlbi.DataPrimaIscrizione FROM PersonaAlbi WHERE ((PersonaAlbi.IDPersona = " & IDPersona.ToString() & ") And (PersonaAlbi.Ambito = 'P') And (PersonaAlbi.Stato = 'I'))"
                Else
                    Sql = "SELECT PersonaAlbi.DataIscrizione FROM PersonaAlbi WHERE ((PersonaAlbi.IDPersona = " & IDPersona.ToString() & ") And (PersonaAlbi.Ambito = 'P') And (PersonaAlbi.Stato = 'I'))"
                End If

                Return (SQLUtils.ExecSqlScalar(Sql, conn, Nothing, pTrans))
            End If
        Catch ex As Exception
            Throw (ex)
        End Try

    End Function

    ''' <summary>
    ''' Restituisce l'anno della prima iscrizione di un professionista
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAnnoPrimaIscrizioneProfessionista(ByVal IDPersona As Integer, ByVal conn As OleDbConnection, Optional ByVal dataPrimaIscr As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As Integer
        Try

            Dim dtPrimaIscr As Object
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As clsPeople

            tmpClsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)
            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            ' The instance value is converted with CInt and is read the same way whatever
            ' dataPrimaIscr says. In the fallback the full date comes from
            ' GetDataPrimaIscrizioneProfessionista and only its Year is kept, with -1 when that
            ' returns Nothing.
            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            ElseIf (tmpClsPeople.GetAnnoPrimaIscrizioneDaIDPersona(IDPersona).Equals(String.Empty)) Then
                GloRet = False
            Else
                Return (CInt(tmpClsPeople.GetAnnoPrimaIscrizioneDaIDPersona(IDPersona)))
            End If

            If (Not GloRet) Then

                dtPrimaIscr = GetDataPrimaIscrizioneProfessionista(IDPersona, conn, dataPrimaIscr, pTrans)
                If (IsNothing(dtPrimaIscr)) Then
                    Return (-1)
                Else
                    Return (CDate(dtPrimaIscr).Year)
                End If
            End If

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function

    ''' <summary>
    ''' Restituisce l'anno della prima iscrizione di un praticante
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAnnoPrimaIscrizionePraticante(ByVal IDPersona As Integer, ByVal conn As OleDbConnection, Optional ByVal dataPrimaIscr As Boolean = True, Optional ByVal pTrans As OleDbTransaction = Nothing) As Integer
        Try

            Dim dtPrimaIscr As Object
            Dim GloRet As Boolean = True
            Dim tmpClsPeople As clsPeople

            tmpClsPeople = Nothing

            Try
                tmpClsPeople = clsPeople.GetClsPeopleInstance(conn, True)
            Catch tmpEX As Exception
                tmpClsPeople = Nothing
                GloRet = False
            End Try

            ' Same as the professional year lookup, except that the fallback date comes from
            ' GetDataPrimaIscrizionePraticante.
            If (IsNothing(tmpClsPeople)) Then
                GloRet = False
            ElseIf (tmpClsPeople.GetAnnoPrimaIscrizioneDaIDPersona(IDPersona).Equals(String.Empty)) Then
                GloRet = False
            Else
                Return (CInt(tmpClsPeople.GetAnnoPrimaIscrizioneDaIDPersona(IDPersona)))
            End If

            If (Not GloRet) Then
                dtPrimaIscr = GetDataPrimaIscrizionePraticante(IDPersona, conn, dataPrimaIscr, pTrans)
                If (IsNothing(dtPrimaIscr)) Then
                    Return (-1)
                Else
                    Return (CDate(dtPrimaIscr).Year)
                End If
            End If

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function


    ''' <summary>
    ''' Restituisce true se lo stato della persona è PI o TI
    ''' </summary>
    ''' <param name="IDPersona"></param>
    ''' <param name="conn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsInternal(ByVal IDPersona As Integer, ByVal conn As OleDbConnection) As Boolean

        Try
            ' String.Equals is ordinal and ignores Option Compare Text, so only the exact
            ' uppercase codes PI and TI return True. -1 is passed as ExecSqlScalar's third
            ' argument before the CType to String.
            Dim StatoMorosita As String = CType(SQLUtils.ExecSqlScalar("SELECT Q_CodStatoPersona.CodStatoPersona FROM Q_CodStatoPersona WHERE (Q_CodStatoPersona.IDPersona = " & IDPersona.ToString() & ")", conn, -1), String)

            If StatoMorosita.Equals("PI") Or StatoMorosita.Equals("TI") Then
                Return (True)
            Else
                Return (False)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' verifica se un'iscrizione è tramite trasferimento
    ''' </summary>
    ''' <param name="IDPersona">IDPersona</param>
    ''' <param name="conn">Connessione al db</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsRegistrationByTransfer(ByVal IDPersona As Integer, ByVal conn As OleDbConnection) As Boolean
        Try
            Dim cTipoIscrizione As String

            ' The value is trimmed and uppercased before the exact Equals against ISTR, so " istr
            ' " also counts. Errors are logged and reported as False rather than thrown.
            cTipoIscrizione = CType(SQLUtils.ExecSqlScalar("SELECT [PersonaAlbi].[TipoIscrizioneAlbo] FROM [PersonaAlbi] WHERE ([PersonaAlbi].[IDPersona] = " & IDPersona.ToString() & ")", conn, -1), String)

            If (cTipoIscrizione.Trim().ToUpper().Equals("ISTR")) Then
                Return (True)
            Else
                Return (False)
            End If

        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return (False)

        End Try

    End Function

    ''' <summary>
    ''' Restituisce la data di Inizio delle lezioni di un edizione
    ''' </summary>
    ''' <param name="connection"></param>
    ''' <param name="IDEdition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEditionBeginDate(ByVal connection As OleDbConnection, ByVal IDEdition As Integer) As String

        ' Min over the joined lessons gives the first lesson date. An edition without lessons
        ' yields DBNull, and the method then returns "". The date uses the current culture's short
        ' date pattern.
        Dim DBObject As Object = SQLUtils.ExecSqlScalar("SELECT Min(Lezioni.DataLezione) AS [DataInizioEdizione] FROM Edizioni INNER JOIN Lezioni ON Edizioni.IDEdizione = Lezioni.IDEdizione WHERE(Edizioni.IDEdizione = " & IDEdition.ToString() & ")", connection, DBNull.Value)

        If Not IsNothing(DBObject) And Not IsDBNull(DBObject) Then
            Return (CDate(DBObject).ToShortDateString())
        Else
            Return ("")
        End If


    End Function


    ''' <summary>
    ''' Numero di lezioni registrate per l'edizione
    ''' </summary>
    ''' <param name="connection"></param>
    ''' <param name="IDEdition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetLezioniCount(ByVal connection As OleDbConnection, ByVal IDEdition As Integer) As Integer

        ' Counts lessons through the inner join, so an edition with none gives 0. The scalar
        ' passes through ISIVarie.NullToInteger with 0.
        Return (ISIVarie.NullToInteger(SQLUtils.ExecSqlScalar("SELECT Count(Lezioni.IDLezione) AS [NumLezioni] FROM Edizioni INNER JOIN Lezioni ON Edizioni.IDEdizione = Lezioni.IDEdizione WHERE(Edizioni.IDEdizione = " & IDEdition.ToString() & ")", connection, 0), 0))

    End Function


    ''' <summary>
    ''' Verifica se un'edizione è gratuita
    ''' </summary>
    ''' <param name="connection"></param>
    ''' <param name="IDEdition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEditionFreeFlag(ByVal connection As OleDbConnection, ByVal IDEdition As Integer) As Boolean
        ' A missing edition or a null flag gives False; otherwise CBool converts the stored value,
        ' so a nonzero number gives True.
        Dim DBObject As Object = SQLUtils.ExecSqlScalar("SELECT Edizioni.flgGratuito FROM Edizioni WHERE(Edizioni.IDEdizione = " & IDEdition.ToString() & ")", connection, DBNull.Value)

        If Not IsNothing(DBObject) And Not IsDBNull(DBObject) Then
            Return (CBool(DBObject))
        Else
            Return (False)
        End If

    End Function

#End Region

#Region "Query comuni"


    ''' <summary>
    ''' restituisce la query per la generazione dei codici Materia testuali
    ''' </summary>
    ''' <param name="pAddEmptyLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetQuery4CodMateria(ByVal pAddEmptyLine As Boolean) As String
        ' Builds a three-level nested SELECT over L_EvFormMaterie that turns each CodMateria into
        ' a short code and a code-plus-name description. The levels are easiest to read from the
        ' innermost outwards.
        Dim GloRet As String = ""

        ' The outer level cuts Num2ConPunti at its own first dot and joins Lettera and Num1, then
        ' a dot and Num2 only when Num2 is not empty. On B.4.7.1\Z: Num1 = 4, Num2ConPunti = 7.1,
        ' Num2 = 7, so CodiceMateria = B4.7. On B.4\Z, Num2 is empty and the code is B4.
        GloRet += " SELECT                                                                                 " & vbCrLf
        GloRet += "        Lettera & Num1 & Iif(Num2 <> '', '.', '') & Num2 AS CodiceMateria,              " & vbCrLf
        GloRet += "        Lettera & Num1 & Iif(Num2 <> '', '.', '') & Num2 & ' - ' & Nome AS CodMatDescr  " & vbCrLf
        GloRet += " FROM   (SELECT CodMatTrimmed,                                                          " & vbCrLf
        GloRet += "                Lettera,                                                                " & vbCrLf
        GloRet += "                Num1,                                                                   " & vbCrLf
        GloRet += "                Num2ConPunti,                                                           " & vbCrLf
        GloRet += "                Instr(Num2ConPunti, '.')                                                " & vbCrLf
        GloRet += "                       AS PointPosNum2,                                                 " & vbCrLf
        GloRet += "                Iif(PointPosNum2 > 0, LEFT(Num2ConPunti, PointPosNum2 - 1),             " & vbCrLf
        GloRet += "                Num2ConPunti                                                            " & vbCrLf
        GloRet += "                       ) AS                                                             " & vbCrLf
        GloRet += "                Num2,                                                                   " & vbCrLf
        GloRet += "                Nome                                                                    " & vbCrLf
        GloRet += "         FROM   (SELECT CodMatTrimmed,                                                  " & vbCrLf
        GloRet += "                        FirstPointPos,                                                  " & vbCrLf
        GloRet += "                        SecondPointPos,                                                 " & vbCrLf
        GloRet += "                        SlashPos,                                                       " & vbCrLf
        GloRet += "                        LEFT(CodMatTrimmed, 1)                                          " & vbCrLf
        GloRet += "                                AS Lettera,                                             " & vbCrLf
        GloRet += "                        Iif(FirstPointPos = 0, '', ( Iif(SecondPointPos = 0,            " & vbCrLf
        GloRet += "                        Mid(CodMatTrimmed,                                              " & vbCrLf
        GloRet += "                        FirstPointPos + 1,                                              " & vbCrLf
        GloRet += "                        SlashPos - FirstPointPos - 1), Mid(                             " & vbCrLf
        GloRet += "                          CodMatTrimmed, FirstPointPos + 1,                             " & vbCrLf
        GloRet += "                          SecondPointPos - FirstPointPos                                " & vbCrLf
        GloRet += "                          - 1)) ))                                                      " & vbCrLf
        GloRet += "                                AS Num1,                                                " & vbCrLf
        GloRet += "                        Iif(FirstPointPos = 0, '', ( Iif(SecondPointPos = 0, '',        " & vbCrLf
        GloRet += "                                                     Mid(CodMatTrimmed,                 " & vbCrLf
        GloRet += "                                                     SecondPointPos + 1,                " & vbCrLf
        GloRet += "                        SlashPos - SecondPointPos - 1)) ))                              " & vbCrLf
        GloRet += "                                AS Num2ConPunti,                                        " & vbCrLf
        GloRet += "                        Nome                                                            " & vbCrLf
        ' The innermost level trims CodMateria and finds the first dot, then the second dot, then
        ' the backslash, each search starting just past the previous position. The middle level
        ' takes the first character as Lettera. Num1 runs from after the first dot up to the
        ' second dot, or to the backslash when there is no second dot. Num2ConPunti runs from the
        ' second dot to the backslash.
        GloRet += "                 FROM   (SELECT Trim([CodMateria])                                      " & vbCrLf
        GloRet += "                                AS                                                      " & vbCrLf
        GloRet += "                                CodMatTrimmed,                                          " & vbCrLf
        GloRet += "                                Instr([CodMatTrimmed], '.')                             " & vbCrLf
        GloRet += "                                AS                                                      " & vbCrLf
        GloRet += "                                FirstPointPos,                                          " & vbCrLf
        GloRet += "                                Instr([FirstPointPos] + 1, [CodMatTrimmed], '.')        " & vbCrLf
        GloRet += "                                AS                                                      " & vbCrLf
        GloRet += "                                SecondPointPos,                                         " & vbCrLf
        GloRet += "                                Instr([SecondPointPos] + 1, [CodMatTrimmed], '\')       " & vbCrLf
        GloRet += "                                AS                                                      " & vbCrLf
        GloRet += "                                SlashPos,                                               " & vbCrLf
        GloRet += "                                Nome                                                    " & vbCrLf
        GloRet += "                         FROM   L_EvFormMaterie                                         " & vbCrLf
        GloRet += "                         WHERE  CodMateria LIKE '%\2016%') AS Cmat1) AS Cmat2) AS       " & vbCrLf
        GloRet += "        Cmat3                                                                           " & vbCrLf
        ' The optional extra row adds a pair of empty strings through UNION, which also removes
        ' duplicate rows. It comes from Z_Ordini, so the blank row appears only when that table
        ' holds at least one row.
        If pAddEmptyLine Then
            GloRet += "  UNION   SELECT '', ''  FROM Z_Ordini "
        End If


        Return GloRet

    End Function

#End Region

#Region "Funzioni di utilità - CodiceEventoCN"

    ''' <summary>
    ''' Verifica se il CodiceEventoCN è già assegnato a qualche evento
    ''' </summary>
    ''' <param name="parConnection"></param>
    ''' <param name="parIDEdizioneCodiceEventoCN"></param>
    ''' <param name="parCodiceEventoCN"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AlreadyUsedCodiceEventoCNEdizioni(ByVal parConnection As OleDbConnection, ByVal parIDEdizioneCodiceEventoCN As Integer, ByVal parCodiceEventoCN As String) As Boolean
        Dim Sql As String
        Dim DBObject As Object

        ' Counts other editions that carry the code, leaving out parIDEdizioneCodiceEventoCN
        ' itself, so saving an edition with its own code is no conflict. Edition 10 holds code X:
        ' checking X for edition 10 counts 0 and returns False, for edition 11 counts 1 and
        ' returns True.
        Sql = "SELECT COUNT(IDEdizione) FROM Edizioni WHERE ((Edizioni.IDEdizione <> " & CStr(parIDEdizioneCodiceEventoCN) & ") And (Edizioni.CodiceAccreditamentoEventoCN = '" & (parCodiceEventoCN.Replace("'", "''")) & "'))"
        DBObject = False

        DBObject = SQLUtils.ExecSqlScalar(Sql, parConnection, DBNull.Value)

        If Not IsNothing(DBObject) And Not IsDBNull(DBObject) Then
            If CInt(DBObject) > 0 Then
                Return (True)
            Else
                Return (False)
            End If
        Else
            Return (False)
        End If

    End Function

    ''' <summary>
    ''' Verifica se il CodiceEventoCN è già assegnato a qualche accredito della persona
    ''' </summary>
    ''' <param name="parConnection"></param>
    ''' <param name="parIDPersona"></param>
    ''' <param name="parCodiceEventoCN"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AlreadyUsedCodiceEventoCNAccrediti(ByVal parConnection As OleDbConnection, ByVal parIDPersona As Integer, ByVal parCodiceEventoCN As String) As Boolean
        Dim Sql As String
        Dim DBObject As Object

        ' Same count scoped to one person's accreditations. No row is excluded, so any existing
        ' accreditation with the code returns True.
        Sql = "SELECT COUNT(IDAccredito) FROM Accrediti WHERE ((Accrediti.IDPersona = " & parIDPersona.ToString() & ") And (Accrediti.CodiceAccreditamentoEventoCN = '" & (parCodiceEventoCN.Replace("'", "''")) & "'))"
        DBObject = False

        DBObject = SQLUtils.ExecSqlScalar(Sql, parConnection, DBNull.Value)

        If Not IsNothing(DBObject) And Not IsDBNull(DBObject) Then
            If CInt(DBObject) > 0 Then
                Return (True)
            Else
                Return (False)
            End If
        Else
            Return (False)
        End If

    End Function

#End Region

#Region "Funzioni utili collegate a connessione OleDB e MDB-Access file"
    ''' <summary>
    ''' Estrae il percorso completo del Database da una stringa di connessione 
    ''' </summary>
    ''' <param name="ConnectionString">Stringa di connessione al database </param>
    ''' <returns>Restituisce percorso del database </returns>
    ''' <remarks></remarks>
    Public Shared Function GetDbFullPathNameFromConnectionString(ByVal ConnectionString As String) As String
        Try
            ' Splitting on both ; and = flattens the string into alternating keys and values:
            ' Provider=P;Data Source=db.mdb;Mode=M gives [Provider, P, Data Source, db.mdb, Mode,
            ' M], and the token after the Data Source key is returned. The loop stops one short of
            ' the end so i + 1 stays in range. A key with extra spaces does not match, and a value
            ' containing = is cut at it.
            Dim ConnStrings() As String = ConnectionString.Split(New Char() {";"c, "="c})
            Dim i As Integer

            For i = 0 To ConnStrings.Length - 2
                If ConnStrings(i).ToUpper() = "Data Source".ToUpper() Then
                    Return (ConnStrings(i + 1))
                End If
            Next

            ' Returns an empty string when no Data Source key is present.
            Return ("")
        Catch ex As Exception
            ErrorLog.Log("Errore nel recupero del percorso del database dalla stringa di connessione", ex)
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Crea una stringa di connessione OLE DB
    ''' </summary>
    ''' <param name="DatabaseFullPathName">Percorso completo del database</param>
    ''' <param name="DatabasePassword">Password del database</param>
    ''' <param name="ConnectionStringExtraParameters"></param>
    ''' <returns>Restituisce la stringa di connessione</returns>
    ''' <remarks></remarks>
    Public Shared Function GetOleDbConnectionStringToMDB(ByVal DatabaseFullPathName As String _
                                            , Optional ByVal DatabasePassword As String = "" _
                                            , Optional ByVal ConnectionStringExtraParameters As String = "") As String

        Try
            ' A path that does not exist is rejected before the string is built, so the error
            ' shows here rather than at Open. Mode=Share Deny None lets other processes open the
            ' same file. The password and extra parameters are appended as given, each after a
            ' semicolon.
            If Not (File.Exists(DatabaseFullPathName)) Then
                Throw New Exception("Errore: Il database indicato non esiste. '" & DatabaseFullPathName & "'")
            End If


            Dim MyConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabaseFullPathName & ";Mode=Share Deny None;Jet OLEDB:Engine Type=5"

            If Not DatabasePassword = "" Then
                MyConnectionString += ";Jet OLEDB:Database Password=" & DatabasePassword
            End If


            If Not (ConnectionStringExtraParameters = "") Then
                MyConnectionString += ";" & ConnectionStringExtraParameters
            End If


            Return (MyConnectionString)

        Catch ex As Exception
            ErrorLog.Log("Errore nella creazione della stringa di connessione OleDB", ex, False, "DatabaseFullPathName=" & DatabaseFullPathName)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Crea una nuova connessione OLE DB
    ''' </summary>
    ''' <param name="DatabaseFullPathName">Percorso completo del database</param>
    ''' <param name="DatabasePassword">Password del database</param>
    ''' <param name="ConnectionStringExtraParameters"></param>
    ''' <returns>Restituisce la connessione</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateNewOleDbConnectionMDB(ByVal DatabaseFullPathName As String _
                                            , Optional ByVal DatabasePassword As String = "" _
                                            , Optional ByVal ConnectionStringExtraParameters As String = "" _
                                            , Optional ByVal OpenNewConnection As Boolean = True) As OleDbConnection

        Dim CurrentSQLDBConnection As OleDbConnection

        Try
            ' Builds the same string as GetOleDbConnectionStringToMDB inline on the connection. If
            ' the file check throws, CurrentSQLDBConnection is still Nothing when the catch hands
            ' it to CloseAndDisposeOleDbConnection, which skips Nothing.
            If Not (File.Exists(DatabaseFullPathName)) Then
                Throw New Exception("Errore: Il database indicato non esiste. '" & DatabaseFullPathName & "'")
            End If

            CurrentSQLDBConnection = New OleDbConnection()
            CurrentSQLDBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabaseFullPathName & ";Mode=Share Deny None;Jet OLEDB:Engine Type=5"

            If Not DatabasePassword = "" Then
                CurrentSQLDBConnection.ConnectionString += ";Jet OLEDB:Database Password=" & DatabasePassword
            End If


            If Not (ConnectionStringExtraParameters = "") Then
                CurrentSQLDBConnection.ConnectionString += ";" & ConnectionStringExtraParameters
            End If

            ' With OpenNewConnection False, the caller receives a configured but closed
            ' connection.
            If OpenNewConnection Then CurrentSQLDBConnection.Open()

            Return (CurrentSQLDBConnection)

        Catch ex As Exception

            ErrorLog.Log("Errore nella creazione della connessione OleDB", ex, False, "DatabaseFullPathName=" & DatabaseFullPathName)
            CloseAndDisposeOleDbConnection(CurrentSQLDBConnection)
            Throw
        End Try

    End Function

    Public Shared Function CreateNewOleDbConnectionXLS(ByVal pXlsFile As String _
                                        , Optional ByVal ConnectionStringExtraParameters As String = "" _
                                        , Optional ByVal OpenNewConnection As Boolean = True _
                                        , Optional ByVal pLoadAllColumnAsString As Boolean = False) As OleDbConnection

        Dim CurrentSQLDBConnection As OleDbConnection


        Try
            If Not (File.Exists(pXlsFile)) Then
                Throw New Exception("Errore: Il database indicato non esiste. '" & pXlsFile & "'")
            End If

            CurrentSQLDBConnection = New OleDbConnection()

            Dim Provider As String
            Dim Version As String
            Dim IMEX As String = ""

            ' The extension picks the provider and the version string in Extended Properties: .xls
            ' uses the 4.0 provider, while .xlsx, .xlsb and .xlsm use the 12.0 provider, each with
            ' its own version. A .xlsx path does not end in .xls, so the tests never overlap, and
            ' only these four extensions set Provider and Version.
            If (pXlsFile.ToLower().EndsWith(".xls")) Then
                Provider = "Microsoft.Jet.OLEDB.4.0"
                Version = "Excel 8.0"
            End If

            If (pXlsFile.ToLower().EndsWith(".xlsx")) Then
                Provider = "Microsoft.ACE.OLEDB.12.0"
                Version = "Excel 12.0 Xml"
            End If

            If (pXlsFile.ToLower().EndsWith(".xlsb")) Then
                Provider = "Microsoft.ACE.OLEDB.12.0"
                Version = "Excel 12.0"
            End If

            If (pXlsFile.ToLower().EndsWith(".xlsm")) Then
                Provider = "Microsoft.ACE.OLEDB.12.0"
                Version = "Excel 12.0 Macro"
            End If

            ' HDR=YES reads the first sheet row as column names. IMEX=1 is added when every column
            ' should come back as text instead of a type inferred by the provider.
            If (pLoadAllColumnAsString) Then
                IMEX = ";IMEX=1"
            End If

            ' Extended Properties is wrapped in double quotes (Chr(34)) because its value contains
            ' semicolons of its own.
            CurrentSQLDBConnection.ConnectionString = "Provider=" & Provider & ";Data Source=" & pXlsFile & ";Extended Properties=" + Chr(34) & Version & ";HDR=YES" & IMEX & Chr(34)

            If Not (ConnectionStringExtraParameters = "") Then
                CurrentSQLDBConnection.ConnectionString += ";" & ConnectionStringExtraParameters
            End If

            Dim GloRet As Boolean = False
            ' Only .xls files get a test open. A failure with the 4.0 provider switches to 12.0,
            ' and a failure there to 16.0, both with the same version string. The 16.0 string is
            ' set but not tested here; it is opened below only when OpenNewConnection is set,
            ' where a failure propagates.
            If (Provider.Equals("Microsoft.Jet.OLEDB.4.0")) Then
                'il provider Jet non apre alcuni file xls generati con strumenti non Microsoft
                Try
                    CurrentSQLDBConnection.Open()
                Catch ex As Exception
                    GloRet = True 'Cerco l'altro provider
                End Try
                If (GloRet) Then
                    'riprova con il provider ACE
                    GloRet = False
                    Provider = "Microsoft.ACE.OLEDB.12.0"
                    Version = "Excel 8.0"
                    CurrentSQLDBConnection.ConnectionString = "Provider=" & Provider & ";Data Source=" & pXlsFile & ";Extended Properties=" + Chr(34) & Version & ";HDR=YES" & IMEX & Chr(34) & If(ConnectionStringExtraParameters = "", "", ";" & ConnectionStringExtraParameters)

                    Try
                        CurrentSQLDBConnection.Open()
                    Catch ex As Exception
                        GloRet = True 'Cerco l'altro provider
                    End Try

                    If GloRet Then
                        GloRet = False
                        Provider = "Microsoft.ACE.OLEDB.16.0"
                        Version = "Excel 8.0"
                        CurrentSQLDBConnection.ConnectionString = "Provider=" & Provider & ";Data Source=" & pXlsFile & ";Extended Properties=" + Chr(34) & Version & ";HDR=YES" & IMEX & Chr(34) & If(ConnectionStringExtraParameters = "", "", ";" & ConnectionStringExtraParameters)
                    End If


                End If

                ' The test connection is closed again, so the state the caller receives depends
                ' only on OpenNewConnection.
                If (CurrentSQLDBConnection.State = ConnectionState.Open) Then CurrentSQLDBConnection.Close()
            End If


            If OpenNewConnection Then CurrentSQLDBConnection.Open()


            Return (CurrentSQLDBConnection)

        Catch ex As Exception
            ErrorLog.Log("Errore nella creazione della connessione OleDB", ex, False, "ExcelFileFullPathName=" & pXlsFile)
            CloseAndDisposeOleDbConnection(CurrentSQLDBConnection)
            Throw
        End Try

    End Function


    ''' <summary>
    ''' apre una connessione alle dBase (folder)
    ''' </summary>
    ''' <param name="DatabasePath"></param>
    ''' <param name="ConnectionStringExtraParameters"></param>
    ''' <param name="OpenNewConnection"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateNewOleDbConnectionDBase4(ByVal DatabasePath As String _
                                        , Optional ByVal ConnectionStringExtraParameters As String = "" _
                                        , Optional ByVal OpenNewConnection As Boolean = True) As OleDbConnection

        Dim CurrentSQLDBConnection As OleDbConnection

        Try
            ' The trailing backslash is removed before the existence check. The folder itself is
            ' the data source, and the provider treats the files inside it as tables.
            If (DatabasePath.EndsWith("\")) Then
                DatabasePath = DatabasePath.Substring(0, DatabasePath.Length - 1)
            End If

            If Not (Directory.Exists(DatabasePath)) Then
                Throw New Exception("Errore: Il database/folder indicato non esiste. '" & DatabasePath & "'")
            End If

            CurrentSQLDBConnection = New OleDbConnection()
            CurrentSQLDBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabasePath & ";" & _
                                                        "Extended Properties=dBASE IV;" & _
                                                        "User ID=Admin;" & _
                                                        "Password="

            If Not (ConnectionStringExtraParameters = "") Then
                CurrentSQLDBConnection.ConnectionString += ";" & ConnectionStringExtraParameters
            End If

            If OpenNewConnection Then CurrentSQLDBConnection.Open()


            Return (CurrentSQLDBConnection)

        Catch ex As Exception
            ErrorLog.Log("Errore nella creazione della connessione OleDB", ex, False, "DatabasePath=" & DatabasePath)
            CloseAndDisposeOleDbConnection(CurrentSQLDBConnection)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Esegue la copia della connessione OleDB
    ''' </summary>
    ''' <param name="DBConn">Connessione da copiare</param>
    ''' <param name="OpenNewConnection">Determina se aprire la nuova connessione</param>
    ''' <returns>Restituisce una nuova connessione</returns>
    ''' <remarks></remarks>
    Public Shared Function CloneOleDbConnection(ByVal DBConn As OleDbConnection, Optional ByVal OpenNewConnection As Boolean = True) As OleDbConnection

        Try

            ' Only ConnectionString is copied, so the clone has its own state and no shared
            ' transaction. Once the source has been opened, ADO.NET may drop the password from
            ' ConnectionString unless Persist Security Info is true, so a clone of an open
            ' connection can lack it.
            Dim CurrentSQLDBConnection As OleDbConnection = New OleDbConnection()
            CurrentSQLDBConnection.ConnectionString = DBConn.ConnectionString

            If OpenNewConnection Then CurrentSQLDBConnection.Open()

            Return (CurrentSQLDBConnection)

        Catch ex As Exception
            ErrorLog.Log("Errore nella copia della connessione", ex)
            Throw
        End Try

    End Function

    Public Shared Function CloneOleDbConnection(ByVal DBConn As SqlClient.SqlConnection, Optional ByVal OpenNewConnection As Boolean = True) As SqlClient.SqlConnection

        Try

            ' Same ConnectionString copy for a SqlConnection, with the same optional Open.
            Dim CurrentSQLDBConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection()
            CurrentSQLDBConnection.ConnectionString = DBConn.ConnectionString

            If OpenNewConnection Then CurrentSQLDBConnection.Open()

            Return (CurrentSQLDBConnection)

        Catch ex As Exception
            ErrorLog.Log("Errore nella copia della connessione", ex)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Esegue la Chiusura e dispose della connessione Ole db
    ''' </summary>
    ''' <param name="DBConn">Connessione da chiudere e distruggere</param>
    ''' <remarks></remarks>
    Public Shared Sub CloseAndDisposeOleDbConnection(ByRef DBConn As OleDbConnection)

        Try
            ' DBConn is ByRef, so the caller's variable ends up Nothing. Close, Dispose and the
            ' reset each have their own Try, so a failure in one does not skip the next, and a
            ' second call on the same variable, or a call with Nothing, does nothing.
            If Not IsNothing(DBConn) Then
                Try
                    DBConn.Close()
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso chiuderla
                End Try

                Try
                    DBConn.Dispose()
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso fare il dispose
                End Try

                Try
                    DBConn = Nothing
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso distruggerla
                End Try
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore nella chiusura e dispose della connessione", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Esegue la Chiusura e dispose della connessione
    ''' </summary>
    ''' <param name="DBConn">Connessione da chiudere e distruggere</param>
    ''' <remarks></remarks>
    Public Shared Sub CloseAndDisposeOleDbConnection(ByRef DBConn As System.Data.IDbConnection)

        Try
            ' Same sequence for any IDbConnection. Overload resolution picks the exact-type
            ' overloads for variables typed OleDbConnection or SqlConnection, so this one serves
            ' variables typed as the interface.
            If Not IsNothing(DBConn) Then
                Try
                    DBConn.Close()
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso chiuderla
                End Try

                Try
                    DBConn.Dispose()
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso fare il dispose
                End Try

                Try
                    DBConn = Nothing
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso distruggerla
                End Try
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore nella chiusura e dispose della connessione", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Esegue la Chiusura e dispose della connessione SQL
    ''' </summary>
    ''' <param name="DBConn">Connessione da chiudere e distruggere</param>
    ''' <remarks></remarks>
    Public Shared Sub CloseAndDisposeOleDbConnection(ByRef DBConn As Data.SqlClient.SqlConnection)

        Try
            If Not IsNothing(DBConn) Then
                Try
                    DBConn.Close()
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso chiuderla
                End Try

                Try
                    DBConn.Dispose()
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso fare il dispose
                End Try

                Try
                    DBConn = Nothing
                Catch ex As Exception
                    'se non c'è la connessione certamente non posso distruggerla
                End Try
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore nella chiusura e dispose della connessione", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' La funzione carica l'intero foglio excel in un datatable
    ''' </summary>
    ''' <param name="pExcelFile">File Xls o xlsx</param>
    ''' <param name="pExcekWorkSheetName">Nome del foglio se non viene indicato prende il primo non vuoto</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LoadDatatableFromExcel(ByVal pExcelFile As String, Optional ByVal pExcekWorkSheetName As String = "") As DataTable

        ' Only paths ending in XLS or XLSX, in any case, are accepted. CreateNewOleDbConnectionXLS
        ' opens the connection that both branches below read through.
        If Not File.Exists(pExcelFile) Then
            Throw New Exception("Il file indicato non esiste: " & pExcelFile)
        End If

        Dim cn As OleDbConnection

        If (pExcelFile.ToUpper().EndsWith("XLS") OrElse pExcelFile.ToUpper().EndsWith("XLSX")) Then
            cn = CreateNewOleDbConnectionXLS(pExcelFile)
        Else
            Throw New Exception("Il file indicato è un formato non supportato: " & pExcelFile)
        End If


        ' da starts as Nothing. LoadSchema's auto-init creates it through the ByRef argument, and
        ' LoadData then fills dt through that adapter's SELECT * FROM [sheet].
        Dim da As OleDbDataAdapter
        Dim dt As DataTable

        Try
        If (pExcekWorkSheetName.Trim() = "") Then
            Dim strListWs As List(Of String)
            Dim strWorkSheet As String

            ' Without a sheet name, sheets are tried in the order LoadExcelWorksheetList returns
            ' them, and that call opens a connection of its own. Each sheet is loaded in full and
            ' stripped of all-null rows, and the first with rows left is kept. If none has rows,
            ' dt is the last sheet tried.
            strListWs = LoadExcelWorksheetList(pExcelFile)
            For i As Integer = 0 To strListWs.Count - 1
                strWorkSheet = strListWs(i)
                dt = New Data.DataTable
                LoadSchema(cn, dt, da, "SELECT * FROM [" & strWorkSheet & "]", True)
                LoadData(dt, da, "", False)
                ClearDataTableNullRow(dt, Nothing)
                If (dt.Rows.Count > 0) Then
                    Exit For
                End If
            Next

        Else
            dt = New Data.DataTable
            LoadSchema(cn, dt, da, "SELECT * FROM [" & pExcekWorkSheetName & "]", True)
            LoadData(dt, da, "", False)
            ClearDataTableNullRow(dt, Nothing)
        End If
        ' Every column name of the chosen table passes through Utils.StringFilter with
        ' RemoveWhiteSpace.
        For i As Integer = 0 To dt.Columns.Count - 1
            dt.Columns(i).ColumnName = Utils.StringFilter(dt.Columns(i).ColumnName, Utils.FilterType.RemoveWhiteSpace)
        Next
        Catch ex As Exception
            ' On failure the connection is closed before rethrowing. On success it is closed only
            ' after AcceptChanges, which marks all loaded rows Unchanged.
            CloseAndDisposeOleDbConnection(cn)
            Throw
        End Try

        dt.AcceptChanges()
        CloseAndDisposeOleDbConnection(cn)

        Return dt
    End Function

    ''' <summary>
    ''' La funzione carica l'elenco dei Worksheet
    ''' </summary>
    ''' <param name="pExcelFile">File Xls o xlsx</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LoadExcelWorksheetList(ByVal pExcelFile As String) As List(Of String)
        Dim retListWs As New List(Of String)
        Dim dt As DataTable
        Dim cn As OleDbConnection


        If (pExcelFile.ToUpper().EndsWith("XLS") OrElse pExcelFile.ToUpper().EndsWith("XLSX")) Then
            cn = CreateNewOleDbConnectionXLS(pExcelFile)

            ' The provider reports worksheets and named ranges as tables. Worksheet names end in
            ' $, and names that need quoting come back as 'Sheet 1$', which the second LIKE
            ' pattern (with its quote doubled) matches. Workbook-level named ranges lack the
            ' trailing $ and are filtered out.
            dt = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

            dt.DefaultView.RowFilter = "TABLE_NAME Like '*$'   OR   TABLE_NAME Like '*$'''"
            For Each dr As DataRowView In dt.DefaultView
                ' Names are returned exactly as the provider reports them, including the $ and any
                ' quotes.
                retListWs.Add(dr("TABLE_NAME").ToString())
            Next

        Else
            Throw New Exception("Il file indicato è un formato non supportato: " & pExcelFile)
        End If

        ' The connection is closed here. An unsupported extension throws before any connection is
        ' created.
        CloseAndDisposeOleDbConnection(cn)

        Return retListWs
    End Function

    ''' <summary>
    ''' Process-wide cache for ColumnExist, created on first use and never cleared. Keys are the
    ''' lowercase table and column names joined by an underscore, and values the Boolean found.
    ''' Being Shared, it is common to every connection and caller.
    ''' </summary>
    Private Shared mColumnExistCache As Hashtable
    Public Shared Function ColumnExist(ByVal pCn As OleDbConnection, ByVal pTableName As String, ByVal pColumnName As String) As Boolean
        ' Answers from the cache when it can; otherwise it reads the table's column list once and
        ' stores the answer.
        Dim ret As Boolean = False

        'Tabella hash per mantenere in memoria i dati e non andare ogni volta al DB
        If mColumnExistCache Is Nothing Then mColumnExistCache = New Hashtable
        ' Lowercasing both names makes cache hits case-insensitive: Persone/Nome and PERSONE/NOME
        ' share the key persone_nome. The key ignores the connection, so an answer found on one
        ' database is reused for calls on any other.
        pTableName = pTableName.ToLower()
        pColumnName = pColumnName.ToLower()

        Dim strKey As String = pTableName & "_" & pColumnName
        If (mColumnExistCache.ContainsKey(strKey)) Then
            Return CBool(mColumnExistCache(strKey))
        End If


        ' WHERE 0=1 returns no rows but still brings back the column list, so only the schema is
        ' read. Single and double quotes in the name are doubled before it is bracketed.
        Dim dt As DataTable = DataUtils.LoadDataTable(pCn, "SELECT * FROM [" & pTableName.Replace("'", "''").Replace("""", """""") & "] WHERE 0=1")
        For Each dc As DataColumn In dt.Columns
            If dc.ColumnName.ToLower() = pColumnName Then
                ret = True
                Exit For
            End If
        Next

        ' Both outcomes are cached, so a column added to the table later is still reported missing
        ' for the rest of the process.
        mColumnExistCache.Add(strKey, ret)

        Return ret
    End Function

#End Region

#Region "Errori datatable dataset"
    Public Shared Function GetDatatableError(ByVal pDt As DataTable) As String
        Dim ret As String = ""
        ' GetErrors returns rows with HasErrors set, such as those rejected during an Update with
        ' ContinueUpdateOnError. Their RowError texts are joined as "e1 - e2" and the trailing
        ' separator is removed. A row with only column errors adds an empty entry.
        Dim err() As DataRow = pDt.GetErrors()
        For Each dr As DataRow In err
            ret += dr.RowError & " - "
        Next
        If (ret.EndsWith(" - ")) Then
            ret = ret.Substring(0, ret.Length - 3)
        End If

        Return ret.Trim()
    End Function

    Public Shared Function GetDatasetErrors(ByVal pDs As DataSet) As String
        Dim ret As String = ""
        For Each dt As DataTable In pDs.Tables
            ' Writes one line per table with row errors, as "Tabella name: errors", joined with
            ' CRLF, and removes the final CRLF. GetDatatableError runs twice for each such table,
            ' once for the test and once for the text.
            If GetDatatableError(dt) & "" <> "" Then
                ret += "Tabella " & dt.TableName & ": " & GetDatatableError(dt) & vbCrLf
            End If
        Next

        If (ret.EndsWith(vbCrLf)) Then
            ret = ret.Substring(0, ret.Length - vbCrLf.Length)
        End If

        Return ret.Trim()

    End Function

#End Region

End Class
