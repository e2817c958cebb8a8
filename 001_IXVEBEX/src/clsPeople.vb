Public Class clsPeople

    Const AttivaDebug As Boolean = False

    ''' <summary>
    ''' This is 0 or 1, and it is changed only through Interlocked.CompareExchange or inside
    ''' SyncLock(Me).
    ''' </summary>
    Public dataLoading As Integer = 0                       'SEMAFORO CHE INDICA CHE C'E' UN THREAD CHE STA LOADANDO I DATI (SE = 1 E' LOADING)
    Public dataUsing As Integer = 0                         'SEMAFORO CHE INDICA CHE C'E' QUALCUNO CHE STA USANDO IL DATASET

    ''' <summary>
    ''' DateDiff 'yyyy' counts calendar-year boundaries, so one is taken off while this year's
    ''' birthday is still ahead, and Eta and Over65 follow completed years. The LEFT JOINs keep people who have no
    ''' state or position. Rows with Cognome '(Nuovo)' are left out.
    ''' </summary>
    Private Const sqlSelectPersone As String = "SELECT  DISTINCT Persone.IDPersona, Persone.Cognome, Persone.Nome, Persone.CodiceFiscale, Persone.cd_matr, Persone.DataNascita, DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0) AS Eta, IIf(DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0)>=65,True,False) As Over65, Q_CodStatoPersona.StatoPersona, Q_CodStatoPersona.CodStatoPersona, Q_CodStatoPersona.CodStatoPersona3, Q_Posizioni.DescAmbitoOrdine AS Ambito, Q_Posizioni.Ambito AS CodAmbito, Q_Posizioni.DataIscrizione, IIf((Not Q_Posizioni.DataIscrizione Is Null),Year(Q_Posizioni.DataIscrizione),Null) As AnnoIscrizione, Q_Posizioni.DataPrimaIscrizione, Q_Posizioni.DataAnzianita, IIf((Not Q_Posizioni.DataPrimaIscrizione Is Null),Year(Q_Posizioni.DataPrimaIscrizione),Null) As AnnoPrimaIscrizione, IIf(IsNull(Q_CodStatoPersona.TipoOrdine),'',(Q_CodStatoPersona.TipoOrdine & ' ' & Q_CodStatoPersona.ComuneOrdine)) AS Altro, (Persone.Cognome & ' ' & Persone.Nome & ' (' & Persone.CodiceFiscale & ')') As Nominativo  FROM (Persone LEFT JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) LEFT JOIN Q_Posizioni ON Persone.IDPersona = Q_Posizioni.IDPersona WHERE (Persone.Cognome <> '(Nuovo)') ORDER BY Persone.Cognome, Persone.Nome"

    ' NON METTERE LE ISISStaticADO NELLE QUERY PER EVITARE MEMORIA OCCUPATA ECCESSIVA
    '       PER QUALCHE MOTIVO NON DEALLOCA MEMORIA

    Private Const sqlSelectPersoneCount As String = " SELECT Count(Persone.IDPersona) " & _
                                                    "FROM Persone "

    Private p_People As DataTable
    ''' <summary>
    ''' A reload swaps in a new table object, so a reference taken earlier keeps the old rows.
    ''' </summary>
    Public ReadOnly Property People As DataTable
        Get
            Return p_People
        End Get
    End Property

    'Instanza per buttare data nella dropdown search del grid
    Public Shared peopleDataCacheInizializzata As Boolean = False
    Shared clsPeopleInstance As clsPeople = Nothing
    ''' <summary>
    ''' When True, callers share one instance and reloads come from
    ''' RefreshCacheIfNeeded_AndNobodyIsUsingData. When False, every GetClsPeopleInstance call
    ''' reloads.
    ''' </summary>
    Public Shared autoReloadTimer As Boolean = False

    'CONNECTION PER QUERY
    Private connection As System.Data.OleDb.OleDbConnection

    'FLAG CHE INDICA SE DEVE ESSERE AGGIUNTO IL RECORD A CAMPI NULL IN CODA AL DATASET
    Private nullName As Boolean

    'STRUTTURA PER ELENCO IDENTIFICATIVI
    Private elencoIdentificativi As Dictionary(Of String, Integer)
    Private elencoCodiciFiscali As Dictionary(Of Integer, String)
    Private elencoCognomi As Dictionary(Of Integer, String)
    Private elencoNomi As Dictionary(Of Integer, String)
    Private elencoNominativi As Dictionary(Of Integer, String)
    Private elencoNominativiCodFisc As Dictionary(Of Integer, String)
    Private elencoDatePrimaIscrizione As Dictionary(Of Integer, String)
    Private elencoDateIscrizione As Dictionary(Of Integer, String)
    Private elencoDateAnzianita As Dictionary(Of Integer, String)
    Private elencoAnniPrimaIscrizione As Dictionary(Of Integer, String)
    Private elencoDateDiNascita As Dictionary(Of Integer, String)

    Private dataUltimaModificaTabellaPersone As Date
    Private dataUltimaModificaTabellaPersonaAlbi As Date
    Private numRecordTabellaPersone As Long
    Private numRecordTabellaPersonaAlbi As Long

    '*******************************************************************************
    ' GetClsPeopleInstance
    '
    ' Inputs: connessione, flag AddNullName, flag chiamata skippabile
    ' Returns: istanza della cache (Nothing se la chiamata e' skippabile e il loading e' in corso)
    '*******************************************************************************
    Public Shared Function GetClsPeopleInstance(ByVal Conn As System.Data.OleDb.OleDbConnection, Optional ByVal parAddNullName As Boolean = False, Optional ByVal pChiamataSkippabile As Boolean = False) As clsPeople
        Return GetClsPeopleInstance(Conn.ConnectionString, parAddNullName, pChiamataSkippabile)
    End Function
    Public Shared Function GetClsPeopleInstance(ByVal stConn As String, Optional ByVal parAddNullName As Boolean = False, Optional ByVal pChiamataSkippabile As Boolean = False) As clsPeople
        If autoReloadTimer Then
            If Not IsNothing(clsPeopleInstance) Then
                'Aspetta che il thread di loading termini (max 4 minuti)
                clsPeopleInstance.WaitForDataLoading(240)
                'Lo faccio qui per evitare lock sull'oggetto
                If clsPeopleInstance.dataLoading Then
                    If pChiamataSkippabile Then
                        Return Nothing
                    Else
                        ' The load is still running after the wait. A skippable caller gets
                        ' Nothing. Any other caller gets its own instance, loaded synchronously,
                        ' and the shared one is left in place.
                        Dim newPeople As clsPeople = New clsPeople(stConn, parAddNullName)
                        newPeople.RefreshData()
                        Return newPeople
                    End If
                End If
            Else
                ' The first shared instance is loaded before it is returned, so the first caller
                ' never sees an empty cache.
                Dim loadedPeople As clsPeople = New clsPeople(stConn, parAddNullName)
                'L'inizializzazione deve essere sincrona perche il baco con i decimali ** Esiste anche qua
                loadedPeople.RefreshData()
                clsPeopleInstance = loadedPeople
            End If
            Return clsPeopleInstance
        Else
            ' With autoReloadTimer off, every call builds and loads a new instance and replaces
            ' the shared one, so each call pays for a full query.
            clsPeopleInstance = Nothing
            Dim reloadedPeople As clsPeople = New clsPeople(stConn, parAddNullName)
            'L'inizializzazione deve essere sincrona perche il baco con i decimali ** Esiste anche qua
            reloadedPeople.RefreshData()
            clsPeopleInstance = reloadedPeople
            Return reloadedPeople

        End If
    End Function

    ''' <summary>
    ''' Instances are created only through GetClsPeopleInstance. The connection is only built here;
    ''' it is not opened.
    ''' </summary>
    Private Sub New(ByVal stConn As String, Optional ByVal parAddNullName As Boolean = False)
        connection = New System.Data.OleDb.OleDbConnection(stConn)
        nullName = parAddNullName
        Init()
    End Sub

    Private Sub Init()

        p_People = New DataTable("Persone")

        elencoIdentificativi = New Dictionary(Of String, Integer)
        elencoCodiciFiscali = New Dictionary(Of Integer, String)
        elencoCognomi = New Dictionary(Of Integer, String)
        elencoNomi = New Dictionary(Of Integer, String)
        elencoNominativi = New Dictionary(Of Integer, String)
        elencoNominativiCodFisc = New Dictionary(Of Integer, String)
        elencoDateIscrizione = New Dictionary(Of Integer, String)
        elencoDatePrimaIscrizione = New Dictionary(Of Integer, String)
        elencoDateAnzianita = New Dictionary(Of Integer, String)
        elencoAnniPrimaIscrizione = New Dictionary(Of Integer, String)
        elencoDateDiNascita = New Dictionary(Of Integer, String)

        dataUltimaModificaTabellaPersone = Nothing
        dataUltimaModificaTabellaPersonaAlbi = Nothing
        numRecordTabellaPersone = 0
        numRecordTabellaPersonaAlbi = 0

    End Sub

    '*******************************************************************************
    ' RefreshCacheIfNeeded_AndNobodyIsUsingData
    '
    '   Verifica se le tabelle Persone o PersonaAlbi sono cambiate e in tal caso ricarica la cache.
    '*******************************************************************************
    Public Sub RefreshCacheIfNeeded_AndNobodyIsUsingData()
        Static nRefreshCacheIfNeeded As Integer = 0
        Dim guardAcquired As Boolean = False
        Try
            ' Only one caller at a time runs the change check. Callers that find the guard at 1
            ' return at once, without waiting and without reloading.
            If 0 = System.Threading.Interlocked.CompareExchange(nRefreshCacheIfNeeded, 1, 0) Then
                guardAcquired = True
                g.IsPortaleUpdating.Invoke()
                Try
                    If (connection.State <> ConnectionState.Open) Then connection.Open()
                    If CheckForReloadData() Then
                        RefreshData()
                    End If
                Finally
                    ' The connection is closed even when the check or the reload throws.
                    connection.Close()
                End Try
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed check leaves the cache as it was.
            ReallyCommonCommand.Log(ex, False, "", True, False)
        Finally
            If guardAcquired Then nRefreshCacheIfNeeded = 0
        End Try
    End Sub

    '*******************************************************************************
    '' RefreshData
    '*******************************************************************************
    Private Sub RefreshData()
        Dim statoLoading As Integer
        SyncLock (Me)
            g.IsPortaleUpdating.Invoke()
            ' This sets dataLoading to 1 only if it was 0. A result of 0 means this caller owns
            ' the load; any other value means a load is already running.
            ' While a getter is reading the cache no reload starts; the next check tries again.
            If dataUsing <> 0 Then Return
            statoLoading = System.Threading.Interlocked.CompareExchange(dataLoading, 1, 0)
        End SyncLock
        If statoLoading = 0 Then
            'SE MENTRE STO LOADANDO QUALCUNO VUOLE USARE QUESTA AREA CONDIVISA E CHIEDO CHE PROVVEDONO AD RICARICARE IL PROSSIMO UTILIZZO SU RICHIESTA
            Try
                Dim myDataLoad As Boolean = False
                LoadReloadData(myDataLoad)
                ' Exit Sub still runs the Finally below, so dataLoading goes back to 0. The lists,
                ' baselines and peopleDataCacheInizializzata keep their previous values.
                If Not myDataLoad Then Exit Sub 'ERRORE DI SISTEMA ESCO

                'CONTO QUANTI RECORD CI SONO
                Try
                    ' These counts and maximum dates are the baseline that CheckForReloadData
                    ' compares against.
                    numRecordTabellaPersone = SQLUtils.ExecSqlScalar(sqlSelectPersoneCount, connection, 0, Nothing, False, False)
                    If DataUtils.ColumnExist(connection, "Persone", "DataUltimaModifica") Then
                        dataUltimaModificaTabellaPersone = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM Persone", connection, Now, Nothing, False, False)
                    Else
                        dataUltimaModificaTabellaPersone = Nothing
                    End If
                Catch ex As Exception
                    dataUltimaModificaTabellaPersone = Nothing
                End Try

                'CONTO QUANTI RECORD CI SONO
                Try
                    numRecordTabellaPersonaAlbi = SQLUtils.ExecSqlScalar("SELECT Count(IDPersonaAlbo) AS RecordCount FROM PersonaAlbi", connection, 0, Nothing, False, False)
                    dataUltimaModificaTabellaPersonaAlbi = SQLUtils.ExecSqlScalar("SELECT MAX(DataMod) FROM PersonaAlbi", connection, Now, Nothing, False, False)
                Catch ex As Exception
                    dataUltimaModificaTabellaPersonaAlbi = Nothing
                End Try

                'POPOLO GLI ELENCHI
                PopolaElenchi()

                ' This is set only after the lists are filled. WaitForDataLoading needs both this
                ' flag and dataLoading = 0 before it stops waiting.
                peopleDataCacheInizializzata = True

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            Finally
                'SPEGNE IL LUCCICANTE DI LOAD DATAD
                SyncLock (Me)
                    ' This is reset in Finally so that a failed load does not leave every reader
                    ' waiting out the full timeout.
                    dataLoading = 0
                End SyncLock
            End Try
        Else
            'SE MENTRE STO LOADANDO QUALCUNO VUOLE USARE QUESTA AREA CONDIVISA  ASPETTO IL DATA LOADED PER MAX 4 minuti
            WaitForDataLoading(240)
        End If
    End Sub

    '*******************************************************************************
    '
    '   Inputs:
    '   Returns: True se la tabella PersonaAlbi o la tabella Persone sono cambiate ed il reload si deve effettuare
    '
    '*******************************************************************************
    Private Function CheckForReloadData() As Boolean
        Dim ora As Date
        Dim dataUltimaModifica As Date
        Dim numRecordLetti As Long
        Dim retValue As Boolean
        ora = Now
        retValue = False

        ' While a load runs, the answer is always False, so no second reload is queued.
        If dataLoading = 0 Then    ' SE NON STO LOADANDO LA CACHE
            '------------------------------------------------
            '   CONTROLLO PER TABELLA PERSONA ALBI
            '------------------------------------------------
            dataUltimaModifica = Nothing
            numRecordLetti = 0
            Try
                numRecordLetti = SQLUtils.ExecSqlScalar("SELECT Count(IDPersonaAlbo) AS RecordCount FROM PersonaAlbi", connection, 0, Nothing, False, False)
                ' Both the baseline and the current count are zero, so there is nothing to
                ' compare.
                If (numRecordTabellaPersonaAlbi = 0 And numRecordLetti = 0) Then  'in questo caso non devo fare niente
                    retValue = False
                Else
                    dataUltimaModifica = SQLUtils.ExecSqlScalar("SELECT MAX(DataMod) FROM PersonaAlbi", connection, Now, Nothing, False, False)
                    ' A newer maximum date catches edits and inserts. A different count also
                    ' catches deletions, which can leave the maximum date unchanged.
                    If (dataUltimaModifica > Me.dataUltimaModificaTabellaPersonaAlbi Or numRecordTabellaPersonaAlbi <> numRecordLetti) Then
                        'RI-LOADA SOLO SE C'E UNA MODIFICA
                        retValue = True
                    End If
                End If
            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, False)
            End Try


            '------------------------------------------------
            '   CONTROLLO PER TABELLA PERSONE
            '------------------------------------------------
            If retValue = False Then
                dataUltimaModifica = Nothing
                numRecordLetti = 0
                Try
                    numRecordLetti = SQLUtils.ExecSqlScalar(sqlSelectPersoneCount, connection, 0, Nothing, False, False)
                    If (numRecordTabellaPersone = 0 And numRecordLetti = 0) Then  'in questo caso non devo fare niente
                        retValue = False
                    Else
                        ' The column is optional. Without it dataUltimaModifica stays Nothing, so
                        ' only the record count can trigger a reload.
                        If DataUtils.ColumnExist(connection, "Persone", "DataUltimaModifica") Then
                            dataUltimaModifica = SQLUtils.ExecSqlScalar("SELECT MAX(DataUltimaModifica) FROM Persone", connection, Now, Nothing, False, False)
                        End If
                        If (dataUltimaModifica > Me.dataUltimaModificaTabellaPersone Or numRecordTabellaPersone <> numRecordLetti) Then
                            'RI-LOADA SOLO SE C'E UNA MODIFICA
                            retValue = True
                        End If
                    End If
                Catch ex As Exception
                    ReallyCommonCommand.Log(ex, False, "", True, False)
                End Try
            End If
        End If

        Return retValue
    End Function

    Public Function GetIDPersonRange(ByVal idFrom As Integer, ByVal idTo As Integer) As Array
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()

            ' IDPersTemp is the 1-based row position in surname/name order, not IDPersona. For
            ' example, idFrom 1 and idTo 3 return the IDPersona of the first three rows. The null
            ' row has IDPersTemp -1, so it is left out whenever idFrom is 0 or more.
            Dim dataRows() As DataRow = p_People.Select("(IDPersTemp >= " & idFrom.ToString & " ) And (IDPersTemp <= " & idTo.ToString & ")")
            ' The array length equals the number of matched rows, so it is empty when nothing
            ' matches. Nothing is returned only on error.
            Dim ids As Array = Array.CreateInstance(Type.GetType("System.Int32"), dataRows.Length)
            Dim idx As Integer = 0
            For Each dr As DataRow In dataRows
                ids.SetValue(dr("IDPersona"), idx)
                idx += 1
            Next
            Return ids
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return Nothing
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetIdentificativiDaCodiceFiscale(ByVal parCodFisc As String) As Integer
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            ' An unknown tax code gives 0, and so does an error, so callers must treat 0 as not
            ' found.
            If elencoIdentificativi.ContainsKey(parCodFisc) Then
                Return elencoIdentificativi(parCodFisc)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetCodiciFiscaleDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()

            If elencoCodiciFiscali.ContainsKey(parIDPersona) Then
                Return elencoCodiciFiscali(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetCognomeDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoCognomi.ContainsKey(parIDPersona) Then
                Return elencoCognomi(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetNomeDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoNomi.ContainsKey(parIDPersona) Then
                Return elencoNomi(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetNominativoDaIDpersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoNominativi.ContainsKey(parIDPersona) Then
                Return elencoNominativi(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetNominativoCodFiscDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoNominativiCodFisc.ContainsKey(parIDPersona) Then
                Return elencoNominativiCodFisc(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetDataPrimaIscrizioneDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoDatePrimaIscrizione.ContainsKey(parIDPersona) Then
                Return elencoDatePrimaIscrizione(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function
    Public Function GetDataIscrizioneDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoDateIscrizione.ContainsKey(parIDPersona) Then
                Return elencoDateIscrizione(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function
    Public Function GetDataAnzianitaDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoDateAnzianita.ContainsKey(parIDPersona) Then
                Return elencoDateAnzianita(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetAnnoPrimaIscrizioneDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoAnniPrimaIscrizione.ContainsKey(parIDPersona) Then
                Return elencoAnniPrimaIscrizione(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    Public Function GetDataDiNascitaDaIDPersona(ByVal parIDPersona As Integer) As String
        Try
            'SEGNO CHE QUALCUNO STA PER USARE LA CACHE PER EVITARE CHE SI RICARICHI DURANTE L'USO
            IncrementDataUsing_AndWaitForDataLoading()
            If elencoDateDiNascita.ContainsKey(parIDPersona) Then
                Return elencoDateDiNascita(parIDPersona)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        Finally
            DecrementDataUsing()
        End Try
    End Function

    '*******************************************************************************
    ' LoadReloadData
    '
    ' Inputs:
    ' Returns: pLoadOk = True if successful
    '*******************************************************************************
    Private Sub LoadReloadData(ByRef pLoadOk As Boolean)
        Try
            pLoadOk = False
            Dim ora As Date = Now
            Dim dataRow As DataRow
            Dim loadOK As Boolean = False

            'CHIAMATA AL CARICAMENTO DEI DATI
            LoadTbPersone(p_People, loadOK)
            ' pLoadOk stays False only when every attempt failed. p_People then still holds the
            ' previous table.
            pLoadOk = loadOK

            'SE E' ANDATO TUTTO BENE POPOLO IL DATASET (cache) CHE DEVE ESSERE RINFRESCATO ALLA PRIMA BISOGNO
            If loadOK Then
                ' LoadTbPersone replaces p_People with a fresh table, so this column is normally
                ' missing and gets added on every load.
                If Not p_People.Columns.Contains("IDPersTemp") Then p_People.Columns.Add("IDPersTemp", Type.GetType("System.Int32"))
                ' Rows are numbered 1..N in the query's ORDER BY order. The null row is added
                ' afterwards so it keeps -1.
                Dim tmp As Integer = 1
                For Each r As DataRow In p_People.Rows
                    r("IDPersTemp") = tmp
                    tmp += 1
                Next
                ' The placeholder row always goes last, with IDPersona -1 and
                ' ISIConstants.stringNameNull in the name and tax code fields.
                If nullName Then
                    dataRow = p_People.NewRow
                    dataRow("IDPersTemp") = -1
                    dataRow("IDPersona") = -1
                    dataRow("Nome") = ISIConstants.stringNameNull
                    dataRow("Cognome") = ISIConstants.stringNameNull
                    dataRow("CodiceFiscale") = ISIConstants.stringNameNull
                    dataRow("Nominativo") = ISIConstants.stringNameNull
                    p_People.Rows.Add(dataRow)
                End If
                dataRow = Nothing
            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    Private Sub LoadTbPersone(ByRef pTbPersone As DataTable, ByRef pLoadOk As Boolean)
        Try
            Dim ora As Date = Now
            Dim p As Integer = 0

            pLoadOk = False
            ' There are at most 15 attempts (p runs from 1 to 15). Each failure sleeps 2 to 7
            ' seconds, with a random spread so that parallel callers do not retry together. In the
            ' worst case that adds up to about 105 seconds of sleep.
            Do
                Try
                    p += 1
                    Dim loadPeople As DataTable = DataUtils.LoadDataTable(connection, sqlSelectPersone, Nothing, Nothing, Nothing)
                    pLoadOk = True
                    ' The ByRef table is replaced only on success, so a failed load never leaves
                    ' it half filled.
                    pTbPersone = loadPeople
                    Exit Do
                Catch ex As Exception
                    ReallyCommonCommand.Log(ex, False, "", True, False)
                    Threading.Thread.Sleep(2000 + (CInt(Rnd() * 5000)))
                End Try
            Loop Until p > 14
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try

    End Sub

    Private Sub PopolaElenchi()

        ' Every list is cleared and refilled from p_People, so all of them always describe the
        ' same load.
        elencoIdentificativi.Clear()
        elencoCodiciFiscali.Clear()
        elencoCognomi.Clear()
        elencoNomi.Clear()
        elencoNominativi.Clear()
        elencoNominativiCodFisc.Clear()
        elencoDatePrimaIscrizione.Clear()
        elencoDateIscrizione.Clear()
        elencoDateAnzianita.Clear()
        elencoAnniPrimaIscrizione.Clear()
        elencoDateDiNascita.Clear()

        ' Each IDPersona, and each non-null tax code, must appear in only one row. A repeat makes
        ' Add throw. RefreshData then logs it, the lists stay partly filled and
        ' peopleDataCacheInizializzata is not set by this load.
        For Each r As DataRow In p_People.Rows
            ' Rows without a tax code are still looked up by IDPersona; they are only left out of
            ' the reverse lookup.
            If Not IsDBNull(r("CodiceFiscale")) Then
                elencoIdentificativi.Add(r("CodiceFiscale").ToString, CType(r("IDPersona"), Integer))
            End If
            elencoCodiciFiscali.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("CodiceFiscale").ToString, String.Empty))
            elencoCognomi.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("Cognome").ToString, String.Empty))
            elencoNomi.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("Nome").ToString, String.Empty))
            ' The order here is Nome then Cognome. This differs from the query's Nominativo
            ' column, which is "Cognome Nome (CodiceFiscale)".
            elencoNominativi.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("Nome").ToString, String.Empty) & " " & Utils.NullToString(r("Cognome").ToString, String.Empty))
            ' Name and tax code are separated by four spaces.
            elencoNominativiCodFisc.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("Nome").ToString, String.Empty) & " " & Utils.NullToString(r("Cognome").ToString, String.Empty) & "    " & Utils.NullToString(r("CodiceFiscale").ToString, String.Empty))
            ' Dates are stored as text from ToString, so they follow the current culture's date
            ' format.
            elencoDatePrimaIscrizione.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("DataPrimaIscrizione").ToString, String.Empty))
            elencoDateIscrizione.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("DataIscrizione").ToString, String.Empty))
            elencoDateAnzianita.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("DataAnzianita").ToString, String.Empty))
            elencoAnniPrimaIscrizione.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("AnnoPrimaIscrizione").ToString, String.Empty))
            elencoDateDiNascita.Add(CType(r("IDPersona"), Integer), Utils.NullToString(r("DataNascita").ToString, String.Empty))
        Next

    End Sub

    ''' <summary>
    ''' Increasing dataUsing under SyncLock(Me) serialises it with RefreshData's claim on
    ''' dataLoading. Every getter decreases it in its Finally.
    ''' </summary>
    Private Sub IncrementDataUsing_AndWaitForDataLoading(Optional ByVal pSecondsTimeout As Integer = 60)
        SyncLock (Me)
            Threading.Interlocked.Increment(dataUsing)
        End SyncLock
        WaitForDataLoading(240)
    End Sub
    Private Sub DecrementDataUsing()
        Threading.Interlocked.Decrement(dataUsing)
    End Sub
    Private Sub WaitForDataLoading(Optional ByVal pSecondsTimeout As Integer = 240)
        ' 240 seconds × 10 gives 2400. The loop runs 0 To 2400, so the longest wait is about 240
        ' seconds.
        Dim pSecondsTimeoutInt As Integer = pSecondsTimeout * 10 'POICHE IL CICLO CHE SEGUE ASPETTA 1/10 DI SECONDO
        For tmp As Integer = 0 To pSecondsTimeoutInt
            ' Before the first load completes, this waits even when nothing is loading. After a
            ' timeout it returns silently and the caller reads whatever data is present.
            If dataLoading = 0 AndAlso peopleDataCacheInizializzata = True Then Exit For
            Threading.Thread.Sleep(100)
        Next
    End Sub

End Class
