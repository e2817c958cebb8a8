' Keeps an in-memory DataSet copy of the person, credit, exemption, period and special-event
' tables read through OleDb, and hands callers per-person copies of those rows. Callers get an
' instance from GetClsCreditsCacheInstance, which builds it and runs RefreshData to fill the
' tables through a background loader; the set of tables depends on the order type. RefreshData
' records row counts and latest modification dates, and CheckForReloadData compares them with the
' database so that RefreshCacheCreditsIfNeeded_AndNobodyIsUsingData reloads only when something
' changed. The Integer flag dataLoading, claimed with Interlocked.CompareExchange, marks a load or
' a single-person update in progress. Readers count themselves in dataUsing and poll, up to a
' timeout, until no load is running and the shared initialized flag is set. Option Compare Text
' makes the "=" string tests below, such as the order-type codes, case-insensitive.
Option Compare Text
Imports System.Data.OleDb
Imports System.Threading
Public Class clsCreditsCache
    Implements IAccreditationEventsPropagator

    ''' <summary>
    ''' Required by IAccreditationEventsPropagator; separately, the instance listens to another
    ''' propagator's event of the same type through ManageEventsAccreditation.
    ''' </summary>
    Public Event AccreditationEvent As IAccreditationEventsPropagator.AccreditationEventEventHandler Implements IAccreditationEventsPropagator.AccreditationEvent

    ''' <summary>
    ''' Shared switch read by GetClsCreditsCacheInstance: when True one shared instance is reused
    ''' across calls, when False every call discards the shared instance and builds and loads a new
    ''' one.
    ''' </summary>
    Public Shared autoReloadTimer As Boolean = False
    ''' <summary>
    ''' Shared across all instances and set to True at the end of a RefreshData pass that did not
    ''' throw. WaitForDataLoading keeps waiting while it is False, so readers of the very first
    ''' instance block until that first load ends or the timeout runs out.
    ''' </summary>
    Public Shared creditsCacheInizializzata As Boolean = False
    Private Const AttivaDebug = False


    ''' <summary>
    ''' 0 when idle and 1 while RefreshData or UpdateCFPSinglePerson owns the cached tables. It is
    ''' claimed with CompareExchange(…, 1, 0) under SyncLock Me and set back to 0 in a Finally under
    ''' the same lock, so only one of the two can be rewriting dsCache at a time.
    ''' </summary>
    Public dataLoading As Integer = 0
    ''' <summary>
    ''' Number of Get… and Update calls currently inside the cache; each one adds 1 on entry and
    ''' takes 1 off in its Finally.
    ''' </summary>
    Public dataUsing As Integer = 0

    ''' <summary>
    ''' Holds the tables Persone, Accrediti, PersoneEsenzioni and EvFormParticolari, plus
    ''' AccreditiMaster and PersonePeriodiCondizionamentoCFP only when the COM loader ran, plus the
    ''' scratch table TmpAccreditiSinglePerson after a single-person update.
    ''' </summary>
    Private dsCache As DataSet
    ''' <summary>
    ''' One adapter per cached table; each is handed to BkgLoader.AddTableToLoad together with that
    ''' table's SQL, so the same adapter fills the same table on every reload.
    ''' </summary>
    Private daCachePersonData As OleDbDataAdapter
    Private daCacheCreditsData As OleDbDataAdapter
    Private daCacheCreditsMaster As OleDbDataAdapter
    Private daCacheExemptions As OleDbDataAdapter
    Private daCachePeriods As OleDbDataAdapter

    Private daCacheEvFormParticolari As OleDbDataAdapter

    ''' <summary>
    ''' Created in Init on conn; tables are queued with AddTableToLoad and filled by
    ''' LoadAllSchemaAndDataTables.
    ''' </summary>
    Private BkgLoader As DataLoadBkg
    ''' <summary>
    ''' Private connection built from the caller's connection string, used by the loader and by all
    ''' count and date queries; the refresh check opens it and closes it again when done.
    ''' </summary>
    Private conn As OleDbConnection

    ''' <summary>
    ''' Accrediti snapshot taken by RefreshData and compared by CheckForReloadData.
    ''' DateTime.MinValue stands for "no date known", so any real date read later counts as newer
    ''' and triggers a reload.
    ''' </summary>
    Private dataUltimaModificaTabellaAccrediti As Date
    Private numRecordTabellaAccrediti As Long

    ''' <summary>
    ''' Same snapshot pair for Persone and PersoneEsenzioni; the dates stay at MinValue when the
    ''' table lacks a DataUltimaModifica column or the query fails.
    ''' </summary>
    Private dataUltimaModificaTabellaPersone As Date
    Private dataUltimaModificaTabellaPersoneEsenzioni As Date

    Private numRecordTabellaPersone As Long

    Private numRecordTabellaPersoneEsenzioni As Long

    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' '// variabile per gestire il filtro su data inizio e data fine cache crediti
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private p_fastLoadCreditsDataMode As Boolean


    ''' <summary>
    ''' DataStart and DataStop form an inclusive date window used by GetCreditsData,
    ''' GetMasterCreditsData and GetExemptionsCreditsData. The window is applied only when DataStart
    ''' is not MinValue and DataStop is not MaxValue. A Date field starts at MinValue, so with
    ''' nothing assigned the window is off.
    ''' </summary>
    Private p_dataStart As Date
    Public Property DataStart() As Date
        Get
            Return p_dataStart
        End Get
        Set(ByVal value As Date)
            p_dataStart = value
        End Set
    End Property

    Private p_dataStop As Date
    ''' <summary>
    ''' Set both bounds together: if only DataStart is assigned, DataStop stays at MinValue, which
    ''' is not MaxValue, so the window is on and runs from DataStart back to MinValue and matches no
    ''' row. With dates holding a time, a DataStop of 31 Dec 00:00 leaves out events at 31 Dec
    ''' 10:00.
    ''' </summary>
    Public Property DataStop() As Date
        Get
            Return p_dataStop
        End Get
        Set(ByVal value As Date)
            p_dataStop = value
        End Set
    End Property
    '// END fine filtro


    Private Shared clsCreditsCacheInstance As clsCreditsCache = Nothing
    ''' <summary>
    ''' Propagator this instance is subscribed to, kept so that GetClsCreditsCacheInstance can
    ''' remove the handler before it drops the shared instance.
    ''' </summary>
    Private myAccreditationEventsPropagator As IAccreditationEventsPropagator = Nothing
    ''' <summary>
    ''' Only the connection string is passed on; the cache builds and opens its own OleDbConnection
    ''' and does not use the caller's object.
    ''' </summary>
    Public Shared Function GetClsCreditsCacheInstance(Conn As OleDbConnection, Optional pChiamataSkippabile As Boolean = False, _
                                                      Optional parMyAccreditationEventsPropagator As IAccreditationEventsPropagator = Nothing) As clsCreditsCache
        Return GetClsCreditsCacheInstance(Conn.ConnectionString, pChiamataSkippabile, parMyAccreditationEventsPropagator)
    End Function

    ''' <summary>
    ''' With autoReloadTimer set, an existing shared instance is returned once its load has
    ''' finished. If it is still loading after the wait, a skippable call gets Nothing and any other
    ''' call gets a separate, freshly loaded instance that is not stored as the shared one. With
    ''' autoReloadTimer off, every call unsubscribes and replaces the shared instance and loads it
    ''' again before returning, so callers that pass pChiamataSkippabile must handle Nothing.
    ''' </summary>
    Public Shared Function GetClsCreditsCacheInstance(stConn As String, Optional pChiamataSkippabile As Boolean = False, _
                                                      Optional parMyAccreditationEventsPropagator As IAccreditationEventsPropagator = Nothing) As clsCreditsCache
        If autoReloadTimer Then
            If Not IsNothing(clsCreditsCacheInstance) Then
                ' Uses the default 360 s wait, and that wait also needs creditsCacheInizializzata,
                ' so a caller can block for the full timeout before the first load of any instance
                ' completes.
                clsCreditsCacheInstance.WaitForDataLoading()
                If clsCreditsCacheInstance.dataLoading = 0 Then
                    Return clsCreditsCacheInstance
                Else
                    If pChiamataSkippabile Then
                        'siccome è una lettura automatica e non un aggiornamento forzato, decido di NON INIZIALIZZARE LA COPIA
                        Return Nothing
                    Else
                        ' The extra instance is a separate copy loaded on this thread; the shared
                        ' instance keeps loading on its own and is returned by later calls once it
                        ' is done.
                        Dim myActualCreditsCacheData = New clsCreditsCache(stConn, parMyAccreditationEventsPropagator)
                        myActualCreditsCacheData.RefreshData()
                        Return myActualCreditsCacheData
                    End If

                End If
            Else
                ' First call in auto mode: the shared instance is created and fully loaded before
                ' it is returned.
                clsCreditsCacheInstance = New clsCreditsCache(stConn, parMyAccreditationEventsPropagator)
                clsCreditsCacheInstance.RefreshData()
                Return clsCreditsCacheInstance
            End If
        Else
            ' The handler is removed before the old instance is dropped, so the propagator no
            ' longer calls into that instance to refresh it.
            If Not IsNothing(clsCreditsCacheInstance) AndAlso Not IsNothing(clsCreditsCacheInstance.myAccreditationEventsPropagator) Then
                RemoveHandler clsCreditsCacheInstance.myAccreditationEventsPropagator.AccreditationEvent, AddressOf clsCreditsCacheInstance.ManageEventsAccreditation
                clsCreditsCacheInstance.myAccreditationEventsPropagator = Nothing
            End If
            clsCreditsCacheInstance = Nothing
            clsCreditsCacheInstance = New clsCreditsCache(stConn, parMyAccreditationEventsPropagator)
            clsCreditsCacheInstance.RefreshData()
            Return clsCreditsCacheInstance
        End If
    End Function

    ''' <summary>
    ''' Builds its own connection, creates the empty cache objects, then subscribes to the
    ''' propagator only when at least one of the two accreditation form options is enabled. The
    ''' cache is not loaded here; RefreshData is run by GetClsCreditsCacheInstance.
    ''' </summary>
    Private Sub New(stConn As String, Optional parMyAccreditationEventsPropagator As IAccreditationEventsPropagator = Nothing)
        conn = New OleDbConnection(stConn)
        Init()

        ' The option names are the enum member names produced by ToString and are read for the
        ' current Windows user. Or, not OrElse, makes both option lookups run even when the first
        ' already returns True.
        If FpcConfig.GetFormOptionValue(Me.conn, Environment.UserName, "", IAccreditationEventsPropagator.AccreditationEventsCategory.fromSingleRegistryCreditsToMultiRegistryCredits.ToString, False, False) Or
            FpcConfig.GetFormOptionValue(Me.conn, Environment.UserName, "", IAccreditationEventsPropagator.AccreditationEventsCategory.fromDataImportToMultiRegistryCredits.ToString, False, False) Then

            If Not IsNothing(parMyAccreditationEventsPropagator) Then
                AddHandler parMyAccreditationEventsPropagator.AccreditationEvent, AddressOf ManageEventsAccreditation
                myAccreditationEventsPropagator = parMyAccreditationEventsPropagator
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives each instance a fresh DataSet, a fresh set of adapters and a fresh loader, and puts
    ''' the Accrediti snapshot at MinValue and 0, so the snapshot always reads "nothing loaded"
    ''' until RefreshData fills it.
    ''' </summary>
    Private Sub Init()
        dsCache = New DataSet
        daCachePersonData = New OleDbDataAdapter
        daCacheCreditsData = New OleDbDataAdapter
        daCacheCreditsMaster = New OleDbDataAdapter
        daCacheExemptions = New OleDbDataAdapter
        daCachePeriods = New OleDbDataAdapter

        daCacheEvFormParticolari = New OleDbDataAdapter

        ' The loader is bound to conn here; UpdateCFPSinglePerson may later give it a different
        ' connection.
        BkgLoader = New DataLoadBkg(conn, True, True, False)
        Me.dataUltimaModificaTabellaAccrediti = DateTime.MinValue
        Me.numRecordTabellaAccrediti = 0
    End Sub

    ''' <summary>
    ''' Runs the change check and, when it finds a change, a full reload, all under a per-instance
    ''' gate. A call that arrives while another thread holds the gate returns at once without
    ''' waiting or queuing. Errors are logged and not thrown to the caller, which is usually an
    ''' event handler.
    ''' </summary>
    Public Sub RefreshCacheCreditsIfNeeded_AndNobodyIsUsingData()
        ' A Static local in an instance method belongs to that instance, so two cache instances
        ' have separate gates.
        Static stRes As Integer
        Dim stAcquired As Boolean = False

        Try
            ' Atomic test-and-set: only the thread that turns 0 into 1 goes on, and stAcquired
            ' records that this thread owns the gate.
            If Interlocked.CompareExchange(stRes, 1, 0) = 0 Then
                stAcquired = True
                IsPortaleUpdating()
                Try
                    ' CheckForReloadData issues its queries on conn, so it is opened here if
                    ' needed and closed in the inner Finally whether or not a reload took place.
                    If conn.State <> ConnectionState.Open Then
                        conn.Open()
                    End If
                    If CheckForReloadData() Then
                        RefreshData()
                    End If
                Finally
                    conn.Close()
                End Try
            End If
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, False)
        Finally
            ' The gate is released only by the thread that took it; clearing it without the check
            ' would let a caller that was turned away open the gate while the refresh is still
            ' running.
            If stAcquired Then
                stRes = 0
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Claims dataLoading; if another load already holds it, this call only waits for that load and
    ''' returns, so two full loads never run at once on the same instance. After loading, it records
    ''' the counts and latest modification dates that CheckForReloadData later compares with the
    ''' database. Any error is logged, and dataLoading is always cleared in the Finally.
    ''' </summary>
    Private Sub RefreshData()
        Dim stRefreshing As Integer
        SyncLock Me
            IsPortaleUpdating()
            stRefreshing = Interlocked.CompareExchange(dataLoading, 1, 0)
        End SyncLock

        ' stRefreshing is the value the flag had before the exchange; a nonzero Integer converts
        ' to True, meaning another load was already running.
        If stRefreshing Then
            WaitForDataLoading()
            Exit Sub
        End If

        Try
            LoadReloadData()
            ' The Accrediti count comes from the cached rows, which are read with the same WHERE
            ' on DataEvento and DataApprovazione as GetSqlToLoadCreditsCount, so an unchanged
            ' table gives equal counts at the next check.
            Me.numRecordTabellaAccrediti = dsCache.Tables("Accrediti").Rows.Count
            Try
                ' If the query fails, MinValue makes any later real date look newer, so the next
                ' check asks for a reload.
                Me.dataUltimaModificaTabellaAccrediti = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM Accrediti", conn, Now, Nothing, False, False)
            Catch ex As Exception
                Me.dataUltimaModificaTabellaAccrediti = DateTime.MinValue
            End Try
            ' The Persone count comes from a plain COUNT over the table rather than from the
            ' cached rows, because the load query leaves out rows whose Cognome is '(Nuovo)'.
            ' CheckForReloadData runs the same COUNT, so the two numbers are comparable.
            Me.numRecordTabellaPersone = SQLUtils.ExecSqlScalar(GetSqlToLoadPersonCount, conn, 0, Nothing, False, False)
            Try
                ' The column test comes first so that databases without DataUltimaModifica on
                ' Persone store MinValue; CheckForReloadData then has only the row count to go by
                ' for that table.
                If DataUtils.ColumnExist(Me.conn, "Persone", "DataUltimaModifica") Then
                    Me.dataUltimaModificaTabellaPersone = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM Persone", conn, Now, Nothing, False, False)
                Else
                    Me.dataUltimaModificaTabellaPersone = DateTime.MinValue
                End If
            Catch ex As Exception
                Me.dataUltimaModificaTabellaPersone = DateTime.MinValue
            End Try
            ' Taken from the cached rows; the exemptions load query has no WHERE clause, so it
            ' covers the whole table.
            Me.numRecordTabellaPersoneEsenzioni = dsCache.Tables("PersoneEsenzioni").Rows.Count
            Try
                If DataUtils.ColumnExist(Me.conn, "PersoneEsenzioni", "DataUltimaModifica") Then
                    Me.dataUltimaModificaTabellaPersoneEsenzioni = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM PersoneEsenzioni", conn, Now, Nothing, False, False)
                Else
                    Me.dataUltimaModificaTabellaPersoneEsenzioni = DateTime.MinValue
                End If
            Catch ex As Exception
                Me.dataUltimaModificaTabellaPersoneEsenzioni = DateTime.MinValue
            End Try
            ' Reached only when everything above ran without throwing. LoadReloadData logs its own
            ' final failure instead of rethrowing, so this line can also run after retries that
            ' ended with empty tables.
            creditsCacheInizializzata = True

        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        Finally
            ' Cleared under the same lock that RefreshData and UpdateCFPSinglePerson take to claim
            ' the flag.
            SyncLock (Me)
                dataLoading = 0
            End SyncLock
        End Try

    End Sub

    ''' <summary>
    ''' Returns True as soon as one table shows a count different from the snapshot or a latest
    ''' DataUltimaModifica newer than the snapshot, checking Accrediti, then Persone, then
    ''' PersoneEsenzioni and skipping the rest once one has changed. Example: 120 credits cached and
    ''' 121 in the database gives True without querying the other two tables. A query error is
    ''' logged and that table counts as unchanged.
    ''' </summary>
    Private Function CheckForReloadData() As Boolean
        Dim mytimeCheck As DateTime = Now  ' ---> giusto elemento su cui fare i controllisulla copia presa
        Dim tmpDataUltimaModificaTabellaAccreditiPiuRecente As DateTime
        Dim tmpNumRecordTabellaAccreditiPiuRecente As Long
        Dim stResult As Boolean = False

        ' While a load is running the snapshot is about to be rewritten, so no comparison is made
        ' and False is returned.
        If Me.dataLoading Then
            Return stResult
        End If

        ' CONTROLLO se ha senso ricaricare i dati... se cambiano gli elementi di controllo
        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                    TABELLA ACCREDITI
        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        tmpDataUltimaModificaTabellaAccreditiPiuRecente = DateTime.MinValue
        tmpNumRecordTabellaAccreditiPiuRecente = 0
        Try
            ' The tmp… pair is reused for all three tables in turn and is reset before each block.
            tmpNumRecordTabellaAccreditiPiuRecente = SQLUtils.ExecSqlScalar(GetSqlToLoadCreditsCount, conn, 0, Nothing, False, False)
            'Se non ci sarà più neanche 1 record nella tabella Accrediti, non eseguirò mai il reload dei dati
            If Me.numRecordTabellaAccrediti = 0 And tmpNumRecordTabellaAccreditiPiuRecente = 0 Then
                stResult = False
            Else
                tmpDataUltimaModificaTabellaAccreditiPiuRecente = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM Accrediti", conn, Now, Nothing, False, False)

                ' Example: stored count 50 and database count 50, but the database's latest date
                ' is one hour after the stored one, so the date test alone returns True.
                If tmpDataUltimaModificaTabellaAccreditiPiuRecente > Me.dataUltimaModificaTabellaAccrediti Or _
                    Me.numRecordTabellaAccrediti <> tmpNumRecordTabellaAccreditiPiuRecente Then
                    stResult = True
                End If
            End If
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, False)
        End Try

        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                        TABELLA PERSONE
        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Not stResult Then
            tmpDataUltimaModificaTabellaAccreditiPiuRecente = DateTime.MinValue
            tmpNumRecordTabellaAccreditiPiuRecente = 0
            Try
                tmpNumRecordTabellaAccreditiPiuRecente = SQLUtils.ExecSqlScalar(GetSqlToLoadPersonCount, conn, 0, Nothing, False, False)
                'Se non ci sarà più neanche 1 record nella tabella Persone, non eseguirò mai il reload dei dati
                If Me.numRecordTabellaPersone = 0 And tmpNumRecordTabellaAccreditiPiuRecente = 0 Then
                    stResult = False
                Else
                    ' Without the column, the tmp date stays MinValue, which is never later than a
                    ' stored date, so only a change in the row count can trigger the reload.
                    If DataUtils.ColumnExist(Me.conn, "Persone", "DataUltimaModifica") Then
                        tmpDataUltimaModificaTabellaAccreditiPiuRecente = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM Persone", conn, Now, Nothing, False, False)
                    End If

                    If tmpDataUltimaModificaTabellaAccreditiPiuRecente > Me.dataUltimaModificaTabellaPersone Or _
                        Me.numRecordTabellaPersone <> tmpNumRecordTabellaAccreditiPiuRecente Then
                        stResult = True
                    End If
                End If
            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, False)
            End Try
        End If

        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                      TABELLA PERSONE ESENZIONI
        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Not stResult Then
            tmpDataUltimaModificaTabellaAccreditiPiuRecente = DateTime.MinValue
            tmpNumRecordTabellaAccreditiPiuRecente = 0
            Try
                ' COUNT over IDPersonaEsenzione is compared with the number of rows cached from
                ' the unfiltered exemptions query.
                tmpNumRecordTabellaAccreditiPiuRecente = SQLUtils.ExecSqlScalar("SELECT Count(IDPersonaEsenzione) AS RecordCount FROM PersoneEsenzioni", conn, 0, Nothing, False, False)
                'Se non ci sarà più neanche 1 record nella tabella PersoneEsenzioni, non eseguirò mai il reload dei dati
                If Me.numRecordTabellaPersoneEsenzioni = 0 And tmpNumRecordTabellaAccreditiPiuRecente = 0 Then
                    stResult = False
                Else
                    If DataUtils.ColumnExist(Me.conn, "PersoneEsenzioni", "DataUltimaModifica") Then
                        tmpDataUltimaModificaTabellaAccreditiPiuRecente = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM PersoneEsenzioni", conn, Now, Nothing, False, False)
                    End If

                    If tmpDataUltimaModificaTabellaAccreditiPiuRecente > Me.dataUltimaModificaTabellaPersoneEsenzioni Or _
                        Me.numRecordTabellaPersoneEsenzioni <> tmpNumRecordTabellaAccreditiPiuRecente Then
                        stResult = True
                    End If
                End If
            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, False)
            End Try
        End If

        Return stResult

    End Function

    ''' <summary>
    ''' Adds the Accrediti columns to the caller's table and copies in that person's rows, keeping
    ''' only events inside the date window when the window is on. The table is expected to have no
    ''' columns with those names yet: a duplicate name makes Columns.Add throw, and the error is
    ''' logged, so no rows are copied. The caller's dataUsing entry is always removed in the
    ''' Finally.
    ''' </summary>
    Public Sub GetCreditsData(IDPersona As Integer, ByRef mytable As DataTable)
        Try
            IncrementDataUsing_AndWaitForDataLoading()

            ' Columns are added by Caption, which for a column loaded from a query is its column
            ' name, and in source order; that order is what lets the ItemArray copy below line up.
            For Each myCol As DataColumn In dsCache.Tables("Accrediti").Columns
                mytable.Columns.Add(New DataColumn(myCol.Caption, myCol.DataType))
            Next

            ' IDPersona is an Integer, so the filter text is always a plain numeric comparison
            ' such as "IDPersona = 42".
            Dim Righe() As DataRow = dsCache.Tables("Accrediti").Select("IDPersona = " & IDPersona)
            For Each RigaPersona As DataRow In Righe

                Dim flgDataOK As Boolean = False
                Dim mysRow As DataRow = mytable.NewRow
                ' Example: with a window of 1 Jan to 31 Dec, an event on 1 Jan is kept because
                ' both ends are inclusive, and an event on 2 Jan of the next year is dropped.
                If DataStart <> DateTime.MinValue And DataStop <> DateTime.MaxValue Then
                    If CDate(RigaPersona("DataEvento")) >= DataStart And CDate(RigaPersona("DataEvento")) <= DataStop Then
                        flgDataOK = True
                    End If
                Else
                    flgDataOK = True
                End If

                If flgDataOK Then
                    ' Copies the values by position; this works because mytable received exactly
                    ' the same columns in the same order just above.
                    mysRow.ItemArray = RigaPersona.ItemArray
                    mytable.Rows.Add(mysRow)
                End If
                mysRow = Nothing
            Next

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        Finally
            DecrementDataUsing()
        End Try
    End Sub

    ''' <summary>
    ''' Same copy pattern as GetCreditsData but over Persone and with no date window; normally zero
    ''' or one row matches.
    ''' </summary>
    Public Sub GetPersonData(IDPersona As Integer, ByRef mytable As DataTable)
        Try
            IncrementDataUsing_AndWaitForDataLoading()

            For Each myCol As DataColumn In dsCache.Tables("Persone").Columns
                mytable.Columns.Add(New DataColumn(myCol.Caption, myCol.DataType))
            Next

            Dim Righe() As DataRow = dsCache.Tables("Persone").Select("IDPersona = " & IDPersona.ToString)
            For Each RigaPersona As DataRow In Righe
                Dim mysRow As DataRow = mytable.NewRow
                mysRow.ItemArray = RigaPersona.ItemArray
                mytable.Rows.Add(mysRow)
                mysRow = Nothing
            Next
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        Finally
            DecrementDataUsing()
        End Try
    End Sub

    ''' <summary>
    ''' Same as GetCreditsData over AccreditiMaster. That table is loaded only for COM; with any
    ''' other order type dsCache.Tables returns Nothing, the loop throws, and the error is logged
    ''' with mytable left without columns.
    ''' </summary>
    Public Sub GetMasterCreditsData(IDPersona As Integer, ByRef mytable As DataTable)
        Try
            IncrementDataUsing_AndWaitForDataLoading()

            For Each myCol As DataColumn In dsCache.Tables("AccreditiMaster").Columns
                mytable.Columns.Add(New DataColumn(myCol.Caption, myCol.DataType))
            Next
            Dim Righe() As DataRow = dsCache.Tables("AccreditiMaster").Select("IDPersona = " & IDPersona)
            For Each RigaPersona As DataRow In Righe

                Dim flgDataOK As Boolean = False
                Dim mysRow As DataRow = mytable.NewRow
                If DataStart <> DateTime.MinValue And DataStop <> DateTime.MaxValue Then
                    ' The master query does not filter on DataEvento, so a null there makes CDate
                    ' throw while the window is on; the error is logged and no further rows are
                    ' copied.
                    If CDate(RigaPersona("DataEvento")) >= DataStart And CDate(RigaPersona("DataEvento")) <= DataStop Then
                        flgDataOK = True
                    End If
                Else
                    flgDataOK = True
                End If

                If flgDataOK Then
                    mysRow.ItemArray = RigaPersona.ItemArray
                    mytable.Rows.Add(mysRow)
                End If
                mysRow = Nothing
            Next
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        Finally
            DecrementDataUsing()
        End Try
    End Sub

    '*** Preso dal vecchio codice ***
    Public Sub GetExemptionsCreditsData(IDPersona As Integer, ByRef mytable As DataTable)
        ' Copies the person's exemption rows plus five computed columns: exempted credits
        ' (CFPCalc), compulsory-subject credits (CFPOblCalc), the part of the exemption that falls
        ' inside the window (DIECalc, DFECalc) and FlgCalc. With the window on, each exemption is
        ' kept whole, prorated by day or dropped, according to how it overlaps the window.
        Try
            IncrementDataUsing_AndWaitForDataLoading()

            For Each myCol As DataColumn In dsCache.Tables("PersoneEsenzioni").Columns
                mytable.Columns.Add(New DataColumn(myCol.Caption, myCol.DataType))
            Next
            ' The computed columns come after all cached columns, so they sit beyond the end of
            ' the source row's ItemArray.
            mytable.Columns.Add(New DataColumn("CFPCalc", GetType(Double)))
            mytable.Columns.Add(New DataColumn("CFPOblCalc", GetType(Double)))
            mytable.Columns.Add(New DataColumn("DIECalc", GetType(DateTime)))
            mytable.Columns.Add(New DataColumn("DFECalc", GetType(DateTime)))
            mytable.Columns.Add(New DataColumn("FlgCalc", GetType(Boolean)))


            Dim Righe() As DataRow = dsCache.Tables("PersoneEsenzioni").Select("IDPersona = " & IDPersona.ToString)
            For Each RigaPersonaEsenzione As DataRow In Righe
                Dim mysRow As DataRow = Nothing
                Dim FlgCalc As Boolean = False
                Dim flgPeriodoOK As Boolean = True
                Dim DIECalc As Date
                Dim DFECalc As Date
                Dim CFPCalc As Double = 0
                Dim CFPOblCalc As Double = 0
                Dim CFPCalcGiorno As Double
                Dim CFPOblCalcGiorno As Double
                Dim DifFinIni As TimeSpan
                Dim DifFinCurrent As TimeSpan

                mysRow = mytable.NewRow

                ' The branches are tried in order: exemption inside the window, exemption covering
                ' the whole window, exemption starting inside and ending after the window,
                ' exemption starting before and ending inside; an exemption matching none of them
                ' does not overlap and is skipped. An exemption exactly equal to the window is
                ' taken by the first branch.
                If Me.DataStart <> DateTime.MinValue And Me.DataStop <> DateTime.MaxValue Then
                    ' An exemption lying wholly inside the window keeps its full credits. Example:
                    ' 1 Mar to 31 May in a window of 1 Jan to 31 Dec gives CFPCalc equal to
                    ' NumCreditiEsentati, with no proration.
                    If CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")) >= Me.DataStart And CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")) <= Me.DataStop Then
                        DIECalc = CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione"))
                        DFECalc = CDate(RigaPersonaEsenzione.Item("DataFineEsenzione"))

                        ' A null credit field counts as 0, so a missing value still yields numbers
                        ' and never an error.
                        CFPCalc = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentati"), 0)
                        Dim CFPOblCalcConv As Double = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentatiMatObl"), 0)
                        CFPCalc = CFPCalc
                        CFPOblCalc = CFPOblCalcConv
                        FlgCalc = True


                        mysRow.Item("CFPCalc") = CFPCalc
                        mysRow.Item("CFPOblCalc") = CFPOblCalc
                        mysRow.Item("DIECalc") = DIECalc
                        mysRow.Item("DFECalc") = DFECalc
                        mysRow.Item("FlgCalc") = FlgCalc

                    ElseIf CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")) <= Me.DataStart And CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")) >= Me.DataStop Then

                        DIECalc = Me.DataStart
                        DFECalc = Me.DataStop
                        CFPCalc = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentati"), 0)
                        Dim CFPOblCalcConv As Double = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentatiMatObl"), 0)

                        ' This branch is for an exemption that spans the whole range. Like the two
                        ' branches below, it adds 1 to the day differences to count both
                        ' ends. Example: 30 credits, an exemption of 365 days and a range of 181
                        ' days, both counted inclusively, give 30 / 365 × 181 ≈ 14.88, stored as 14.9.
                        DifFinIni = CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")).Subtract(CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")))
                        DifFinCurrent = Me.DataStop.Subtract(Me.DataStart)
                        'nuovi conteggi con la data di inizio e data fine +1
                        CFPCalcGiorno = CFPCalc / (DifFinIni.TotalDays + 1)
                        Dim CFPOblCalcGiornoConv As Double = CFPOblCalcConv / (DifFinIni.TotalDays + 1)

                        'moltiplicazione dei giorni per i crediti al giorno
                        CFPCalc = Math.Round(CFPCalcGiorno * (DifFinCurrent.TotalDays + 1), 1, MidpointRounding.ToEven)
                        CFPOblCalc = Math.Round(CFPOblCalcGiornoConv * (DifFinCurrent.TotalDays + 1), 1, MidpointRounding.ToEven)

                        FlgCalc = True

                        mysRow.Item("CFPCalc") = CFPCalc
                        mysRow.Item("CFPOblCalc") = CFPOblCalc
                        mysRow.Item("DIECalc") = DIECalc
                        mysRow.Item("DFECalc") = DFECalc
                        mysRow.Item("FlgCalc") = FlgCalc

                    ElseIf CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")) >= Me.DataStart And CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")) <= Me.DataStop And CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")) >= Me.DataStop Then


                        ' Counts days from the exemption start to DataStop. Example: an exemption
                        ' from 1 Nov to 30 Apr (181 days inclusive, with a 28-day February) worth
                        ' 18 credits, in a window ending 31 Dec: 1 Nov to 31 Dec is 61 days, 18 /
                        ' 181 × 61 ≈ 6.07, stored as 6.1.
                        DIECalc = CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione"))
                        DFECalc = Me.DataStop
                        CFPCalc = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentati"), 0)
                        Dim CFPOblCalcConv As Double = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentatiMatObl"), 0)

                        DifFinIni = CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")).Subtract(CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")))
                        ' With date-only values TotalDays is a whole number; a time part on any of
                        ' the dates would make the day count fractional.
                        DifFinCurrent = DFECalc.Subtract(DIECalc)
                        'nuovi conteggi con la data di inizio e data fine +1
                        CFPCalcGiorno = CFPCalc / (DifFinIni.TotalDays + 1)
                        Dim CFPOblCalcGiornoConv As Double = CFPOblCalcConv / (DifFinIni.TotalDays + 1)

                        'moltiplicazione dei giorni per i crediti al giorno
                        CFPCalc = Math.Round(CFPCalcGiorno * (DifFinCurrent.TotalDays + 1), 1, MidpointRounding.ToEven)
                        CFPOblCalc = Math.Round(CFPOblCalcGiornoConv * (DifFinCurrent.TotalDays + 1), 1, MidpointRounding.ToEven)

                        FlgCalc = True

                        mysRow.Item("CFPCalc") = CFPCalc
                        mysRow.Item("CFPOblCalc") = CFPOblCalc
                        mysRow.Item("DIECalc") = DIECalc
                        mysRow.Item("DFECalc") = DFECalc
                        mysRow.Item("FlgCalc") = FlgCalc

                    ElseIf CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")) >= Me.DataStart And CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")) <= Me.DataStop _
                       And CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")) <= Me.DataStart Then

                        ' Counts days from DataStart to the end of the exemption. Example: an
                        ' exemption from 1 Dec to 31 Jan (62 days) worth 12 credits, in a window
                        ' starting 1 Jan: 31 days, 12 / 62 × 31 = 6.0.
                        DIECalc = Me.DataStart
                        DFECalc = CDate(RigaPersonaEsenzione.Item("DataFineEsenzione"))

                        CFPCalc = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentati"), 0)
                        Dim CFPOblCalcConv As Double = ISIVarie.NullToDouble(RigaPersonaEsenzione.Item("NumCreditiEsentatiMatObl"), 0)

                        DifFinIni = CDate(RigaPersonaEsenzione.Item("DataFineEsenzione")).Subtract(CDate(RigaPersonaEsenzione.Item("DataInizioEsenzione")))
                        DifFinCurrent = DFECalc.Subtract(DIECalc)
                        'nuovi conteggi con la data di inizio e data fine +1
                        CFPCalcGiorno = CFPCalc / (DifFinIni.TotalDays + 1)
                        Dim CFPOblCalcGiornoConv As Double = CFPOblCalcConv / (DifFinIni.TotalDays + 1)

                        'moltiplicazione dei giorni per i crediti al giorno
                        CFPCalc = Math.Round(CFPCalcGiorno * (DifFinCurrent.TotalDays + 1), 1, MidpointRounding.ToEven)
                        CFPOblCalc = Math.Round(CFPOblCalcGiornoConv * (DifFinCurrent.TotalDays + 1), 1, MidpointRounding.ToEven)

                        FlgCalc = True

                        mysRow.Item("CFPCalc") = CFPCalc
                        mysRow.Item("CFPOblCalc") = CFPOblCalc
                        mysRow.Item("DIECalc") = DIECalc
                        mysRow.Item("DFECalc") = DFECalc
                        mysRow.Item("FlgCalc") = FlgCalc
                    Else
                        ' No overlap with the window: the exemption is left out of the result.
                        flgPeriodoOK = False
                    End If
                Else
                    ' With the window off every exemption is kept, the credit columns are 0 and
                    ' FlgCalc is False, and DIECalc and DFECalc stay DBNull.
                    mysRow.Item("CFPCalc") = CFPCalc
                    mysRow.Item("CFPOblCalc") = CFPOblCalc
                    mysRow.Item("FlgCalc") = FlgCalc
                    flgPeriodoOK = True
                End If

                If flgPeriodoOK Then
                    ' The source row has five fewer values than mysRow, so this sets only the
                    ' leading cached columns and leaves the computed values assigned above in the
                    ' trailing five.
                    mysRow.ItemArray = RigaPersonaEsenzione.ItemArray
                    mytable.Rows.Add(mysRow)
                End If
                mysRow = Nothing

            Next
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        Finally
            DecrementDataUsing()
        End Try

    End Sub

    ''' <summary>
    ''' Copies the person's rows from PersonePeriodiCondizionamentoCFP, which is loaded only for
    ''' COM; with any other order type the table is missing, and the resulting error is logged.
    ''' </summary>
    Public Sub GetPeriods(IDPersona As Integer, ByRef mytable As DataTable)
        Try
            IncrementDataUsing_AndWaitForDataLoading()

            For Each myCol As DataColumn In dsCache.Tables("PersonePeriodiCondizionamentoCFP").Columns
                mytable.Columns.Add(New DataColumn(myCol.Caption, myCol.DataType))
            Next

            Dim Righe() As DataRow = dsCache.Tables("PersonePeriodiCondizionamentoCFP").Select("IDPersona = " & IDPersona.ToString)
            For Each RigaPeriodo As DataRow In Righe
                Dim mysRow As DataRow = mytable.NewRow

                mysRow.ItemArray = RigaPeriodo.ItemArray
                mytable.Rows.Add(mysRow)

                mysRow = Nothing
            Next
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        Finally
            DecrementDataUsing()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the whole EvFormParticolari table with no filter; this table is loaded for every
    ''' order type.
    ''' </summary>
    Public Sub GetEvFormParticolariData(ByRef mytable As DataTable)
        Try
            IncrementDataUsing_AndWaitForDataLoading()

            For Each myCol As DataColumn In dsCache.Tables("EvFormParticolari").Columns
                mytable.Columns.Add(New DataColumn(myCol.Caption, myCol.DataType))
            Next

            For Each row As DataRow In dsCache.Tables("EvFormParticolari").Rows
                Dim mysRow As DataRow = mytable.NewRow
                mysRow.ItemArray = row.ItemArray
                mytable.Rows.Add(mysRow)
                mysRow = Nothing
            Next

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        Finally
            DecrementDataUsing()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads one person's credits from the database and swaps them into the cached Accrediti
    ''' table, without a full reload. It holds dataLoading for the whole swap, so Get… callers wait
    ''' instead of reading a half-replaced table. The snapshot counts and dates are left as they
    ''' were, so a later CheckForReloadData may still see a difference and start a full reload.
    ''' </summary>
    Public Sub UpdateCFPSinglePerson(idPersona As Integer, Optional pConnection As OleDbConnection = Nothing)
        Dim stLoading As Integer
        Try
            IncrementDataUsing_AndWaitForDataLoading()
            ' Polls every 100 ms with no timeout until this call is the one that turns dataLoading
            ' from 0 to 1.
            Do
                SyncLock Me
                    stLoading = Interlocked.CompareExchange(dataLoading, 1, 0)
                End SyncLock
                If stLoading Then
                    Threading.Thread.Sleep(100)
                End If
            Loop While stLoading

            Dim mySingleCreditsDa As New OleDbDataAdapter
            ' The scratch table from an earlier call is emptied and removed first, so the loader
            ' builds a fresh table holding only this person's rows.
            If dsCache.Tables.Contains("TmpAccreditiSinglePerson") Then
                dsCache.Tables("TmpAccreditiSinglePerson").Clear()
                dsCache.Tables("TmpAccreditiSinglePerson").AcceptChanges()
                If dsCache.Tables.CanRemove(dsCache.Tables("TmpAccreditiSinglePerson")) Then
                    dsCache.Tables.Remove("TmpAccreditiSinglePerson")
                End If
                dsCache.AcceptChanges()
            End If
            ' Only when the loader's connection is not open: the close is attempted with errors
            ' ignored, and the caller's connection, if one is given, replaces it.
            If Me.BkgLoader.DbConnection.State <> ConnectionState.Open Then
                Try
                    Me.BkgLoader.DbConnection.Close()
                Catch ex2 As Exception

                End Try
                If Not IsNothing(pConnection) Then
                    Me.BkgLoader.DbConnection = pConnection
                End If
            End If
            ' A new adapter is used on each call and is not kept in a field.
            Me.BkgLoader.AddTableToLoad(dsCache, "TmpAccreditiSinglePerson", mySingleCreditsDa, GetSqlToLoadCreditsSinglePerson(idPersona), CommandType.Text, "")
            Me.BkgLoader.LoadAllSchemaAndDataTables(False)

            ' When the person has no credits carrying both dates, nothing is loaded and the cached
            ' rows for that person are left as they were.
            If dsCache.Tables("TmpAccreditiSinglePerson").Rows.Count > 0 Then

                ' The old rows are removed before the new ones are added, so a credit appears only
                ' once. The new rows go at the end of the table, so Accrediti is no longer fully
                ' ordered by person and date, though Select by IDPersona still finds them.
                Dim rowsToDelete() As DataRow = dsCache.Tables("Accrediti").Select("IDPersona = " & idPersona)
                Dim rowToDelCont As Integer

                For rowToDelCont = 0 To rowsToDelete.Length - 1
                    Dim myRowToDel As DataRow = rowsToDelete(rowToDelCont)
                    dsCache.Tables("Accrediti").Rows.Remove(myRowToDel)
                Next
                dsCache.Tables("Accrediti").AcceptChanges()

                Dim myRow As DataRow = Nothing
                For Each rowToAdd As DataRow In dsCache.Tables("TmpAccreditiSinglePerson").Rows
                    myRow = dsCache.Tables("Accrediti").NewRow
                    myRow.ItemArray = rowToAdd.ItemArray
                    dsCache.Tables("Accrediti").Rows.Add(myRow)
                    myRow = Nothing
                Next

                dsCache.Tables("Accrediti").AcceptChanges()
            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        Finally
            ' The flag is released before the dataUsing count is decreased, matching the order in
            ' which they were taken.
            SyncLock (Me)
                dataLoading = 0
            End SyncLock
            DecrementDataUsing()
        End Try

    End Sub

#Region "Funzioni SQL per lettura tabelle base dati"

    ''' <summary>
    ''' The ARC, AVV, GEM and ING loaders queue the same four tables; only LoadData_COM adds
    ''' AccreditiMaster and the periods table and uses its own person query.
    ''' </summary>
    Private Sub LoadData_ARC()
        BkgLoader.AddTableToLoad(dsCache, "Persone", daCachePersonData, GetSqlToLoadPersonData(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "Accrediti", daCacheCreditsData, GetSqlToLoadCredits(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "PersoneEsenzioni", daCacheExemptions, GetSqlToLoadExemptions(), CommandType.Text, "")

        BkgLoader.AddTableToLoad(dsCache, "EvFormParticolari", daCacheEvFormParticolari, GetSqlToLoadDataEvFormParticolari(), CommandType.Text, "")

        BkgLoader.LoadAllSchemaAndDataTables(False)
    End Sub
    Private Sub LoadData_AVV()
        BkgLoader.AddTableToLoad(dsCache, "Persone", daCachePersonData, GetSqlToLoadPersonData(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "Accrediti", daCacheCreditsData, GetSqlToLoadCredits(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "PersoneEsenzioni", daCacheExemptions, GetSqlToLoadExemptions(), CommandType.Text, "")

        BkgLoader.AddTableToLoad(dsCache, "EvFormParticolari", daCacheEvFormParticolari, GetSqlToLoadDataEvFormParticolari(), CommandType.Text, "")

        BkgLoader.LoadAllSchemaAndDataTables(False)
    End Sub
    ''' <summary>
    ''' Returns the same columns as GetSqlToLoadPersonData plus IDCategoria, taken from a LEFT JOIN
    ''' on CategorieAppartenenzaPersone limited to the category
    ''' ISIConstants.IDCategoriaDisabilitaPermanente_ODCEC. IDCategoria is null for people outside
    ''' that category. Eta and Over65 use the same completed-years calculation as the other person
    ''' query.
    ''' </summary>
    Private Function GetSqlToLoadPersonData_COM() As String
        Try
            Return "SELECT Persone.IDPersona, Persone.Nome, Persone.Cognome, " &
                    "query_invalidita.IDCategoria, Persone.CodiceFiscale, Persone.DataNascita, DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0) AS Eta, " &
                    "IIf(DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0)>=65,True,False) AS Over65, Persone.Sesso, Persone.AppellativoEsteso, " &
                    "Persone.TitoloOnEsteso, L_SezioneSettore.Nome AS TitoloProfessionale, p_IndirizziPersonePredefiniti.Presso, " &
                    "p_IndirizziPersonePredefiniti.Indirizzo, p_IndirizziPersonePredefiniti.Comune, p_IndirizziPersonePredefiniti.Localita, " &
                    "p_IndirizziPersonePredefiniti.Prov, p_IndirizziPersonePredefiniti.CAP, p_IndirizziPersonePredefiniti.CodStato, " &
                    "p_IndirizziPersonePredefiniti.Nazione, p_IndirizziPersonePredefiniti.IndComplML, Q_Posizioni.DataIscrizione, " &
                    "Q_Posizioni.DataPrimaIscrizione, Q_Posizioni.DataAnzianita, Q_Posizioni.Ambito AS CodAmbito, Q_CodStatoPersona.IscrittoOrdineDi " &
                    "FROM ((((Persone LEFT JOIN p_IndirizziPersonePredefiniti ON Persone.IDPersona = p_IndirizziPersonePredefiniti.ID) " &
                    "LEFT JOIN Q_Posizioni ON Persone.IDPersona = Q_Posizioni.IDPersona) LEFT JOIN Q_CodStatoPersona ON " &
                    "Persone.IDPersona = Q_CodStatoPersona.IDPersona) LEFT JOIN L_SezioneSettore ON Q_Posizioni.IDSezioneSettore = " &
                    "L_SezioneSettore.IDSezioneSettore) LEFT JOIN( " &
                    "SELECT CategorieAppartenenzaPersone.IDPersona, " &
                    "CategorieAppartenenzaPersone.IDCategoria FROM CategorieAppartenenzaPersone WHERE (((CategorieAppartenenzaPersone.IDCategoria) =" & ISIConstants.IDCategoriaDisabilitaPermanente_ODCEC.ToString & ") )" &
                    ") As query_invalidita ON Persone.IDPersona = query_invalidita.IDPersona WHERE " &
                    "(((Persone.Cognome)<>'(Nuovo)')) ORDER BY Persone.IDPersona "

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Loads the widest set: persons with the extra category column, credits, master credits,
    ''' exemptions, periods and special events.
    ''' </summary>
    Private Sub LoadData_COM()
        BkgLoader.AddTableToLoad(dsCache, "Persone", daCachePersonData, GetSqlToLoadPersonData_COM(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "Accrediti", daCacheCreditsData, GetSqlToLoadCredits(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "AccreditiMaster", daCacheCreditsMaster, GetSqlToLoadCreditsMaster(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "PersoneEsenzioni", daCacheExemptions, GetSqlToLoadExemptions(), CommandType.Text, "")

        BkgLoader.AddTableToLoad(dsCache, "PersonePeriodiCondizionamentoCFP", daCachePeriods, GetSqlToLoadPeriods(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "EvFormParticolari", daCacheEvFormParticolari, GetSqlToLoadDataEvFormParticolari(), CommandType.Text, "")

        BkgLoader.LoadAllSchemaAndDataTables(False)
    End Sub
    Private Sub LoadData_GEM()
        BkgLoader.AddTableToLoad(dsCache, "Persone", daCachePersonData, GetSqlToLoadPersonData(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "Accrediti", daCacheCreditsData, GetSqlToLoadCredits(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "PersoneEsenzioni", daCacheExemptions, GetSqlToLoadExemptions(), CommandType.Text, "")

        BkgLoader.AddTableToLoad(dsCache, "EvFormParticolari", daCacheEvFormParticolari, GetSqlToLoadDataEvFormParticolari(), CommandType.Text, "")

        BkgLoader.LoadAllSchemaAndDataTables(False)
    End Sub

    Private Sub LoadData_ING()
        BkgLoader.AddTableToLoad(dsCache, "Persone", daCachePersonData, GetSqlToLoadPersonData(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "Accrediti", daCacheCreditsData, GetSqlToLoadCredits(), CommandType.Text, "")
        BkgLoader.AddTableToLoad(dsCache, "PersoneEsenzioni", daCacheExemptions, GetSqlToLoadExemptions(), CommandType.Text, "")

        BkgLoader.AddTableToLoad(dsCache, "EvFormParticolari", daCacheEvFormParticolari, GetSqlToLoadDataEvFormParticolari(), CommandType.Text, "")

        BkgLoader.LoadAllSchemaAndDataTables(False)
    End Sub

    ''' <summary>
    ''' Picks the table set from the order type returned by FpcConfig, and ASS and CDL use the GEM set. Up
    ''' to 14 attempts are made. An attempt fails if it throws or if Persone and Accrediti both come
    ''' back empty. The pause between attempts is 2 to 7 s, so giving up can take about 13 × 7 s ≈
    ''' 91 s.
    ''' </summary>
    Private Sub LoadReloadData()
        Try
            Dim mytimeLoad As DateTime = Now
            Dim stRetry As Integer
            Dim stLoaded As Boolean
            Do
                stRetry += 1
                Try
                    ' GetCodTipoOrdine is queried again for each ElseIf test, up to seven times
                    ' per attempt. A code matching none of them loads nothing; on a first load
                    ' Tables("Persone") is then Nothing, the check below throws, and the attempt
                    ' counts as failed.
                    If FpcConfig.GetCodTipoOrdine(conn, False, Nothing) = "ARC" Then
                        LoadData_ARC()
                    ElseIf FpcConfig.GetCodTipoOrdine(conn, False, Nothing) = "AVV" Then
                        LoadData_AVV()
                    ElseIf FpcConfig.GetCodTipoOrdine(conn, False, Nothing) = "CDL" Then
                        LoadData_GEM()
                    ElseIf FpcConfig.GetCodTipoOrdine(conn, False, Nothing) = "COM" Then
                        LoadData_COM()
                    ElseIf FpcConfig.GetCodTipoOrdine(conn, False, Nothing) = "GEM" Then
                        LoadData_GEM()
                    ElseIf FpcConfig.GetCodTipoOrdine(conn, False, Nothing) = "ASS" Then
                        LoadData_GEM()
                    ElseIf FpcConfig.GetCodTipoOrdine(conn, False, Nothing) = "ING" Then
                        LoadData_ING()
                    End If
                    stLoaded = True
                    ' And, not AndAlso, so both counts are read; an attempt fails only when both
                    ' tables are empty. Example: 0 persons and 5 credits is accepted.
                    If dsCache.Tables("Persone").Rows.Count = 0 And dsCache.Tables("Accrediti").Rows.Count = 0 Then
                        stLoaded = False
                        If stRetry >= 14 Then
                            Throw New Exception("La classe cache per i crediti formativi" & vbNewLine &
                                                "non è in grado di caricare i dati!!!" & vbNewLine &
                                                "Le tabelle origine nel db potrebbero essere occupate da un altro processo." & vbNewLine &
                                                "Riprovare tra qualche minuto con l'operazione.")
                        Else
                            ' Rnd() returns a value in [0, 1), so each pause lasts between 2000
                            ' and 7000 ms.
                            Threading.Thread.Sleep(2000 + CInt(Rnd() * 5000))
                        End If
                    End If
                Catch ex As Exception
                    ReallyCommonCommand.Log(ex, False, "", True, False)
                    stLoaded = False
                    If stRetry >= 14 Then
                        Throw New Exception("La classe cache per i crediti formativi" & vbNewLine &
                                            "non è in grado di caricare i dati!!!" & vbNewLine &
                                            "Le tabelle origine nel db potrebbero essere occupate da un altro processo." & vbNewLine &
                                            "Riprovare tra qualche minuto con l'operazione.", ex)
                    Else
                        Threading.Thread.Sleep(2000 + CInt(Rnd() * 5000))
                    End If
                End Try
            Loop Until stLoaded
        Catch ex As Exception
            ' The final exception is logged here and not rethrown, so RefreshData continues with
            ' whatever tables dsCache holds.
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads only credits that have both DataEvento and DataApprovazione, ordered by person and
    ''' then by event date, with a constant 1 in ContEventi on every row. The LEFT JOINs keep
    ''' credits that have no matching edition or cancellation type.
    ''' </summary>
    Private Function GetSqlToLoadCredits() As String
        Try

            Return "SELECT Accrediti.IDAccredito, Accrediti.IDEdizione, " & _
                "Accrediti.IDPersona, Accrediti.flgDisabilitato, " & _
                "Accrediti.IDEdizione, " & _
                "Edizioni.TipoEdizione, Accrediti.TitoloEdizione, Accrediti.NumCrediti, " & _
                "Accrediti.AnnoAccredito, Accrediti.CodQualitaEvForm, " & _
                "Accrediti.DataEvento, Accrediti.DataApprovazione, " & _
                "Accrediti.IDEvFormParticolare, " & _
                "Accrediti.flgCreditiSpecifici, Accrediti.flgAutocertificato, " & _
                "Accrediti.flgAnnullato, Edizioni.flgMaster, Accrediti.CodTipoAbilitazione, Accrediti.CodTipoAbilitazione2, " & _
                "Accrediti.CodTipoAbilitazione3, Accrediti.CodTipoAbilitazione4, Accrediti.CodTipoAbilitazione5, " & _
                "Accrediti.CodiceMateria, Accrediti.CodiceMateria2, " & _
                "Accrediti.CodiceMateria3, Accrediti.CodiceMateria4, Accrediti.CodiceMateria5, Accrediti.CodiciMateriaMEF, Accrediti.CodiceAccreditamentoEventoCN, " & _
                "LC_AccreditiTipiAnnullamenti.NomeAnnullamento, " & _
                "Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine, 1 As ContEventi, " & _
                "Accrediti.AttPartCitta, " & _
                "Accrediti.AttPartSedeUnivIstTecnico, " & _
                "Accrediti.AttPartCorsoUniversitario, " & _
                "Accrediti.AttPartTipoIncaricoContratto, " & _
                "Accrediti.AttPartEsameSostenuto, " & _
                "Accrediti.AttPartCFUConseguiti, " & _
                "Accrediti.AttPartCommissioneOrganismo, " & _
                "Accrediti.AttPartDataRiunione, " & _
                "Accrediti.AttPartNomeRivista, " & _
                "Accrediti.AttPartTitoloPubblicazione, " & _
                "Accrediti.AttPartNomeCuratore, " & _
                "Accrediti.AttPartEditore, " & _
                "Accrediti.AttPartAnnoPubblicazione, " & _
                "Accrediti.AttPartNumCart1500Battute " & _
            "FROM (Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) " & _
                        "LEFT JOIN LC_AccreditiTipiAnnullamenti " & _
                        "ON Accrediti.TipoAnnullamento = LC_AccreditiTipiAnnullamenti.IDAnnullamento " & _
            "WHERE (((Not (Accrediti.DataEvento) Is Null)) " & _
              " AND ((Not (Accrediti.DataApprovazione) Is Null))) " & _
            "ORDER BY Accrediti.IDPersona, Accrediti.DataEvento"

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    Private Function GetSqlToLoadCreditsCount() As String
        Try

            ' Uses the same joins and WHERE as GetSqlToLoadCredits, so its result can be compared
            ' with the number of cached Accrediti rows.
            Return "SELECT   COUNT(Accrediti.IDAccredito)" & _
                "FROM (Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) " & _
                        "LEFT JOIN LC_AccreditiTipiAnnullamenti " & _
                        "ON Accrediti.TipoAnnullamento = LC_AccreditiTipiAnnullamenti.IDAnnullamento " & _
            "WHERE (((Not (Accrediti.DataEvento) Is Null)) " & _
              " AND ((Not (Accrediti.DataApprovazione) Is Null))) "

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Like GetSqlToLoadCredits, this query requires DataEvento and DataApprovazione, so rows
    ''' lacking either do not enter the cache through UpdateCFPSinglePerson.
    ''' </summary>
    Private Function GetSqlToLoadCreditsSinglePerson(idPersona As Integer) As String
        Try

            ' idPersona is an Integer, so only digits and a possible minus sign enter the SQL
            ' text.
            Return "SELECT Accrediti.IDAccredito, Accrediti.IDEdizione, " & _
                "Accrediti.IDPersona, Accrediti.flgDisabilitato, " & _
                "Accrediti.IDEdizione, " & _
                "Edizioni.TipoEdizione, Accrediti.TitoloEdizione, Accrediti.NumCrediti, " & _
                "Accrediti.AnnoAccredito, Accrediti.CodQualitaEvForm, " & _
                "Accrediti.DataEvento, Accrediti.DataApprovazione, " & _
                "Accrediti.IDEvFormParticolare, " & _
                "Accrediti.flgCreditiSpecifici, Accrediti.flgAutocertificato, " & _
                "Accrediti.flgAnnullato, Edizioni.flgMaster, Accrediti.CodTipoAbilitazione, Accrediti.CodTipoAbilitazione2, " & _
                "Accrediti.CodTipoAbilitazione3, Accrediti.CodTipoAbilitazione4, Accrediti.CodTipoAbilitazione5, " & _
                "Accrediti.CodiceMateria, Accrediti.CodiceMateria2, " & _
                "Accrediti.CodiceMateria3, Accrediti.CodiceMateria4, Accrediti.CodiceMateria5, Accrediti.CodiciMateriaMEF, Accrediti.CodiceAccreditamentoEventoCN, " & _
                "LC_AccreditiTipiAnnullamenti.NomeAnnullamento, " & _
                "Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine, 1 As ContEventi, " & _
                "Accrediti.AttPartCitta, " & _
                "Accrediti.AttPartSedeUnivIstTecnico, " & _
                "Accrediti.AttPartCorsoUniversitario, " & _
                "Accrediti.AttPartTipoIncaricoContratto, " & _
                "Accrediti.AttPartEsameSostenuto, " & _
                "Accrediti.AttPartCFUConseguiti, " & _
                "Accrediti.AttPartCommissioneOrganismo, " & _
                "Accrediti.AttPartDataRiunione, " & _
                "Accrediti.AttPartNomeRivista, " & _
                "Accrediti.AttPartTitoloPubblicazione, " & _
                "Accrediti.AttPartNomeCuratore, " & _
                "Accrediti.AttPartEditore, " & _
                "Accrediti.AttPartAnnoPubblicazione, " & _
                "Accrediti.AttPartNumCart1500Battute " & _
                "FROM (Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) " & _
                        "LEFT JOIN LC_AccreditiTipiAnnullamenti " & _
                        "ON Accrediti.TipoAnnullamento = LC_AccreditiTipiAnnullamenti.IDAnnullamento " & _
                "WHERE (Accrediti.IDPersona = " & idPersona.ToString & " ) " & _
                " AND ((Not (Accrediti.DataEvento) Is Null)) AND ((Not (Accrediti.DataApprovazione) Is Null)) " & _
                "ORDER BY Accrediti.DataEvento"

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Excludes persons whose Cognome is '(Nuovo)' and orders by IDPersona; the LEFT JOINs keep
    ''' persons that have no default address, position, status or section.
    ''' </summary>
    Private Function GetSqlToLoadPersonData() As String
        Try

            ' DateDiff('yyyy') counts calendar year boundaries, so one is taken off while this
            ' year's birthday is still ahead: Eta is completed years, and Over65 uses the same count.
            Return "SELECT Persone.IDPersona, Persone.Nome, Persone.Cognome, " & _
                    "Persone.CodiceFiscale, Persone.DataNascita, " & _
                    "DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0) AS Eta, " & _
                    "IIf(DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0)>=65,True,False) As Over65, " & _
                    "Persone.Sesso, Persone.AppellativoEsteso, Persone.TitoloOnEsteso, " & _
                    "L_SezioneSettore.Nome AS TitoloProfessionale, " & _
                    "p_IndirizziPersonePredefiniti.Presso, p_IndirizziPersonePredefiniti.Indirizzo, p_IndirizziPersonePredefiniti.Comune, " & _
                    "p_IndirizziPersonePredefiniti.Localita, p_IndirizziPersonePredefiniti.Prov, " & _
                    "p_IndirizziPersonePredefiniti.CAP, p_IndirizziPersonePredefiniti.CodStato, p_IndirizziPersonePredefiniti.Nazione, " & _
                    "p_IndirizziPersonePredefiniti.IndComplML, " & _
                    "Q_Posizioni.DataIscrizione, Q_Posizioni.DataPrimaIscrizione, Q_Posizioni.DataAnzianita, " & _
                    "Q_Posizioni.Ambito AS CodAmbito, Q_CodStatoPersona.IscrittoOrdineDi " & _
                    "FROM (((Persone LEFT JOIN p_IndirizziPersonePredefiniti ON " & _
                    "Persone.IDPersona = p_IndirizziPersonePredefiniti.ID) LEFT JOIN Q_Posizioni ON " & _
                    "Persone.IDPersona = Q_Posizioni.IDPersona) LEFT JOIN Q_CodStatoPersona ON " & _
                    "Persone.IDPersona = Q_CodStatoPersona.IDPersona) LEFT JOIN L_SezioneSettore ON " & _
                    "Q_Posizioni.IDSezioneSettore = L_SezioneSettore.IDSezioneSettore " & _
                    "WHERE (Persone.Cognome <> '(Nuovo)')" & _
                    "ORDER BY Persone.IDPersona"

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    Private Function GetSqlToLoadPersonCount() As String
        Try

            ' Counts every Persone row, including those that the load query leaves out; it is
            ' compared only with its own earlier result.
            Return "SELECT COUNT(Persone.IDPersona) " & _
                    "FROM Persone "

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    Private Function GetSqlToLoadCreditsMaster() As String
        Try

            ' The RIGHT JOIN starts from all credits, but the WHERE needs Edizioni.flgMaster and
            ' EvForm.flgMaster True and flgIsAnagraficaMaster False, so only credits on master
            ' editions of such events remain. Unlike the Accrediti query, no date column is
            ' required to be non-null.
            Return "SELECT Accrediti.IDAccredito, Accrediti.IDPersona, " & _
          "Accrediti.flgDisabilitato, Accrediti.IDEdizione, Edizioni.TipoEdizione, " & _
          "Edizioni.IDEvForm, EvForm.TitoloEvForm, Accrediti.NumCrediti, " & _
          "Accrediti.AnnoAccredito, Accrediti.CodQualitaEvForm, " & _
          "Accrediti.DataEvento, Accrediti.DataApprovazione, " & _
          "Accrediti.IDEvFormParticolare, " & _
          "Accrediti.flgCreditiSpecifici, Accrediti.flgAutocertificato, " & _
          "Accrediti.flgAnnullato, " & _
          "Accrediti.TipoAnnullamento, " & _
          "Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine " & _
          "FROM EvForm RIGHT JOIN (Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) ON EvForm.IDEvForm = Edizioni.IDEvForm " & _
          "WHERE   ( (Edizioni.flgMaster = True) And  (EvForm.flgMaster = True) And  (EvForm.flgIsAnagraficaMaster = False) ) " & _
          "ORDER BY Accrediti.IDPersona "

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    Private Function GetSqlToLoadExemptions() As String
        Try

            ' Reads the whole exemptions table in IDPersona order, with no WHERE clause.
            Return "SELECT PersoneEsenzioni.IDPersona, " & _
        "PersoneEsenzioni.IDEsenzione, PersoneEsenzioni.AnnoEsenzione, " & _
        "PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione, " & _
        "PersoneEsenzioni.DataParto, PersoneEsenzioni.NumCreditiEsentati, " & _
        "PersoneEsenzioni.NumCreditiEsentatiMatObl, PersoneEsenzioni.NoteEsenzione, " & _
        "PersoneEsenzioni.DescrizioneEsenzione, " & _
        "PersoneEsenzioni.DataUltimaModifica " & _
    "FROM PersoneEsenzioni " & _
    "ORDER BY PersoneEsenzioni.IDPersona"
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

    Private Function GetSqlToLoadPeriods() As String
        Try

            ' For each person, the periods come with the latest start first and, on equal starts,
            ' the latest end first.
            Return "SELECT PersonePeriodiCondizionamentoCFP.IDPersonaPeriodoCondizionamentoCFP, " & _
                                        "PersonePeriodiCondizionamentoCFP.IDPersona, " & _
                                        "PersonePeriodiCondizionamentoCFP.IDTipoPeriodoCondizionamentoCFP, " & _
                                        "PersonePeriodiCondizionamentoCFP.DataInizioPeriodo, " & _
                                        "PersonePeriodiCondizionamentoCFP.DataFinePeriodo, " & _
                                        "PersonePeriodiCondizionamentoCFP.DescrizionePeriodoCondizionamentoCFP, " & _
                                        "PersonePeriodiCondizionamentoCFP.NotePeriodo, " & _
                                        "PersonePeriodiCondizionamentoCFP.flgModificabile, " & _
                                        "PersonePeriodiCondizionamentoCFP.flgImportatoDaAlbo " & _
                                        "FROM PersonePeriodiCondizionamentoCFP " & _
                                        "ORDER BY PersonePeriodiCondizionamentoCFP.IDPersona, " & _
                                        "PersonePeriodiCondizionamentoCFP.DataInizioPeriodo DESC, " & _
                                        "PersonePeriodiCondizionamentoCFP.DataFinePeriodo DESC"
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function


    Private Function GetSqlToLoadDataEvFormParticolari() As String
        Try

            ' Reads the whole special-event lookup table, ordered by its ID.
            Return "SELECT L_EvFormParticolari.IDEvFormParticolare, " & _
                                        "L_EvFormParticolari.IDEvFormParticolarePadre, " & _
                                        "L_EvFormParticolari.Descrizione, L_EvFormParticolari.NumCrediti, " & _
                                        "L_EvFormParticolari.MaxCrediti, " & _
                                        "L_EvFormParticolari.MaxCreditiGruppoAnni, " & _
                                        "L_EvFormParticolari.flgValidoPerEventiInterni, " & _
                                        "L_EvFormParticolari.flgValidoPerEventiNonInterni " & _
                                        "FROM L_EvFormParticolari " & _
                                        "ORDER BY L_EvFormParticolari.IDEvFormParticolare"
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function

#End Region

#Region "Controlli di sicurezza"

    ''' <summary>
    ''' Counts the caller as a user and then waits, 180 s by default. The wait ends on timeout with
    ''' no error, so the caller then reads whatever the cache holds at that moment.
    ''' </summary>
    Private Sub IncrementDataUsing_AndWaitForDataLoading(Optional pSecondsTimeout As Integer = 180)
        SyncLock Me
            Interlocked.Increment(dataUsing)
        End SyncLock
        Me.WaitForDataLoading(pSecondsTimeout)
    End Sub

    Private Sub DecrementDataUsing()
        ' Interlocked makes the decrement atomic, so no lock is taken here.
        Interlocked.Decrement(dataUsing)
    End Sub

    ''' <summary>
    ''' Each pass sleeps 100 ms, so the pass limit is the seconds times 10. Example: 360 s gives
    ''' 3600 passes, and because the test is &lt;=, up to 3601 sleeps of about 360 s in all. It
    ''' returns as soon as no load is running and creditsCacheInizializzata is True, and it gives
    ''' the caller no sign of whether it timed out.
    ''' </summary>
    Private Sub WaitForDataLoading(Optional pSecondsTimeout As Integer = 360)
        Dim mytimeout As Integer = pSecondsTimeout * 10  '(100th of sec)
        Dim conta100hsecond As Integer = 0

        Do
            If Me.dataLoading = 0 AndAlso creditsCacheInizializzata Then
                Exit Do
            Else
                Threading.Thread.Sleep(100)
            End If
            conta100hsecond += 1
        Loop While conta100hsecond <= mytimeout

    End Sub
#End Region

    ''' <summary>
    ''' Handler subscribed in the constructor. Both accreditation categories run the conditional
    ''' refresh on the thread that raises the event, and any other category is ignored.
    ''' </summary>
    Private Sub ManageEventsAccreditation(parEventCategory As IAccreditationEventsPropagator.AccreditationEventsCategory)
        Select Case parEventCategory
            Case IAccreditationEventsPropagator.AccreditationEventsCategory.fromSingleRegistryCreditsToMultiRegistryCredits
                Me.RefreshCacheCreditsIfNeeded_AndNobodyIsUsingData()
            Case IAccreditationEventsPropagator.AccreditationEventsCategory.fromDataImportToMultiRegistryCredits
                Me.RefreshCacheCreditsIfNeeded_AndNobodyIsUsingData()
            Case Else
                'do nothing
        End Select
    End Sub

End Class
