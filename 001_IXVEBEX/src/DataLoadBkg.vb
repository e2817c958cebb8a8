' Loads a set of OleDb tables into datasets in two phases. Callers register each table with
' AddTableToLoad, LoadAllSchema then builds every table's schema, and LoadAllDataTables fills the
' rows either on the calling thread or on a thread-pool thread that reports back through
' DataLoaded. Entries are kept as MultiDataConfig values in an ArrayList, and two class-wide flags
' record whether all schemas and all data are loaded; adding a table clears both, and data loading
' refuses to run until the schema flag is set. When CreateAndUseNewDatabaseConnection is on, the
' work uses a private connection built from DbConnection's connection string, opened on demand and
' closed after each data load.
Imports System.Data.OleDb

Public Class DataLoadBkg
    Implements IDisposable

    Public Event DataLoaded(sender As DataLoadBkg, LoadOK As Boolean, LastException As Exception)
    ''' <summary>
    ''' Only MultiLoadDataInternal, the thread-pool path, calls this, so only background loads raise
    ''' DataLoaded. It is raised on the worker thread.
    ''' </summary>
    Protected Overridable Sub OnDataLoaded(LoadOK As Boolean, LastException As Exception)

        Try
            ' DataLoadedEvent is the backing delegate Visual Basic generates for the event; it is
            ' Nothing when no handler is attached, and in that case the call is only logged.
            If Not IsNothing(DataLoadedEvent) Then
                RaiseEvent DataLoaded(Me, LoadOK, LastException)
            Else
                ErrorLog.Log("OnDataLoaded: Errore! Non è stato associato nessun handler all'evento DataLoaded. Non sarà possibile sapere quando i dati sono stati caricati!", Nothing, False, "", True, True, False)
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore OnDataLoaded", ex, False, "", False, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Describes one table to load. Because this is a value type, the list holds boxed copies, so
    ''' any change to a flag must be written back into the list to take effect.
    ''' </summary>
    Public Structure MultiDataConfig
        Public DestDataset As DataSet
        Public DestTableName As String
        Public UsedDataAdapter As OleDbDataAdapter
        Public SqlCommandText As String
        Public SqlCommandType As CommandType
        Public DefaultSortingFields As String
        Public flgSchemaLoaded As Boolean
        Public flgDataLoaded As Boolean

        Public Overrides Function ToString() As String
            ' Builds a multi-line dump of every field, used as context text when logging a failed
            ' AddTableToLoad.
            Dim st As String = "======   Structure MultiDataConfig.ToString   ======" + vbCrLf
            Try

                If IsNothing(DestDataset) Then
                    st += "Dataset = (nothing)" + vbCrLf
                Else
                    st += "Dataset = " + DestDataset.DataSetName + vbCrLf
                End If

                st += "DestTableName = " + DestTableName + vbCrLf

                If IsNothing(UsedDataAdapter) Then
                    st += "UsedDataAdapter = (nothing)" + vbCrLf
                ElseIf IsNothing(UsedDataAdapter.SelectCommand) Then
                    st += "UsedDataAdapter.SelectCommand = (nothing)" + vbCrLf
                Else
                    st += "UsedDataAdapter.SelectCommand = " + UsedDataAdapter.SelectCommand.CommandText + vbCrLf
                End If

                st += "SqlCommandText = " + SqlCommandText + vbCrLf
                st += "SqlCommandType = " + SqlCommandType.ToString + vbCrLf
                st += "DefaultSortingFields = " + DefaultSortingFields + vbCrLf
                st += "flgSchemaLoaded = " + CStr(flgSchemaLoaded) + vbCrLf
                st += "flgDataLoaded = " + CStr(flgDataLoaded) + vbCrLf

                Return st

            Catch ex As Exception
                ' On failure the partial text built so far goes into the log, and the caller gets
                ' an empty string.
                ErrorLog.Log("ToString", ex, False, "st=" + st, True, True, False)
                Return ""
            End Try

        End Function

        ' The loaded flags are left out, so a table already loaded still matches when it is added
        ' again.
        Public Overrides Function Equals(obj As Object) As Boolean
            ' Any object that is not a MultiDataConfig, including Nothing, is never equal.
            If Not TypeOf obj Is MultiDataConfig Then Return False
            Dim other As MultiDataConfig = CType(obj, MultiDataConfig)
            ' Dataset and adapter are compared by reference with Is, so two separate but identical
            ' DataSet objects do not match; the strings are compared case-sensitively.
            Return DestDataset Is other.DestDataset AndAlso String.Equals(DestTableName, other.DestTableName) AndAlso UsedDataAdapter Is other.UsedDataAdapter AndAlso
                String.Equals(SqlCommandText, other.SqlCommandText) AndAlso SqlCommandType = other.SqlCommandType AndAlso String.Equals(DefaultSortingFields, other.DefaultSortingFields)
        End Function

    End Structure

    Private p_DbConnection As OleDbConnection
    Public Property DbConnection As OleDbConnection
        Get
            Return p_DbConnection
        End Get
        Set(value As OleDbConnection)
            p_DbConnection = value
        End Set
    End Property

    Private p_AutoInitDatasetAndDataAdapterIfNull As Boolean
    Public Property AutoInitDatasetAndDataAdapterIfNull As Boolean
        Get
            Return p_AutoInitDatasetAndDataAdapterIfNull
        End Get
        Set(value As Boolean)
            p_AutoInitDatasetAndDataAdapterIfNull = value
        End Set
    End Property

    Private p_ClearTableRowsBeforeFill As Boolean
    Public Property ClearTableRowsBeforeFill As Boolean
        Get
            Return p_ClearTableRowsBeforeFill
        End Get
        Set(value As Boolean)
            p_ClearTableRowsBeforeFill = value
        End Set
    End Property

    Private p_CreateAndUseNewDatabaseConnection As Boolean
    Public Property CreateAndUseNewDatabaseConnection As Boolean
        Get
            Return p_CreateAndUseNewDatabaseConnection
        End Get
        Set(value As Boolean)
            p_CreateAndUseNewDatabaseConnection = value
        End Set
    End Property

    Private p_flgGlobalSchemaLoaded As Boolean = False
    Public ReadOnly Property GlobalSchemaLoaded As Boolean
        Get
            Return p_flgGlobalSchemaLoaded
        End Get
    End Property


    Private p_flgGlobalDataLoaded As Boolean = False
    Public ReadOnly Property GlobalDataLoaded As Boolean
        Get
            Return p_flgGlobalDataLoaded
        End Get
    End Property

    ''' <summary>
    ''' Connection used instead of p_DbConnection when CreateAndUseNewDatabaseConnection is True. It
    ''' is created lazily by CheckPrivateConnection and released after every data load or on
    ''' Dispose.
    ''' </summary>
    Private privateDbConnection As OleDbConnection
    Private MultiDataConfig_List As ArrayList

    Public ReadOnly Property TableDefNumber As Integer
        Get
            ' Counts registered entries, duplicates excluded, since AddTableToLoad skips equal
            ' entries.
            Return MultiDataConfig_List.Count
        End Get
    End Property

    Public ReadOnly Property GetTableDef(index As Integer) As MultiDataConfig
        Get
            ' Unboxing returns a copy, so changing the returned structure does not change the
            ' stored entry.
            Return CType(MultiDataConfig_List(index), MultiDataConfig)
        End Get
    End Property

    ''' <summary>
    ''' All three options default to True, and the entry list is created here, so every instance
    ''' starts with an empty list.
    ''' </summary>
    Public Sub New()

        Try
            With Me
                .p_AutoInitDatasetAndDataAdapterIfNull = True
                .p_ClearTableRowsBeforeFill = True
                .p_CreateAndUseNewDatabaseConnection = True
                .MultiDataConfig_List = New ArrayList
            End With

        Catch ex As Exception
            ErrorLog.Log("Errore New", ex, False, "", True, True, False)
        End Try

    End Sub

    Public Sub New(DbConnection As OleDbConnection, Optional AutoInitDatasetAndDataAdapterIfNull As Boolean = True, Optional ClearTableRowsBeforeFill As Boolean = True, Optional CreateAndUseNewDatabaseConnection As Boolean = True)
        ' Runs the parameterless constructor first so the list exists, then overwrites its
        ' defaults with the arguments.
        Me.New()

        Try
            With Me
                .p_DbConnection = DbConnection
                .p_AutoInitDatasetAndDataAdapterIfNull = AutoInitDatasetAndDataAdapterIfNull
                .p_ClearTableRowsBeforeFill = ClearTableRowsBeforeFill
                .p_CreateAndUseNewDatabaseConnection = CreateAndUseNewDatabaseConnection
            End With

        Catch ex As Exception
            ErrorLog.Log("Errore New(param)", ex, False, "", True, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' DestDataset and UsedDataAdapter are ByRef so that a DataSet or adapter created here flows
    ''' back into the caller's variables. If auto-init is off, a Nothing argument is stored as
    ''' Nothing.
    ''' </summary>
    Public Sub AddTableToLoad(ByRef DestDataset As DataSet, DestTableName As String, ByRef UsedDataAdapter As OleDbDataAdapter, SqlCommandText As String, Optional ByVal SqlCommandType As CommandType = CommandType.Text, Optional DefaultSortingFields As String = "")

        Dim df As MultiDataConfig
        Try

            If DestDataset Is Nothing Then
                If p_AutoInitDatasetAndDataAdapterIfNull Then
                    DestDataset = New DataSet
                End If
            End If

            If UsedDataAdapter Is Nothing Then
                If p_AutoInitDatasetAndDataAdapterIfNull Then
                    UsedDataAdapter = New OleDbDataAdapter
                End If
            End If

            ' df is a local structure, so every field is set here before the entry is compared and
            ' stored.
            df.DestDataset = DestDataset
            df.DestTableName = DestTableName
            df.UsedDataAdapter = UsedDataAdapter
            df.DefaultSortingFields = DefaultSortingFields
            df.SqlCommandText = SqlCommandText
            df.SqlCommandType = SqlCommandType
            df.flgDataLoaded = False
            df.flgSchemaLoaded = False

            ' Equals compares references by instance, so an entry counts as a duplicate only when
            ' it names the same dataset, table name, adapter object, command and sorting fields.
            If Not MultiDataConfig_List.Contains(df) Then
                MultiDataConfig_List.Add(df)
                ' A new table invalidates the global flags, so after adding a table to an
                ' already-loaded set, LoadAllSchema must run again before any data load.
                p_flgGlobalSchemaLoaded = False
                p_flgGlobalDataLoaded = False
            End If

        Catch ex As Exception
            ' df.ToString supplies the entry's field values as context for the log.
            ErrorLog.Log("Errore AddTableToLoad", ex, False, df.ToString, True, True, False)
        End Try

    End Sub

    ''' <summary>
    ''' Overload that always makes its own adapter. Because ud is a new object on every call and
    ''' Equals compares adapters by reference, a repeated call with the same arguments is never
    ''' treated as a duplicate.
    ''' </summary>
    Public Sub AddTableToLoad(ByRef DestDataset As DataSet, DestTableName As String, SqlCommandText As String, Optional ByVal SqlCommandType As CommandType = CommandType.Text, Optional DefaultSortingFields As String = "")

        Dim ud As New OleDbDataAdapter
        Dim df As MultiDataConfig

        Try

            If DestDataset Is Nothing Then
                If p_AutoInitDatasetAndDataAdapterIfNull Then
                    DestDataset = New DataSet
                End If
            End If

            df.DestDataset = DestDataset
            df.DestTableName = DestTableName
            df.UsedDataAdapter = ud
            df.DefaultSortingFields = DefaultSortingFields
            df.SqlCommandText = SqlCommandText
            df.SqlCommandType = SqlCommandType
            df.flgDataLoaded = False
            df.flgSchemaLoaded = False

            If Not MultiDataConfig_List.Contains(df) Then
                MultiDataConfig_List.Add(df)
                p_flgGlobalSchemaLoaded = False
                p_flgGlobalDataLoaded = False
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore AddTableToLoad", ex, False, df.ToString, True, True, False)
        End Try

    End Sub

    Public Sub LoadAllSchema()
        Try

            ' An empty list is reported as an error rather than treated as a finished load.
            If MultiDataConfig_List.Count = 0 Then
                Throw New Exception("Aggiungere le tabelle da caricare!")
            End If

            ' Validates DbConnection and, in private-connection mode, makes sure the private
            ' connection is open before any schema is read.
            CheckPrivateConnection()


            'Carica lo schema di tutte le tabelle...
            Dim df As MultiDataConfig
            For i As Integer = 0 To MultiDataConfig_List.Count - 1

                df = CType(MultiDataConfig_List(i), MultiDataConfig)
                ' The private connection stays open after this loop; it is closed only by the next
                ' data load or by Dispose.
                If CreateAndUseNewDatabaseConnection Then
                    DataUtils.LoadSchema(privateDbConnection, df.DestDataset, df.DestTableName, df.UsedDataAdapter, df.SqlCommandText, False, df.SqlCommandType)
                Else
                    DataUtils.LoadSchema(p_DbConnection, df.DestDataset, df.DestTableName, df.UsedDataAdapter, df.SqlCommandText, False, df.SqlCommandType)
                End If

                ' Sets the flag on the local copy, then stores it back at index i, because df is a
                ' copy of the boxed list entry.
                df.flgSchemaLoaded = True
                MultiDataConfig_List(i) = df

            Next i
            ' Reached only if every table's schema loaded; any exception skips this line and is
            ' rethrown after logging.
            p_flgGlobalSchemaLoaded = True

        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    Private Sub CheckPrivateConnection()
        Try
            ' Both modes need DbConnection: shared mode uses it directly, and private mode copies
            ' its connection string.
            If IsNothing(p_DbConnection) Then
                Throw New Exception("Errore! Connessione al DB non impostata!")
            End If

            If p_CreateAndUseNewDatabaseConnection Then
                ' The private connection is reused if it still exists, for example when
                ' LoadAllSchema opened it and no data load has closed it yet.
                If IsNothing(privateDbConnection) Then privateDbConnection = New OleDbConnection(p_DbConnection.ConnectionString)

                ' Closed opens the connection, Open keeps it as is, and any other state, such as
                ' Connecting or Broken, throws.
                Select Case privateDbConnection.State
                    Case ConnectionState.Closed
                        privateDbConnection.Open()
                    Case ConnectionState.Open
                        'Ok! Tutto regolare...
                    Case Else
                        Throw New Exception("Errore! Connessione in stato imprevisto. Stato Connessione = " + privateDbConnection.State.ToString)
                End Select
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    Public Sub LoadAllSchemaAndDataTables(Optional loadOnNewThread As Boolean = False)
        Try

            ' The schema always loads synchronously on the caller's thread. With loadOnNewThread
            ' True, only the data phase is queued, and a schema failure is rethrown before
            ' anything is queued.
            LoadAllSchema()
            LoadAllDataTables(loadOnNewThread)


        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    Public Sub LoadAllDataTables(Optional loadOnNewThread As Boolean = False)
        Try

            ' The thread-pool branch returns at once; failures inside it never reach the caller
            ' and arrive only as a DataLoaded event with LoadOK False.
            If loadOnNewThread Then
                Threading.ThreadPool.QueueUserWorkItem(AddressOf MultiLoadDataInternal)
            Else
                ' MultiLoadData logs errors without rethrowing, so after a synchronous call
                ' GlobalDataLoaded is the way to tell whether the load succeeded.
                MultiLoadData()
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
            Throw
        End Try
    End Sub

    Private Sub MultiLoadDataInternal(ByVal stateInfo As Object)

        Try

            ' Refuses to load rows until LoadAllSchema has succeeded since the last table was
            ' added.
            If Not p_flgGlobalSchemaLoaded Then
                Throw New Exception("Per poter caricare i dati è necessario caricare prima gli schema dei datatable!")
            End If

            CheckPrivateConnection()

            p_flgGlobalDataLoaded = False
            'Carica il contenuto di tutte le tabelle...
            Dim df As MultiDataConfig
            For i As Integer = 0 To MultiDataConfig_List.Count - 1

                df = CType(MultiDataConfig_List(i), MultiDataConfig)
                ' No connection is passed here, only the entry's adapter, dataset, table name,
                ' sort fields and the clear-rows option.
                DataUtils.LoadData(df.DestDataset, df.DestTableName, df.UsedDataAdapter, df.DefaultSortingFields, p_ClearTableRowsBeforeFill)
                ' Written back at index i for the same value-type reason as in LoadAllSchema. If
                ' table 3 of 5 fails, entries 1 and 2 keep flgDataLoaded True while the global
                ' flag ends False.
                df.flgDataLoaded = True
                MultiDataConfig_List(i) = df

            Next i
            p_flgGlobalDataLoaded = True

            OnDataLoaded(True, Nothing)

        Catch ex As Exception
            p_flgGlobalDataLoaded = False
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
            ' Passes the caught exception to handlers so they can see why the background load
            ' failed.
            OnDataLoaded(False, ex)
        Finally
            Try
                ' Whether the load succeeds or fails, the private connection is closed, disposed
                ' and cleared, so the next load builds a new one from DbConnection's connection
                ' string.
                If Not IsNothing(privateDbConnection) Then
                    privateDbConnection.Close()
                    privateDbConnection.Dispose()
                    privateDbConnection = Nothing
                End If

            Catch ex As Exception
                ErrorLog.Log("Errore", ex, False, "", True, True, False)
            End Try
        End Try


    End Sub

    Private Sub MultiLoadData()
        Try

            If Not p_flgGlobalSchemaLoaded Then
                Throw New Exception("Per poter caricare i dati è necessario caricare prima gli schema dei datatable!")
            End If

            CheckPrivateConnection()

            p_flgGlobalDataLoaded = False
            'Carica il contenuto di tutte le tabelle...
            Dim df As MultiDataConfig
            For i As Integer = 0 To MultiDataConfig_List.Count - 1

                df = CType(MultiDataConfig_List(i), MultiDataConfig)
                ' Same loop as the background version, but it runs on the caller's thread and
                ' raises no DataLoaded event.
                DataUtils.LoadData(df.DestDataset, df.DestTableName, df.UsedDataAdapter, df.DefaultSortingFields, p_ClearTableRowsBeforeFill)
                df.flgDataLoaded = True
                MultiDataConfig_List(i) = df

            Next i
            p_flgGlobalDataLoaded = True

        Catch ex As Exception
            p_flgGlobalDataLoaded = False
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
        Finally
            Try
                If Not IsNothing(privateDbConnection) Then
                    privateDbConnection.Close()
                    privateDbConnection.Dispose()
                    privateDbConnection = Nothing
                End If

            Catch ex As Exception
                ErrorLog.Log("Errore", ex, False, "", True, True, False)
            End Try
        End Try


    End Sub

    ' IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Standard dispose pattern: release resources, then skip finalization.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then

            ' Closes a private connection left open, for example after LoadAllSchema ran without a
            ' following data load.
            If Not IsNothing(privateDbConnection) Then
                Try
                    privateDbConnection.Close()
                    privateDbConnection.Dispose()
                    privateDbConnection = Nothing
                Catch ex As Exception
                    ErrorLog.Log("Errore", ex, False, "", True, True, False)
                End Try

            End If
            ' Drops the entry list; DbConnection, which the caller supplied, is not closed here.
            MultiDataConfig_List = Nothing

        End If

    End Sub


End Class
