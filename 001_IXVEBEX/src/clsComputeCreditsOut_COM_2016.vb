' Builds the data of a credits statement report for one person over a date range, and writes it to
' a temporary database through ADO.NET data adapters. The constructor gets a credits engine
' (cComputeCredits) from clsComputeCreditsCreator, loads its master accreditations and prepares
' the output schema. The ...Internal overrides then walk the engine's TabellaAccrediti and
' TabellaAccreditiMaster rows, group them by event year or event, cap special-event credits per
' type and year, and fill one Collection of report structures per section. Fill methods such as
' FillDettaglioCreditiMasterDataDTable and FillVerificheInternal turn those results into rows of
' dsReportOut, and FlushAllDataDTableInternal sends each table to the database, so callers compute
' first, fill second and flush last. Option Compare Text makes = and <> on strings
' case-insensitive, but it has no effect on the String.Equals checks used for the "R" quality
' code.
Option Compare Text

Imports System.Text

''' <summary>
''' Specialises clsComputeCreditsOut through its ...Internal overrides, and adds a
''' master-accreditation section with its own collection, adapter and fill method.
''' </summary>
Public Class clsComputeCreditsOut_COM_2016
    Inherits clsComputeCreditsOut

    ''' <summary>
    ''' Adapter bound to the DatiEcDettaglioCreditiMaster table of the temporary database. The
    ''' constructor loads only that table's schema through it, and FlushAllDataDTableInternal uses
    ''' it last to write the rows built by FillDettaglioCreditiMasterDataDTable.
    ''' </summary>
    Dim daReportOutDatiEcDettaglioCreditiMaster As OleDb.OleDbDataAdapter

    'Collezioni dei Dati Inerenti il conteggio dei crediti
    Protected p_DatiEcDettaglioCreditiMaster As Collection
    Protected p_DatiEcDettaglioCreditiGradRevCont As Collection

    ''' <summary>
    ''' Read-only access to the master detail produced by DettaglioCreditiMaster. It is an empty
    ''' Collection after construction. Each computation assigns a new Collection rather than
    ''' clearing the old one, so a reference taken earlier keeps the old contents.
    ''' </summary>
    ReadOnly Property DatiEcDettaglioCreditiMaster As Collection
        Get
            Return p_DatiEcDettaglioCreditiMaster
        End Get
    End Property
    ReadOnly Property DatiEcDettaglioCreditiGradRevCont As Collection
        Get
            Return p_DatiEcDettaglioCreditiGradRevCont
        End Get
    End Property

    ''' <summary>
    ''' Stores the connections, the optional credits cache and the regulation ID, then builds the
    ''' credits engine first, because every later step reads from cComputeCredits. IDRegolamento
    ''' defaults to 0, and askingForm and the cache default to Nothing; all three are passed
    ''' straight to the factory. After the engine, the section collections, the data adapters and
    ''' the master table schema are prepared in that order.
    ''' </summary>
    Sub New(ByVal conn As OleDb.OleDbConnection, ByVal connTempDB As OleDb.OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date, ByVal pIDVincoloGruppoAnni As Integer, Optional ByVal askingForm As Form = Nothing, Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, Optional ByVal parIDRegolamento As Integer = 0)

        'Imposta le variabili che rappresentano la connessione al DB e la finestra chiamante per gestire il cambio della stessa
        connection = conn
        p_connTempDB = connTempDB
        cacheCredits = parCacheCreditsData
        IDRegolamento = parIDRegolamento

        ' The engine variant is chosen by the order type code read from configuration on the main
        ' connection. ConteggiAnnualiInternal later casts the engine with DirectCast to
        ' clsComputeCredits_COM_2016, so for this class the creator must return that type;
        ' otherwise the cast throws InvalidCastException when the yearly counts run.
        cComputeCredits = clsComputeCreditsCreator.Instance.CreateComputeCredits(FpcConfig.GetCodTipoOrdine(conn, False, Nothing), conn, IDPersona, dateStart, dateStop, askingForm, cacheCredits, IDRegolamento)

        cComputeCredits.IDVingoloGruppoAnni = pIDVincoloGruppoAnni
        ' The year-group ID is assigned before LoadCreditsMaster runs, and FillVerificheInternal
        ' reads it back later to load the year constraints. TabellaAccreditiMaster, which
        ' DettaglioCreditiMaster walks, belongs to this same engine.
        cComputeCredits.LoadCreditsMaster()

        'Inizializza le Collections che ospiteranno i Dati dei report
        p_DatiEcConteggiAnnuali = New Collection
        ' Every section collection starts empty rather than Nothing. If DettaglioCreditiMaster has
        ' not run, FillDettaglioCreditiMasterDataDTable, for one, then adds no rows instead of
        ' failing on a null reference. Each compute method later swaps in a new Collection of its
        ' own.
        p_DatiEcConteggiListaRiassuntiva = New Collection
        p_DatiEcDettaglioCreditiAnnullati = New Collection
        p_DatiEcDettaglioCreditiAutocertificati = New Collection
        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiCertificati = New Collection
        p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiMaster = New Collection
        p_DatiEsenzioni = New Collection

        'Inizializza i dataadapter che verranno utilizzati nell'Update della DataTabel alla costruzione della Classe
        InitSystemDataManagement()

        daReportOutDatiEcDettaglioCreditiMaster = New OleDb.OleDbDataAdapter
        ' The SELECT has WHERE (1=0), which no row can satisfy, so LoadSchema brings only the
        ' column layout of DatiEcDettaglioCreditiMaster into dsReportOut and the table starts with
        ' zero rows.
        LoadSchema(Me.connTempDB, dsReportOut, "DatiEcDettaglioCreditiMaster", daReportOutDatiEcDettaglioCreditiMaster, "SELECT DatiEcDettaglioCreditiMaster.* FROM DatiEcDettaglioCreditiMaster WHERE (1=0)", False, CommandType.Text)
        ' The adapter is set up after the schema exists, so that the Update in
        ' FlushAllDataDTableInternal can write the rows added to this table. p_ContinueToOuting is
        ' raised only when every step above has completed without an exception.
        SetUpStandardCommandBuilder(daReportOutDatiEcDettaglioCreditiMaster, True, False)

        'Setta la variabile di stato a TRUE per indicare che può proseguire nel 'parsing' e nell'output dei dati
        p_ContinueToOuting = True
    End Sub

    ''' <summary>
    ''' Turns each master structure built by DettaglioCreditiMaster into a new row of the
    ''' DatiEcDettaglioCreditiMaster table. Every row is stamped with IDEC and the engine's
    ''' IDPersonaReport, so the rows of one statement stay linked. Per-event and totals structures
    ''' are copied the same way, and flgTotali tells them apart. If DettaglioCreditiMaster has not
    ''' run, the collection is the empty one from the constructor and no row is added.
    ''' </summary>
    Sub FillDettaglioCreditiMasterDataDTable()
        Dim objDataRow As DataRow
        Dim DatiEcDettaglioCreditiMaster As modDataStructures.DatiEcDettaglioCreditiMasterStruct
        Dim indexAccrediti As Integer

        Try

            'Loop su ogni Master da esportare
            indexAccrediti = 0
            For Each DatiEcDettaglioCreditiMaster In p_DatiEcDettaglioCreditiMaster

                ' NewRow uses the schema loaded by LoadSchema in the constructor. A column name
                ' that is missing from that table throws an ArgumentException, which is caught
                ' below.
                objDataRow = dsReportOut.Tables("DatiEcDettaglioCreditiMaster").NewRow()
                objDataRow("IDEC") = IDEC
                objDataRow("IDPersona") = cComputeCredits.IDPersonaReport
                objDataRow("DataEvento") = DatiEcDettaglioCreditiMaster.DataEvento
                objDataRow("TipoEvento") = DatiEcDettaglioCreditiMaster.TipoEvento
                objDataRow("Descrizione") = DatiEcDettaglioCreditiMaster.Descrizione
                objDataRow("Crediti") = DatiEcDettaglioCreditiMaster.Crediti
                objDataRow("flgCreditiObbligatori") = DatiEcDettaglioCreditiMaster.flgCreditiObbligatori
                objDataRow("TotCreditiTotali") = DatiEcDettaglioCreditiMaster.TotCreditiTotali
                objDataRow("TotCreditiComputabili") = DatiEcDettaglioCreditiMaster.TotCreditiComputabili
                objDataRow("TotCreditiObbligatori") = DatiEcDettaglioCreditiMaster.TotCreditiObbligatori
                objDataRow("flgTotali") = DatiEcDettaglioCreditiMaster.flgTotali

                dsReportOut.Tables("DatiEcDettaglioCreditiMaster").Rows.Add(objDataRow)

                indexAccrediti = indexAccrediti + 1

                objDataRow = Nothing

            Next

        Catch objException As Exception
            ' The other methods here rethrow, but this one logs the exception through ErrorLog and
            ' returns normally. Rows added before the failure therefore stay in the table, and the
            ' later flush writes them.
            ErrorLog.Log(objException, False, "", True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Full run: the engine's period totals come first, then every section in a fixed order, with
    ''' the engine's verification counts built before the master detail. Each ...Internal override
    ''' here starts by assigning a new collection, so running this again replaces earlier results
    ''' instead of appending to them. The Catch only rethrows, so the first failure stops the
    ''' remaining sections and reaches the caller.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal()
        'Esegui il conteggio dei crediti per il report
        Try
            Me.cComputeCredits.ConteggioComplessivoPeriodo()
            ConteggiAnnuali()
            ConteggiListaRiassuntiva()
            DettaglioCreditiCertificati()
            DettaglioCreditiCeritifcatiEvParticolari()
            DettaglioCreditiAutocertificati()
            DettaglioCreditiAutocertificatiEvParticolari()
            DettaglioCreditiAnnullati()
            ConteggiEsenzioni()
            ' The -1 argument is passed to ConteggiVerifiche as is. FillVerificheInternal reads
            ' the results back later from cComputeCredits.DatiVerifiche, keyed by year and by the
            ' group description.
            Me.cComputeCredits.ConteggiVerifiche(-1)
            DettaglioCreditiMaster()
        Catch objException As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Same work, limited to the sections whose key in ECSection holds True. Hashtable.Item returns
    ''' Nothing for a missing key, and the If treats Nothing as False, so an absent key skips a
    ''' section just as an explicit False does. The period totals always run. The order differs from
    ''' the parameterless overload: the summary list comes before the yearly counts, and the master
    ''' detail before the cancelled credits.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal(ByVal ECSection As System.Collections.Hashtable)

        'Esegui il conteggio dei crediti per il report
        Try
            Me.cComputeCredits.ConteggioComplessivoPeriodo()
            If ECSection.Item("DatiEcConteggiListaRiassuntiva") Then ConteggiListaRiassuntiva()
            If ECSection.Item("DatiEcConteggiAnnuali") Then ConteggiAnnuali()
            If ECSection.Item("DatiEcEsenzioni") Then ConteggiEsenzioni()
            If ECSection.Item("DatiEcVerifiche") Then Me.cComputeCredits.ConteggiVerifiche(-1)
            If ECSection.Item("DatiEcDettaglioCreditiCertificati") Then DettaglioCreditiCertificati()
            If ECSection.Item("DatiEcDettaglioCreditiCertificatiEvParticolari") Then DettaglioCreditiCeritifcatiEvParticolari()
            If ECSection.Item("DatiEcDettaglioCreditiAutocertificati") Then DettaglioCreditiAutocertificati()
            If ECSection.Item("DatiEcDettaglioCreditiAutocertificatiEvParticolari") Then DettaglioCreditiAutocertificatiEvParticolari()
            If ECSection.Item("DatiEcDettaglioCreditiMaster") Then DettaglioCreditiMaster()
            If ECSection.Item("DatiEcDettaglioCreditiAnnullati") Then DettaglioCreditiAnnullati()

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies every computed section into dsReportOut, starting with the person data and period
    ''' totals and ending with the master detail. It relies on ComputeCreditsInternal having filled
    ''' the collections, and any exception stops the remaining fills and goes to the caller.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal()
        'Forza il caricamento delle DataTable con i dati dei report
        Try
            FillPersonDataDTable()
            FillConteggioComplessivoPeriodoDataDtable()
            FillConteggiAnnualiDataDTable()
            FillConteggiListaRiassuntivaDataDTable()
            FillDettaglioCreditiCertificatiDataDTable()
            FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            FillDettaglioCreditiAutocertificatiDataDTable()
            FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            FillDettaglioCreditiAnnullatiDataDTable()
            FillConteggiEsenzioniDataDTable()
            FillVerifiche()
            FillDettaglioCreditiMasterDataDTable()
        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sectioned counterpart of the fill. The person data and period totals are always written, and
    ''' the other sections only when ECSection flags them True. The keys are the same as in the
    ''' sectioned ComputeCreditsInternal, so if the same Hashtable is passed to both, a section is
    ''' filled exactly when it was computed.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal(ByVal ECSection As Hashtable)

        'Forza il caricamento delle DataTable con i dati dei report
        Try
            FillPersonDataDTable()
            FillConteggioComplessivoPeriodoDataDtable()
            If ECSection.Item("DatiEcConteggiListaRiassuntiva") Then FillConteggiListaRiassuntivaDataDTable()
            If ECSection.Item("DatiEcConteggiAnnuali") Then FillConteggiAnnualiDataDTable()
            If ECSection.Item("DatiEcEsenzioni") Then FillConteggiEsenzioniDataDTable()
            If ECSection.Item("DatiEcVerifiche") Then FillVerifiche()
            If ECSection.Item("DatiEcDettaglioCreditiCertificati") Then FillDettaglioCreditiCertificatiDataDTable()
            If ECSection.Item("DatiEcDettaglioCreditiCertificatiEvParticolari") Then FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            If ECSection.Item("DatiEcDettaglioCreditiAutocertificati") Then FillDettaglioCreditiAutocertificatiDataDTable()
            If ECSection.Item("DatiEcDettaglioCreditiAutocertificatiEvParticolari") Then FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            If ECSection.Item("DatiEcDettaglioCreditiMaster") Then FillDettaglioCreditiMasterDataDTable()
            If ECSection.Item("DatiEcDettaglioCreditiAnnullati") Then FillDettaglioCreditiAnnullatiDataDTable()

        Catch objException As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Writes one DatiEcVerifiche row for each year of the configured year group, plus one row for
    ''' the group as a whole. Values come from cComputeCredits.DatiVerifiche, keyed by the year as
    ''' text or by the group's Descrizione. When a key is absent the row is still written, from the
    ''' cleaned struct. Example: a group covering three years yields four rows, three with a year as
    ''' Periodo and one with the group description.
    ''' </summary>
    Protected Overrides Sub FillVerificheInternal()

        Dim objDataRowECMain As DataRow
        Dim DatiEcVerificoStruct As New modDataStructures.DatiEcVerificheStruct
        Dim vincoliGruppoAnni As clsVincoliGruppoPeriodi
        Dim vincoloAnno As clsVincoliPeriodo

        Try
            ' The group is loaded through the main connection, using the ID the constructor stored
            ' on the engine. Its years decide which rows appear: DatiVerifiche entries for years
            ' outside the group are never read.
            vincoliGruppoAnni = New clsVincoliGruppoPeriodi(connection, cComputeCredits.IDVingoloGruppoAnni)

            'Loop su ogni anno per leggere le informazioni dalla Collection DatiVerifiche della classe cComputeCredits
            For Each vincoloAnno In vincoliGruppoAnni.vincoliSingoloAnno

                ' CleanData runs before the lookup. When the year is missing from DatiVerifiche,
                ' the row is therefore written from cleaned values rather than from the previous
                ' year's figures.
                DatiEcVerificoStruct.CleanData()

                'Gestione Dati Verifica
                If (cComputeCredits.DatiVerifiche.ContainsKey(vincoloAnno.Anno.ToString)) Then DatiEcVerificoStruct = cComputeCredits.DatiVerifiche.Item(vincoloAnno.Anno.ToString)

                objDataRowECMain = dsReportOut.Tables("DatiEcVerifiche").NewRow()
                objDataRowECMain("IDEC") = IDEC
                objDataRowECMain("IDPersona") = cComputeCredits.IDPersonaReport
                objDataRowECMain("Periodo") = vincoloAnno.Anno.ToString
                objDataRowECMain("DescEsentato") = DatiEcVerificoStruct.DescEsentato
                objDataRowECMain("ConteggioCreditiTotali") = DatiEcVerificoStruct.ConteggioCreditiTotali
                objDataRowECMain("ConteggioCreditiComputabili") = DatiEcVerificoStruct.ConteggioCreditiComputabili
                objDataRowECMain("ConteggioCreditiCertificati") = DatiEcVerificoStruct.ConteggioCreditiCertificati
                objDataRowECMain("ConteggioCreditiAutocertificati") = DatiEcVerificoStruct.ConteggioCreditiAutocertificati
                objDataRowECMain("ConteggioCreditiObbligatori") = DatiEcVerificoStruct.ConteggioCreditiObbligatori
                objDataRowECMain("ConteggioCreditiEsentati") = DatiEcVerificoStruct.ConteggioCreditiEsentati
                objDataRowECMain("flgCreditiComputabiliOk") = DatiEcVerificoStruct.flgCreditiComputabiliOk
                objDataRowECMain("flgCreditiObbligatoriOk") = DatiEcVerificoStruct.flgCreditiObbligatoriOk
                objDataRowECMain("flgPeriodoOk") = DatiEcVerificoStruct.flgPeriodoOk
                objDataRowECMain("flgVerificaComplessivaOk") = DatiEcVerificoStruct.flgVerificaComplessivaOk

                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(objDataRowECMain)

                objDataRowECMain = Nothing

            Next

            'Gestione Dati Verifica Non Raggruppato per anno
            DatiEcVerificoStruct.CleanData()
            ' After the yearly rows comes one more row for the whole group. Its lookup key and its
            ' Periodo are the group's Descrizione instead of a year, and it goes through the same
            ' clean-then-lookup step.
            If (cComputeCredits.DatiVerifiche.ContainsKey(vincoliGruppoAnni.Descrizione)) Then DatiEcVerificoStruct = cComputeCredits.DatiVerifiche.Item(vincoliGruppoAnni.Descrizione)

            objDataRowECMain = dsReportOut.Tables("DatiEcVerifiche").NewRow()
            objDataRowECMain("IDEC") = IDEC
            objDataRowECMain("IDPersona") = cComputeCredits.IDPersonaReport
            objDataRowECMain("Periodo") = vincoliGruppoAnni.Descrizione
            objDataRowECMain("DescEsentato") = DatiEcVerificoStruct.DescEsentato
            objDataRowECMain("ConteggioCreditiTotali") = DatiEcVerificoStruct.ConteggioCreditiTotali
            objDataRowECMain("ConteggioCreditiComputabili") = DatiEcVerificoStruct.ConteggioCreditiComputabili
            objDataRowECMain("ConteggioCreditiCertificati") = DatiEcVerificoStruct.ConteggioCreditiCertificati
            objDataRowECMain("ConteggioCreditiAutocertificati") = DatiEcVerificoStruct.ConteggioCreditiAutocertificati
            objDataRowECMain("ConteggioCreditiObbligatori") = DatiEcVerificoStruct.ConteggioCreditiObbligatori
            objDataRowECMain("ConteggioCreditiEsentati") = DatiEcVerificoStruct.ConteggioCreditiEsentati
            objDataRowECMain("flgCreditiComputabiliOk") = DatiEcVerificoStruct.flgCreditiComputabiliOk
            objDataRowECMain("flgCreditiObbligatoriOk") = DatiEcVerificoStruct.flgCreditiObbligatoriOk
            objDataRowECMain("flgPeriodoOk") = DatiEcVerificoStruct.flgPeriodoOk
            objDataRowECMain("flgVerificaComplessivaOk") = DatiEcVerificoStruct.flgVerificaComplessivaOk

            dsReportOut.Tables("DatiEcVerifiche").Rows.Add(objDataRowECMain)

            objDataRowECMain = Nothing


        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sends each section table to the temporary database, one table per call; DataAdapter.Update
    ''' runs the adapter's commands for the rows added since the schema was loaded. A failure
    ''' rethrows at once, so the tables listed after the failing one are not sent.
    ''' </summary>
    Protected Overrides Sub FlushAllDataDTableInternal()

        Try
            daReportOutConteggioComplessivoPeriodo.Update(dsReportOut, "DatiEcConteggiComplessivi")
            daReportOutConteggiAnnuali.Update(dsReportOut, "DatiEcConteggiAnnuali")
            daReportOutConteggiEsenzioni.Update(dsReportOut, "DatiEcEsenzioni")
            daReportOutConteggiListaRiassuntiva.Update(dsReportOut, "DatiEcConteggiListaRiassuntiva")
            daReportOutDettaglioCreditiCertificati.Update(dsReportOut, "DatiEcDettaglioCreditiCertificati")
            daReportOutDettaglioCreditiCertificatiEvParticolari.Update(dsReportOut, "DatiEcDettaglioCreditiCertificatiEvParticolari")
            daReportOutDettaglioCreditiAutocertificati.Update(dsReportOut, "DatiEcDettaglioCreditiAutocertificati")
            daReportOutDettaglioCreditiAutocertificatiEvParticolari.Update(dsReportOut, "DatiEcDettaglioCreditiAutocertificatiEvParticolari")
            daReportOutDettaglioCreditiAnnullati.Update(dsReportOut, "DatiEcDettaglioCreditiAnnullati")
            daReportOutConteggiVerifiche.Update(dsReportOut, "DatiEcVerifiche")
            ' The master table goes last, through the adapter created in this class's constructor.
            ' It holds rows only if FillDettaglioCreditiMasterDataDTable has run.
            daReportOutDatiEcDettaglioCreditiMaster.Update(dsReportOut, "DatiEcDettaglioCreditiMaster")
        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Creates a print-process record only when the caller passes -1; any other IDProcess is taken
    ''' as an existing process and just stored. The new ProcessiEC row holds the description, the
    ''' type, an unfinished flag, the insert time, the engine's period and the header and footer
    ''' texts. The ID is then returned to the caller through the ByRef parameter.
    ''' </summary>
    Protected Overrides Sub CreateProcessForPrintInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer)

        'Crea il processo di stampa
        Try
            If IDProcess = -1 Then
                Dim objDataRow As DataRow

                objDataRow = dsReportOut.Tables("ProcessiEC").NewRow()
                objDataRow("Descrizione") = description
                objDataRow("TipoProcesso") = processType
                objDataRow("flgTerminato") = False
                objDataRow("DataIns") = Date.Now
                objDataRow("ECperiodoDataDa") = cComputeCredits.dateFrom
                objDataRow("ECperiodoDataA") = cComputeCredits.dateTo
                ' Double quotes in the configuration texts are doubled, so a value such as Ordine
                ' "X" is stored as Ordine ""X"". The footer is the client's municipality, a comma,
                ' and today's date as day, full month name and four-digit year in the current
                ' culture.
                objDataRow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") + ", " + Now.ToString("d MMMM yyyy")
                objDataRow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                objDataRow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")

                dsReportOut.Tables("ProcessiEC").Rows.Add(objDataRow)
                ' The row is written to the database before GetPrintProcessID is called, so the ID
                ' that call reads back can include the insert that was just made.
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                'Per il report Web stessa procedura di insert ma chiedo al DB di comunicarmi l'ultimo IDProcess disponibile
                IDProcess = GetPrintProcessID()

                objDataRow = Nothing
            End If

            ' Set in both branches, so later output steps use either the newly created ID or the
            ' one the caller supplied.
            p_IDOutputProcess = IDProcess

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same process creation as for printing, used for web export. The row also carries the
    ''' publication period ID and name, which default to -1 and Nothing when the caller omits them.
    ''' A supplied IDProcess other than -1 skips the insert and is only stored.
    ''' </summary>
    Protected Overrides Sub CreateProcessForExportToWebInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)
        'Crea il processo di stampa index di tempoDB.mdb
        Try
            If IDProcess = -1 Then
                Dim objDataRow As DataRow

                objDataRow = dsReportOut.Tables("ProcessiEC").NewRow()
                objDataRow("Descrizione") = description
                objDataRow("TipoProcesso") = processType
                objDataRow("flgTerminato") = False
                objDataRow("DataIns") = Date.Now
                objDataRow("ECperiodoDataDa") = cComputeCredits.dateFrom
                objDataRow("ECperiodoDataA") = cComputeCredits.dateTo
                objDataRow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") + ", " + Now.ToString("d MMMM yyyy")
                objDataRow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                objDataRow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                objDataRow("ECIDPeriodoPubblicazione") = IDPeriodoPubblicazione
                objDataRow("ECNomePeriodoPubblicazione") = NomePeriodoPubblicazione

                dsReportOut.Tables("ProcessiEC").Rows.Add(objDataRow)
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                'Per il report Web stessa procedura di insert ma chiedo al DB di comunicarmi l'ultimo IDProcess disponibile
                IDProcess = GetPrintProcessID()

                objDataRow = Nothing
            End If

            p_IDOutputProcess = IDProcess

        Catch objException As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Builds one DatiEcConteggiAnnualiStruct per event year from TabellaAccrediti and adds it to
    ''' p_DatiEcConteggiAnnuali, keyed by the year. Rows are grouped by consecutive year of
    ''' DataEvento: when the year changes, the running figures are closed into the struct, added and
    ''' reset. The table must therefore be ordered by event date, because a year met twice would
    ''' repeat the key and Collection.Add would throw an ArgumentException. Special-event credits
    ''' are capped per type by the engine's yearly limit before they join the computable total.
    ''' </summary>
    Protected Overrides Sub ConteggiAnnualiInternal()

        Dim anno As Integer
        Dim conteggioCreditiComputabili As Double
        ' Indexed directly by IDEvFormParticolare, so the upper bound numEvFormParticolari gives
        ' numEvFormParticolari + 1 slots. Slot 0 is never filled, because rows with ID 0 or the
        ' FAD-without-biometrics ID go to the standard total, and every cap loop starts at 1. An
        ' ID above numEvFormParticolari would throw IndexOutOfRangeException.
        Dim creditiEventiParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiComputabiliTemp As Double

        'Gestione Crediti in Revisione Contabile
        Dim CreditiComRelTotali As Double   'Utilizzata per conteggiare tutti i crediti che andranno decurtati 
        Dim CreditiComRelGruppoA As Double  'Utilizzata per conteggiare tutti i crediti che andranno decurtati 
        Dim CreditiComRelGruppoB As Double  'Utilizzata per conteggiare tutti i crediti che andranno decurtati 
        Dim CreditiComRelGruppoC As Double  'Utilizzata per conteggiare tutti i crediti che andranno decurtati 
        Dim CreditiComRelNonCaratterizzanti As Double  'Utilizzata per conteggiare tutti i crediti che andranno decurtati 

        'Gestione Crediti in Corsi SAF, Esonero e Riduzione
        Dim creditiComSAF As Double
        Dim creditiComOCC As Double

        Dim DatiEcConteggiAnnualiStruct As modDataStructures.DatiEcConteggiAnnualiStruct

        Try

            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcConteggiAnnuali = Nothing : p_DatiEcConteggiAnnuali = New Collection

            DatiEcConteggiAnnualiStruct = New modDataStructures.DatiEcConteggiAnnualiStruct
            DatiEcConteggiAnnualiStruct.CleanData()

            'Inizializza le variabili utilizzate nella gestione dei gruppi
            anno = -1

            'Inizializza le variabili riepilogative 
            creditiComputabiliTemp = 0.0
            conteggioCreditiComputabili = 0.0

            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)

            'Gestione Crediti in Revisione Contabile
            CreditiComRelTotali = 0.0
            CreditiComRelGruppoA = 0.0
            CreditiComRelGruppoB = 0.0
            CreditiComRelGruppoC = 0.0
            CreditiComRelNonCaratterizzanti = 0.0

            'Gestione Crediti in Corsi SAF, Esonero e Riduzione
            creditiComSAF = 0.0
            creditiComOCC = 0.0

            ' Rows that fail the filter below are ignored completely, including for year-change
            ' detection, so a cancelled or unapproved row can never open or close a year.
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccrediti.Rows()

                ' A row counts only if it has an event date, a credit count and an approval date,
                ' and is neither cancelled nor disabled. The flag tests use AndAlso inside their
                ' parentheses, so CBool only runs on non-null flags, while the outer And evaluates
                ' every test.
                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso Not CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And Not IsDBNull(objDataRow("NumCrediti")) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) Then

                    'Check per l'avvio dei gruppi
                    If anno = -1 Then anno = CType(objDataRow("DataEvento"), DateTime).Year

                    'Check per rottura di anno
                    If CType(objDataRow("DataEvento"), DateTime).Year <> anno Then

                        'Cicla nell'Array dei crediti conteggiati per eventi particolari verificando 
                        'quanti di questi superano il tetto massimo. Aggiunge ai crediti comoputabili
                        '    il totale dei crediti valevoli
                        '    il totale dei crediti relativi agli eventi particolari o il tetto massimo
                        For index As Integer = 1 To creditiEventiParticolari.Length - 1
                            ' Capping rule: each special type adds the smaller of its year total
                            ' and GetLimiteCreditiEvFormParticolari for that type and the year
                            ' being closed. Example: 12 credits of type 3 against a limit of 10
                            ' add 10, while 4 credits of type 5 against a limit of 10 add 4.
                            conteggioCreditiComputabili = conteggioCreditiComputabili + _
                                        IIf(creditiEventiParticolari(index) > cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                            cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                            creditiEventiParticolari(index))
                        Next

                        ' The closed year's computable credits are the capped special-event
                        ' credits plus the uncapped standard ones gathered in
                        ' creditiComputabiliTemp.
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiComputabili = conteggioCreditiComputabili + creditiComputabiliTemp
                        ' Exempted credits for the closed year come from the engine. The
                        ' description argument gets Nothing here; ConteggiEsenzioniInternal is
                        ' where the exemption description is kept.
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(anno, Nothing)

                        'Vengono caricati i valori riepilogativi degli standard POCC e riversati nella collection DatiEcConteggiAnnuali
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiComREL = CreditiComRelTotali
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLGruppoA = CreditiComRelGruppoA
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLGruppoB = CreditiComRelGruppoB
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLGruppoC = CreditiComRelGruppoC
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLNonCaratterizzanti = CreditiComRelNonCaratterizzanti
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiCorsiSAF = creditiComSAF
                        DatiEcConteggiAnnualiStruct.ConteggioCreditiCorsiOCC = creditiComOCC

                        p_DatiEcConteggiAnnuali.Add(DatiEcConteggiAnnualiStruct, DatiEcConteggiAnnualiStruct.Anno)

                        DatiEcConteggiAnnualiStruct.CleanData()

                        'Resetta le variabili riepilogative 
                        creditiComputabiliTemp = 0.0
                        conteggioCreditiComputabili = 0.0

                        Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)

                        'Resetta le variabili riepilogative CreditiComRel
                        CreditiComRelTotali = 0
                        CreditiComRelGruppoA = 0
                        CreditiComRelGruppoB = 0
                        CreditiComRelGruppoC = 0
                        CreditiComRelNonCaratterizzanti = 0

                        'Resetta le variabili riepilogative CorsiSAF e CorsiOCC
                        creditiComSAF = 0
                        creditiComOCC = 0

                        ' anno moves to the new year only here, after the old year has been
                        ' closed, so the caps and exemption lookup above use the year that is
                        ' ending.
                        anno = CType(objDataRow("DataEvento"), DateTime).Year

                    End If 'Rottura Anno

                    'Imposta la descrizione dell'Anno
                    If DatiEcConteggiAnnualiStruct.Anno = Nothing Then
                        ' Anno is written from the first row of each year group. Comparing a
                        ' String to Nothing with = is also true for an empty string, so either
                        ' unset state lets it be filled.
                        DatiEcConteggiAnnualiStruct.Anno = CType(objDataRow("DataEvento"), DateTime).Year.ToString
                    End If

                    '------------------------
                    'Basso verso l'Alto
                    '------------------------
                    'Aggiorna le variabili riepilogative 
                    DatiEcConteggiAnnualiStruct.ConteggioCreditiTotali += CDbl(objDataRow("NumCrediti")) / 10
                    ' The totals include every qualifying row, and obligatory credits are the rows
                    ' flagged flgCreditiSpecifici. NumCrediti holds ten times the credit value, so
                    ' a stored 25 adds 2.5. That flag, like flgAutocertificato below, is read with
                    ' CBool without a null test, so it must be non-null in every qualifying row.
                    If CBool(objDataRow("flgCreditiSpecifici")) Then DatiEcConteggiAnnualiStruct.ConteggioCreditiObbligatori += CDbl(objDataRow("NumCrediti")) / 10

                    ' This option decides whether exemptions affect computable credits. When it is
                    ' True, every qualifying row counts, split between the per-type special slots
                    ' and the standard total. When it is False, rows dated inside an exemption
                    ' (IsPersonExemptedForDate) count only through the quality-code test in the
                    ' Else branch. The option is read again for every row.
                    If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then 'L'opzione informa se un 'esonero' per evento formativo cancella totalmente i 'crediti computabili nell'anno legati ad eventi particolari

                        'Gestione Crediti Computabili x Evento Particolare
                        If Not IsDBNull(objDataRow("IDEvFormParticolare")) AndAlso CInt(objDataRow("IDEvFormParticolare")) > 0 AndAlso CInt(objDataRow("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) += CDbl(objDataRow("NumCrediti")) / 10

                        ' The two tests are complementary. A row goes either to its special-type
                        ' slot or, when its ID is null, 0 or the FAD-without-biometrics constant,
                        ' to the uncapped standard total, so no row is counted twice.
                        If IsDBNull(objDataRow("IDEvFormParticolare")) OrElse CInt(objDataRow("IDEvFormParticolare")) = 0 OrElse CInt(objDataRow("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then creditiComputabiliTemp += CDbl(objDataRow("NumCrediti")) / 10

                    Else 'L'opzione informa se un 'esonero' per evento formativo cancella totalmente i 'crediti computabili nell'anno legati ad eventi particolari e ci troviamo analizzando un evento della FPC='ODCEC' quindi i crediti computabili conteggiati nell'anno legati ad eventi particolari vengono tutti computati

                        'Gestione Crediti Computabili x Evento Particolare
                        If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then 'Nella Fpc='ODCEC' nessuna malattia, maternita o lavoro discontinuo

                            ' Outside an exemption, rows are split the same way as when the option
                            ' is on. Inside one, only rows whose CodQualitaEvForm is exactly "R"
                            ' count, and they go to the uncapped standard total whatever their
                            ' special type. Other exempted rows add nothing to computable credits,
                            ' though they still count in the total, certified and autocertified
                            ' figures.
                            If Not IsDBNull(objDataRow("IDEvFormParticolare")) AndAlso CInt(objDataRow("IDEvFormParticolare")) > 0 AndAlso CInt(objDataRow("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) += CDbl(objDataRow("NumCrediti")) / 10

                            If IsDBNull(objDataRow("IDEvFormParticolare")) OrElse CInt(objDataRow("IDEvFormParticolare")) = 0 OrElse CInt(objDataRow("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then creditiComputabiliTemp += CDbl(objDataRow("NumCrediti")) / 10

                        Else 'Nella Fpc='ODCEC' malattia, maternita o lavoro discontinuo e sto analizzando i crediti ECC che non debbono essere 
                            'gestiti da tale regola al momento non sono presenti modifiche strutturali e rischiamo de dover approntare un versione nella 
                            'prima decade di settembre sperando di rispondere nei tempi ai requisiti del requirement nella prossima release teniamo operativa 
                            'la gestione attuale procedendo con una scrematura dei crediti da ricomputare mediante il controllo puntuale del codice della 
                            'qualita dell'evento che sia valorizzato 'R'

                            If objDataRow("CodQualitaEvForm").ToString.Equals("R") Then creditiComputabiliTemp += CDbl(objDataRow("NumCrediti")) / 10

                        End If

                    End If

                    'Gestione Crediti non Autocertificati
                    If Not CBool(objDataRow("flgAutocertificato")) Then DatiEcConteggiAnnualiStruct.ConteggioCreditiCertificati += CDbl(objDataRow("NumCrediti")) / 10

                    'Gestione Crediti Autocertificati
                    If CBool(objDataRow("flgAutocertificato")) Then DatiEcConteggiAnnualiStruct.ConteggioCreditiAutocertificati += CDbl(objDataRow("NumCrediti")) / 10

                    'Gestione Crediti in Revisione Contabile
                    'Gestione Crediti in Revisione Contabile - GRUPPO A + B + C
                    If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cAbilCOM_RevEntiLocali.ToUpper) Then
                        ' The REL figures leave out rows for which the engine's IsRiportoSAF
                        ' returns True. The overall REL total uses the cAbilCOM_RevEntiLocali
                        ' check, and groups A, B and C each have their own check. Rows of group B
                        ' or C also go to the non-characterising figure, as do rows passing the
                        ' separate B-or-C check. The checks do not exclude each other: every check
                        ' that returns True adds the row's credits.
                        If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).IsRiportoSAF(objDataRow) = False Then
                            CreditiComRelTotali += CDbl(objDataRow("NumCrediti")) / 10
                        End If
                    End If

                    'Gestione Crediti in Revisione Contabile - GRUPPO A
                    If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoA.ToUpper) Then
                        If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).IsRiportoSAF(objDataRow) = False Then
                            CreditiComRelGruppoA += CDbl(objDataRow("NumCrediti")) / 10
                        End If
                    End If

                    'Gestione Crediti in Revisione Contabile - GRUPPO B
                    If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) Then
                        If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).IsRiportoSAF(objDataRow) = False Then
                            CreditiComRelGruppoB += CDbl(objDataRow("NumCrediti")) / 10
                            CreditiComRelNonCaratterizzanti += CDbl(objDataRow("NumCrediti")) / 10
                        End If
                    End If

                    'Gestione Crediti in Revisione Contabile - GRUPPO C
                    If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) Then
                        If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).IsRiportoSAF(objDataRow) = False Then
                            CreditiComRelGruppoC += CDbl(objDataRow("NumCrediti")) / 10
                            CreditiComRelNonCaratterizzanti += CDbl(objDataRow("NumCrediti")) / 10
                        End If
                    End If

                    'Gestione Crediti in Revisione Contabile - NON CARATTERIZZANTI - GRUPPO B oppure C
                    If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoBeC.ToUpper) Then
                        If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).IsRiportoSAF(objDataRow) = False Then
                            CreditiComRelNonCaratterizzanti += CDbl(objDataRow("NumCrediti")) / 10
                        End If
                    End If


                    'Gestione Crediti Corsi SAF
                    If Not IsNothing(objDataRow("IDEvFormParticolare")) And Not IsDBNull(objDataRow("IDEvFormParticolare")) Then
                        ' SAF credits: when IDEvFormParticolare has a value, a row counts if it
                        ' passes the cCFPCorsi_SAF check or its ID equals 29. When the ID is null
                        ' only the check applies, which keeps CInt away from DBNull. IsRiportoSAF
                        ' is not consulted for this figure.
                        If (DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper)) Or (CInt(objDataRow("IDEvFormParticolare")) = 29) Then
                            creditiComSAF += CDbl(objDataRow("NumCrediti")) / 10

                        End If

                    Else
                        If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Then
                            creditiComSAF += CDbl(objDataRow("NumCrediti")) / 10

                        End If

                    End If

                    'Gestione Crediti Corsi OCC
                    If (DirectCast(cComputeCredits, clsComputeCredits_COM_2016).CheckCFPAbilitanti(objDataRow, CodTipoAbilitazione.cCFPCorsi_OCC.ToUpper)) Then
                        ' OCC credits follow the REL pattern: the row must pass the cCFPCorsi_OCC
                        ' check and must not be one for which IsRiportoSAF returns True.
                        If DirectCast(cComputeCredits, clsComputeCredits_COM_2016).IsRiportoSAF(objDataRow) = False Then
                            creditiComOCC += CDbl(objDataRow("NumCrediti")) / 10

                        End If

                    End If

                End If 'Data Evento not null

            Next 'objDataRow

            'Cicla nell'Array dei crediti conteggiati per eventi particolari verificando 
            'quanti di questi superano il tetto massimo. Aggiunge ai crediti comoputabili
            '    il totale dei crediti valevoli
            '    il totale dei crediti relativi agli eventi particolari o il tetto massimo
            For index As Integer = 1 To creditiEventiParticolari.Length - 1
                ' The last year never meets a year change inside the loop, so it is closed here
                ' with the same cap. If no row qualified, every slot is still 0.
                conteggioCreditiComputabili = conteggioCreditiComputabili + _
                                                IIf(creditiEventiParticolari(index) > cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                                    cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                                    creditiEventiParticolari(index))
            Next

            DatiEcConteggiAnnualiStruct.ConteggioCreditiComputabili = conteggioCreditiComputabili + creditiComputabiliTemp
            ' Guarded by anno > 0, so no exemption lookup is made when no row qualified and anno
            ' still holds the -1 start value.
            If anno > 0 Then DatiEcConteggiAnnualiStruct.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(anno, Nothing)

            'Vengono caricati i valori riepilogativi degli standard POCC e riversati nella collection DatiEcConteggiAnnuali
            DatiEcConteggiAnnualiStruct.ConteggioCreditiComREL = CreditiComRelTotali
            DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLGruppoA = CreditiComRelGruppoA
            DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLGruppoB = CreditiComRelGruppoB
            DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLGruppoC = CreditiComRelGruppoC
            DatiEcConteggiAnnualiStruct.ConteggioCreditiComRLNonCaratterizzanti = CreditiComRelNonCaratterizzanti
            DatiEcConteggiAnnualiStruct.ConteggioCreditiCorsiSAF = creditiComSAF
            DatiEcConteggiAnnualiStruct.ConteggioCreditiCorsiOCC = creditiComOCC


            ' The last year is added under its year key like the others, so the collection ends
            ' with the latest year in row order.
            p_DatiEcConteggiAnnuali.Add(DatiEcConteggiAnnualiStruct, DatiEcConteggiAnnualiStruct.Anno)
            DatiEcConteggiAnnualiStruct.CleanData()

            'Resetta le variabili riepilogative 
            creditiComputabiliTemp = 0.0
            conteggioCreditiComputabili = 0.0

            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)

            DatiEcConteggiAnnualiStruct = Nothing

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the summary list. For each event year it adds one "Partecipazione ad Eventi" line for
    ''' standard events, when their total is above zero, then one line for each special type with
    ''' credits in that year, in ascending type ID. Grouping is by consecutive year, as in the
    ''' yearly counts, but items are added without a key, so rows out of order give repeated year
    ''' lines instead of an exception. Special types keep separate total, computable, certified,
    ''' autocertified and obligatory arrays, and only the computable figure is capped.
    ''' </summary>
    Protected Overrides Sub ConteggiListaRiassuntivaInternal()

        Dim anno As Integer
        Dim conteggioCrediti As Double
        ' All five per-type arrays follow the indexing rule of the yearly counts: the slot is
        ' IDEvFormParticolare, and slot 0 is never used.
        Dim creditiEventiParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariComputabili(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariCertificati(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariAutocertificati(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiObbEventiParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiComputabili As Double
        Dim creditiCertificati As Double
        Dim creditiAutocertificati As Double
        Dim creditiObbligatori As Double

        Dim DatiEcConteggiListaRiassuntivaStruct As modDataStructures.DatiEcConteggiListaRiassuntivaStruct

        Try

            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcConteggiListaRiassuntiva = Nothing : p_DatiEcConteggiListaRiassuntiva = New Collection

            'Inizializza l'oggetto che manterr traccia dei valori per ogni anno (gruppo)
            DatiEcConteggiListaRiassuntivaStruct = New modDataStructures.DatiEcConteggiListaRiassuntivaStruct
            DatiEcConteggiListaRiassuntivaStruct.CleanData()

            'Inizializza le variabili utilizzate nella gestione dei gruppi
            anno = -1

            'Inizializza le variabili riepilogative 
            conteggioCrediti = 0.0
            creditiComputabili = 0.0
            creditiCertificati = 0.0
            creditiAutocertificati = 0.0
            creditiObbligatori = 0.0

            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)
            Array.Clear(creditiEventiParticolariCertificati, 0, creditiEventiParticolariCertificati.Length)
            Array.Clear(creditiEventiParticolariAutocertificati, 0, creditiEventiParticolariAutocertificati.Length)
            Array.Clear(creditiObbEventiParticolari, 0, creditiObbEventiParticolari.Length)

            ' anno is refreshed after every qualifying row, so when a group closes, the year used
            ' is the year of the last row before the change.
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccrediti.Rows()

                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso Not CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And Not IsDBNull(objDataRow("NumCrediti")) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) Then

                    'Check per l'avvio dei gruppi
                    If anno = -1 Then anno = CType(objDataRow("DataEvento"), DateTime).Year

                    'Check per rottura di anno
                    If CType(objDataRow("DataEvento"), DateTime).Year <> anno Then

                        'Aggiorna la collection del corrente GruppoEventi
                        'scrive i crediti per eventi di tipo standard nella DatiEcConteggiListaRiassuntiva
                        If conteggioCrediti > 0.0 Then
                            ' The standard line of the closed year is written only if something
                            ' was counted. The reset sits inside the same block because every
                            ' standard row also adds to conteggioCrediti.
                            DatiEcConteggiListaRiassuntivaStruct.Anno = anno.ToString
                            DatiEcConteggiListaRiassuntivaStruct.Descrizione = "Partecipazione ad Eventi"
                            DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiTotali = conteggioCrediti
                            DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiComputabili = creditiComputabili
                            DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiCertificati = creditiCertificati
                            DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiAutocertificati = creditiAutocertificati
                            DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiObbligatori = creditiObbligatori

                            p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntivaStruct)
                            DatiEcConteggiListaRiassuntivaStruct.CleanData()

                            'Resetta le variabili riepilogative 
                            conteggioCrediti = 0.0
                            creditiComputabili = 0.0
                            creditiCertificati = 0.0
                            creditiAutocertificati = 0.0
                            creditiObbligatori = 0.0
                        End If

                        'Cicla nell'Array dei crediti conteggiati per eventi particolari e per 
                        'ogni categoria di evento particolare crea una riga in DatiEcConteggiListaRiassuntiva
                        For index As Integer = 1 To creditiEventiParticolari.Length - 1

                            ' Each special type with credits in the closed year gets its own line,
                            ' described by GetDescrizioneEvFormParticolare. CleanData runs first
                            ' so that nothing from the previous line carries over.
                            If creditiEventiParticolari(index) > 0.0 Then
                                DatiEcConteggiListaRiassuntivaStruct.CleanData()
                                DatiEcConteggiListaRiassuntivaStruct.Anno = anno.ToString
                                DatiEcConteggiListaRiassuntivaStruct.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(index)
                                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiTotali = creditiEventiParticolari(index)

                                ' Only the computable figure is capped. Example: 7 computable
                                ' credits of a type whose limit for that year is 5 show 5 as
                                ' computable, while the total stays 7.
                                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiComputabili = _
                                                        IIf(creditiEventiParticolariComputabili(index) > cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                                            cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                                            creditiEventiParticolariComputabili(index))
                                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiCertificati = creditiEventiParticolariCertificati(index)
                                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiAutocertificati = creditiEventiParticolariAutocertificati(index)
                                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiObbligatori = creditiObbEventiParticolari(index)

                                p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntivaStruct)

                            End If

                        Next

                        'Resetta le variabili riepilogative 
                        Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
                        Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)
                        Array.Clear(creditiEventiParticolariCertificati, 0, creditiEventiParticolariCertificati.Length)
                        Array.Clear(creditiEventiParticolariAutocertificati, 0, creditiEventiParticolariAutocertificati.Length)
                        Array.Clear(creditiObbEventiParticolari, 0, creditiObbEventiParticolari.Length)

                    End If 'Rottura Anno

                    ' Special-event rows are those with an ID above 0 other than the
                    ' FAD-without-biometrics constant; that constant's rows are reported together
                    ' with the standard events.
                    If Not IsDBNull(objDataRow("IDEvFormParticolare")) AndAlso CInt(objDataRow("IDEvFormParticolare")) > 0 AndAlso CInt(objDataRow("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                        'Gestione Crediti x Evento Particolare
                        'Prende gli Anni in cui ricade l'Ev. Particolare e aggiunge gli accrediti
                        creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                        If CBool(objDataRow("flgAutocertificato")) Then
                            creditiEventiParticolariAutocertificati(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariAutocertificati(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                        Else
                            creditiEventiParticolariCertificati(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariCertificati(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                        End If

                        If CBool(objDataRow("flgCreditiSpecifici")) Then creditiObbEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) = creditiObbEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10

                        ' With the option on, all special credits are computable. With it off,
                        ' rows dated inside an exemption are left out, and for special types in
                        ' this list there is no exception for the "R" quality code.
                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then

                            creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10

                        Else

                            'Se la persona non e esonerata si aggiungono i crediti
                            If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then
                                creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                            End If

                        End If

                    Else 'Evento Standard

                        ' Standard events keep one running set of figures per year, split into
                        ' certified and autocertified by flgAutocertificato, with obligatory
                        ' credits taken from flgCreditiSpecifici.
                        conteggioCrediti = conteggioCrediti + CDbl(objDataRow("NumCrediti")) / 10
                        If CBool(objDataRow("flgAutocertificato")) Then
                            creditiAutocertificati = creditiAutocertificati + CDbl(objDataRow("NumCrediti")) / 10
                        Else
                            creditiCertificati = creditiCertificati + CDbl(objDataRow("NumCrediti")) / 10
                        End If

                        If CBool(objDataRow("flgCreditiSpecifici")) Then creditiObbligatori = creditiObbligatori + CDbl(objDataRow("NumCrediti")) / 10

                        'Gestione Crediti 
                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then

                            creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10

                        Else

                            'Se la persona non e esonerata si aggiungono i crediti
                            If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then
                                creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10
                                'Else se la persona e esonerata ci sono degli accreditamenti che vanno ricompateti mediante il check sulla qualita dell'evento
                            ElseIf objDataRow("CodQualitaEvForm").ToString.Equals("R") Then

                                ' Inside an exemption, a standard row still counts as computable
                                ' when CodQualitaEvForm is exactly "R", the same rule as in the
                                ' yearly counts.
                                creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10

                            End If

                        End If

                    End If 'Gestione Crediti - Evento Standard

                    'Aggiorna l'anno corrente
                    anno = CType(objDataRow("DataEvento"), DateTime).Year

                End If 'Data Evento not null

            Next 'objDataRow

            'Aggiorna il DataSet per tutte le Attività ancora contenute nella Collection di appoggio
            If conteggioCrediti > 0.0 Then
                ' After the loop, the last year is flushed the same way: first its standard line,
                ' then its special-type lines, using anno from the last qualifying row.
                DatiEcConteggiListaRiassuntivaStruct.Anno = anno.ToString
                DatiEcConteggiListaRiassuntivaStruct.Descrizione = "Partecipazione ad Eventi"
                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiTotali = conteggioCrediti
                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiComputabili = creditiComputabili
                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiCertificati = creditiCertificati
                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiAutocertificati = creditiAutocertificati
                DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiObbligatori = creditiObbligatori

                p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntivaStruct)
                DatiEcConteggiListaRiassuntivaStruct.CleanData()

                'Resetta le variabili riepilogative 
                conteggioCrediti = 0.0
                creditiComputabili = 0.0
                creditiCertificati = 0.0
                creditiAutocertificati = 0.0
                creditiObbligatori = 0.0

            End If

            For index As Integer = 1 To creditiEventiParticolari.Length - 1

                If creditiEventiParticolari(index) > 0.0 Then
                    DatiEcConteggiListaRiassuntivaStruct.CleanData()
                    DatiEcConteggiListaRiassuntivaStruct.Anno = anno.ToString
                    DatiEcConteggiListaRiassuntivaStruct.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(index)
                    DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiTotali = creditiEventiParticolari(index)

                    DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiComputabili = _
                                            IIf(creditiEventiParticolariComputabili(index) > cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                                cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno), _
                                                creditiEventiParticolariComputabili(index))
                    DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiCertificati = creditiEventiParticolariCertificati(index)
                    DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiAutocertificati = creditiEventiParticolariAutocertificati(index)
                    DatiEcConteggiListaRiassuntivaStruct.ConteggioCreditiObbligatori = creditiObbEventiParticolari(index)

                    p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntivaStruct)

                End If

            Next

            'Resetta le variabili riepilogative 
            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)
            Array.Clear(creditiEventiParticolariCertificati, 0, creditiEventiParticolariCertificati.Length)
            Array.Clear(creditiEventiParticolariAutocertificati, 0, creditiEventiParticolariAutocertificati.Length)
            Array.Clear(creditiObbEventiParticolari, 0, creditiObbEventiParticolari.Length)

            DatiEcConteggiListaRiassuntivaStruct = Nothing

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists each certified credit (flgAutocertificato False) of standard events, including the
    ''' FAD-without-biometrics type, that is not a master accreditation (flgMaster null or False).
    ''' It adds one item per row in table order, then one totals item. Master accreditations are
    ''' reported by DettaglioCreditiMaster instead. Detail items carry zero totals and flgTotali
    ''' False; the closing item carries only the totals, with flgTotali True.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiInternal()

        Dim creditiTotali As Double
        Dim creditiComputabili As Double
        Dim creditiObbligatori As Double
        Dim contCodici, contCodiciMEF As StringBuilder
        Dim DatiEcDettaglioCreditiCertificatiStruct As modDataStructures.DatiEcDettaglioCreditiCertificatiStruct

        Try
            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcDettaglioCreditiCertificati = Nothing : p_DatiEcDettaglioCreditiCertificati = New Collection

            'Inizializza l'oggetto che manterr traccia dei valori per ogni anno (gruppo)
            DatiEcDettaglioCreditiCertificatiStruct = New modDataStructures.DatiEcDettaglioCreditiCertificatiStruct
            DatiEcDettaglioCreditiCertificatiStruct.CleanData()

            'Inizializza le variabili riepilogative generali
            creditiTotali = 0.0
            creditiComputabili = 0.0
            creditiObbligatori = 0.0

            'Ciclo sul ResultSet dei Corsi risultato della query
            'Ciclo per ogni Corso
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccrediti.Rows()

                'Check se Data Evento diverso da Null 
                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso Not CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And Not IsDBNull(objDataRow("NumCrediti")) And _
                    (IsDBNull(objDataRow("flgMaster")) OrElse Not CBool(objDataRow("flgMaster"))) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) AndAlso (Not CBool(objDataRow("flgAutocertificato"))) Then

                    'Gestione Crediti diversi da Due Prov e Regionale
                    If IsDBNull(objDataRow("IDEvFormParticolare")) OrElse CInt(objDataRow("IDEvFormParticolare")) = 0 OrElse CInt(objDataRow("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                        DatiEcDettaglioCreditiCertificatiStruct.DataEvento = CDate(objDataRow("DataEvento"))

                        'Gestione Crediti Nazionale
                        If (Not IsDBNull(objDataRow("IDEvFormParticolare")) AndAlso CInt(objDataRow("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC) Then
                            ' The description starts with "(E-Learning) " for the
                            ' FAD-without-biometrics type, then the national accreditation code
                            ' followed by " - " when one is present. NullToString with an empty
                            ' default makes a null code and an empty code behave the same.
                            DatiEcDettaglioCreditiCertificatiStruct.Descrizione = "(E-Learning) " & IIf(NullToString(objDataRow("CodiceAccreditamentoEventoCN"), "").Equals(""), "", objDataRow("CodiceAccreditamentoEventoCN").ToString & " - ").ToString
                        Else
                            DatiEcDettaglioCreditiCertificatiStruct.Descrizione = IIf(NullToString(objDataRow("CodiceAccreditamentoEventoCN"), "").Equals(""), "", objDataRow("CodiceAccreditamentoEventoCN").ToString & " - ").ToString
                        End If

                        ' The CNDCEC subject codes are joined with ", " after the first one, and a
                        ' null or empty code is skipped. Example: CodiceMateria "A1", an empty
                        ' CodiceMateria2 and CodiceMateria3 "C3" give "A1, C3".
                        contCodici = New StringBuilder
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria"), "").Equals(""), "", (objDataRow("CodiceMateria").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria2"), "").Equals(""), "", (", " + objDataRow("CodiceMateria2").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria3"), "").Equals(""), "", (", " + objDataRow("CodiceMateria3").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria4"), "").Equals(""), "", (", " + objDataRow("CodiceMateria4").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria5"), "").Equals(""), "", (", " + objDataRow("CodiceMateria5").ToString)))

                        contCodiciMEF = New StringBuilder
                        contCodiciMEF.Append(IIf(NullToString(objDataRow("CodiciMateriaMEF"), "").Equals(""), "", (objDataRow("CodiciMateriaMEF").ToString)))


                        ' Four cases, depending on which code lists are non-empty: the title
                        ' alone, the title with MEF codes, the title with CNDCEC codes, or the
                        ' title with both, CNDCEC first. Each condition joins two Boolean tests,
                        ' so exactly one branch matches.
                        If (contCodici.Length = 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiCertificatiStruct.Descrizione &= NullToString(objDataRow("TitoloEdizione"), "").Substring(0, NullToString(objDataRow("TitoloEdizione"), "").Length)
                        ElseIf (contCodici.Length = 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiCertificatiStruct.Descrizione &= NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie MEF: " + contCodiciMEF.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiCertificatiStruct.Descrizione &= NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie CNDCEC: " & contCodici.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiCertificatiStruct.Descrizione &= NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie CNDCEC: " & contCodici.ToString & " - Codici materie MEF: " + contCodiciMEF.ToString + ")"
                        End If

                        ' DBNull.ToString returns an empty string, so null enabling codes become
                        ' "" and are skipped by the tests below. Each non-empty code is added to
                        ' the description on its own line.
                        DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione = objDataRow("codTipoAbilitazione").ToString
                        DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione2 = objDataRow("codTipoAbilitazione2").ToString
                        DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione3 = objDataRow("codTipoAbilitazione3").ToString
                        DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione4 = objDataRow("codTipoAbilitazione4").ToString
                        DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione5 = objDataRow("codTipoAbilitazione5").ToString

                        If Not DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione.Equals("") Then DatiEcDettaglioCreditiCertificatiStruct.Descrizione = DatiEcDettaglioCreditiCertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione
                        If Not DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione2.Equals("") Then DatiEcDettaglioCreditiCertificatiStruct.Descrizione = DatiEcDettaglioCreditiCertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione2
                        If Not DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione3.Equals("") Then DatiEcDettaglioCreditiCertificatiStruct.Descrizione = DatiEcDettaglioCreditiCertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione3
                        If Not DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione4.Equals("") Then DatiEcDettaglioCreditiCertificatiStruct.Descrizione = DatiEcDettaglioCreditiCertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione4
                        If Not DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione5.Equals("") Then DatiEcDettaglioCreditiCertificatiStruct.Descrizione = DatiEcDettaglioCreditiCertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiStruct.codTipoAbilitazione5

                        DatiEcDettaglioCreditiCertificatiStruct.TipoEvento = NullToString(objDataRow("TipoEdizione"), "")
                        DatiEcDettaglioCreditiCertificatiStruct.Crediti = CDbl(objDataRow("NumCrediti")) / 10
                        DatiEcDettaglioCreditiCertificatiStruct.flgCreditiObbligatori = CBool(objDataRow("flgCreditiSpecifici"))

                        'Popola a NULL i totali
                        DatiEcDettaglioCreditiCertificatiStruct.TotCreditiTotali = 0.0
                        DatiEcDettaglioCreditiCertificatiStruct.TotCreditiComputabili = 0.0
                        DatiEcDettaglioCreditiCertificatiStruct.TotCreditiObbligatori = 0.0
                        DatiEcDettaglioCreditiCertificatiStruct.flgTotali = False

                        ' The item is added first and the working struct is cleaned afterwards, so
                        ' the next row starts from cleared fields.
                        p_DatiEcDettaglioCreditiCertificati.Add(DatiEcDettaglioCreditiCertificatiStruct)
                        DatiEcDettaglioCreditiCertificatiStruct.CleanData()

                        creditiTotali = creditiTotali + CDbl(objDataRow("NumCrediti")) / 10

                        ' The running totals use the computable rule of the yearly counts: all
                        ' credits when the option is on; otherwise rows outside an exemption, plus
                        ' exempted rows whose CodQualitaEvForm is exactly "R".
                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then

                            creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10

                        Else

                            'Se la persona non e esonerata si aggiungono i crediti
                            If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then
                                creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10
                            ElseIf objDataRow("CodQualitaEvForm").ToString.Equals("R") Then
                                creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10
                            End If
                        End If

                        If CBool(objDataRow("flgCreditiSpecifici")) Then creditiObbligatori = creditiObbligatori + CDbl(objDataRow("NumCrediti")) / 10

                    End If

                End If

            Next 'objDataRow

            ' The totals item closes the list only when at least one credit was listed. With no
            ' certified standard rows, the collection stays empty.
            If creditiTotali > 0.0 Then
                DatiEcDettaglioCreditiCertificatiStruct.CleanData()
                DatiEcDettaglioCreditiCertificatiStruct.TotCreditiTotali = creditiTotali
                DatiEcDettaglioCreditiCertificatiStruct.TotCreditiComputabili = creditiComputabili
                DatiEcDettaglioCreditiCertificatiStruct.TotCreditiObbligatori = creditiObbligatori
                DatiEcDettaglioCreditiCertificatiStruct.flgTotali = True

                p_DatiEcDettaglioCreditiCertificati.Add(DatiEcDettaglioCreditiCertificatiStruct)
            End If

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists certified special-event credits: one detail item per row, then one totals item per
    ''' special type. Per-year arrays collect raw, computable and obligatory credits. When the event
    ''' year changes, the computable slots are cut to the limit of the year being closed, and all
    ''' three are added to the period totals and reset. Example: a type with 8 computable credits in
    ''' one year and 4 in the next, with a limit of 5 each year, ends with 9 computable and 12
    ''' total.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiEvParticolariInternal()

        Dim anno As Integer
        Dim creditiEventiParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariObbligatori(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariComputabili(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariTotale(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariObbligatoriTotale(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariCertificatiTotale(cComputeCredits.numEvFormParticolari) As Double
        Dim DatiEcDettaglioCreditiCertificatiEvParticolariStruct As modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct

        Try
            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = Nothing : p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection

            'Inizializza l'oggetto che manterr traccia dei valori per ogni anno (gruppo)
            DatiEcDettaglioCreditiCertificatiEvParticolariStruct = New modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct
            DatiEcDettaglioCreditiCertificatiEvParticolariStruct.CleanData()

            'Inizializza le variabili utilizzate nella gestione dei gruppi
            anno = -1

            'Resetta le variabili riepilogative 
            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
            Array.Clear(creditiEventiParticolariObbligatori, 0, creditiEventiParticolariObbligatori.Length)
            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)
            Array.Clear(creditiEventiParticolariTotale, 0, creditiEventiParticolariTotale.Length)
            Array.Clear(creditiEventiParticolariObbligatoriTotale, 0, creditiEventiParticolariObbligatoriTotale.Length)
            Array.Clear(creditiEventiParticolariCertificatiTotale, 0, creditiEventiParticolariCertificatiTotale.Length)

            'Loop su ogni Anno da esportare
            'Ciclo sul ResultSet dei Corsi risultato della query
            'Ciclo per ogni Corso
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccrediti.Rows()

                'Check se Data Evento diverso da Null 
                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso Not CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And Not IsDBNull(objDataRow("NumCrediti")) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) Then

                    'Check per l'avvio dei gruppi
                    If anno = -1 Then anno = CType(objDataRow("DataEvento"), DateTime).Year

                    'Gestione Crediti Aggiuntivi (vengono gestiti i crediti di evento particolare)
                    If (Not CBool(objDataRow("flgAutocertificato"))) AndAlso (Not IsDBNull(objDataRow("IDEvFormParticolare")) AndAlso CInt(objDataRow("IDEvFormParticolare")) > 0 AndAlso CInt(objDataRow("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC) Then

                        'Check per rottura di anno
                        If CType(objDataRow("DataEvento"), DateTime).Year <> anno Then 'CheckCrediti ver EvParticolari

                            're-assizzia il max di crediti per evento particolare per ogni 3 o 5 anni 

                            'Cicla nell'Array dei crediti conteggiati per eventi particolari dell'Anno verificando 
                            'quanti di questi superano il tetto massimo. Aggiunge ai crediti computabili
                            '    il totale dei crediti valevoli
                            '    il totale dei crediti relativi agli eventi particolari o il tetto massimo
                            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                                ' Year changes are only seen among rows of this category, because
                                ' anno is updated only inside this branch. Its start value comes
                                ' from the first qualifying row of any kind, so if that row is not
                                ' a certified special event, the first change finds the arrays
                                ' still at 0 and adds nothing.
                                If creditiEventiParticolariComputabili(index) > (cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno)) Then
                                    creditiEventiParticolariComputabili(index) = cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno)
                                End If
                            Next

                            ' Totals are added after capping, so the computable total is the sum
                            ' of the capped yearly values, not a cap applied to the period sum.
                            ' The obligatory and raw figures are added without any cap.
                            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                                creditiEventiParticolariTotale(index) = creditiEventiParticolariTotale(index) + creditiEventiParticolariComputabili(index)
                            Next

                            For index As Integer = 1 To creditiEventiParticolariObbligatori.Length - 1
                                creditiEventiParticolariObbligatoriTotale(index) = creditiEventiParticolariObbligatoriTotale(index) + creditiEventiParticolariObbligatori(index)
                            Next

                            For index As Integer = 1 To creditiEventiParticolari.Length - 1
                                creditiEventiParticolariCertificatiTotale(index) = creditiEventiParticolariCertificatiTotale(index) + creditiEventiParticolari(index)
                            Next

                            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
                            Array.Clear(creditiEventiParticolariObbligatori, 0, creditiEventiParticolariObbligatori.Length)
                            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)

                        End If

                        ' The detail item records the special type both as ID and as description.
                        ' Its text is built from the accreditation code, the title and the subject
                        ' codes, in the same layout as the plain certified list but without the
                        ' E-Learning prefix.
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.DataEvento = CDate(objDataRow("DataEvento"))
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CInt(objDataRow("IDEvFormParticolare")))
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.IDTipoEventoParticolare = CInt(objDataRow("IDEvFormParticolare"))
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = IIf(NullToString(objDataRow("CodiceAccreditamentoEventoCN"), "").Equals(""), "", objDataRow("CodiceAccreditamentoEventoCN").ToString & " - ").ToString

                        Dim contCodici As New System.Text.StringBuilder
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria"), "").Equals(""), "", (objDataRow("CodiceMateria").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria2"), "").Equals(""), "", (", " + objDataRow("CodiceMateria2").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria3"), "").Equals(""), "", (", " + objDataRow("CodiceMateria3").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria4"), "").Equals(""), "", (", " + objDataRow("CodiceMateria4").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria5"), "").Equals(""), "", (", " + objDataRow("CodiceMateria5").ToString)))

                        Dim contCodiciMEF As New System.Text.StringBuilder
                        contCodiciMEF.Append(IIf(NullToString(objDataRow("CodiciMateriaMEF"), "").Equals(""), "", (objDataRow("CodiciMateriaMEF").ToString)))

                        If (contCodici.Length = 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "")
                        ElseIf (contCodici.Length = 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie MEF: " & contCodiciMEF.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie CNDCEC: " & contCodici.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie CNDCEC: " & contCodici.ToString & " - Codici materie MEF: " & contCodiciMEF.ToString & ")"
                        End If

                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione = objDataRow("codTipoAbilitazione").ToString
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione2 = objDataRow("codTipoAbilitazione2").ToString
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione3 = objDataRow("codTipoAbilitazione3").ToString
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione4 = objDataRow("codTipoAbilitazione4").ToString
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione5 = objDataRow("codTipoAbilitazione5").ToString

                        If Not DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione.Equals("") Then DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione
                        If Not DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione2.Equals("") Then DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione2
                        If Not DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione3.Equals("") Then DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione3
                        If Not DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione4.Equals("") Then DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione4
                        If Not DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione5.Equals("") Then DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiCertificatiEvParticolariStruct.codTipoAbilitazione5

                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.Crediti = CDbl(objDataRow("NumCrediti")) / 10
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.flgCreditiObbligatori = CBool(objDataRow("flgCreditiSpecifici"))

                        'Popola a NULL i totali
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TotCreditiTotali = 0.0
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TotCreditiComputabili = 0.0
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TotCreditiObbligatori = 0.0
                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.flgTotali = False

                        p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DatiEcDettaglioCreditiCertificatiEvParticolariStruct)

                        DatiEcDettaglioCreditiCertificatiEvParticolariStruct.CleanData()

                        ' The row's credits enter the current-year arrays after its detail item
                        ' has been added. A row that starts a new year had the old year closed
                        ' just before, so its credits land in the fresh year.
                        creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10

                        ' Computable rule for special events: all rows when the option is on; when
                        ' it is off, rows dated inside an exemption are left out, with no
                        ' quality-code exception.
                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then
                            creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                        Else
                            'Se la persona non e esonerata si aggiungono i crediti
                            If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then
                                creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                            End If
                        End If

                        If CBool(objDataRow("flgCreditiSpecifici")) Then creditiEventiParticolariObbligatori(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariObbligatori(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10

                        'Aggiorna l'anno corrente
                        anno = CType(objDataRow("DataEvento"), DateTime).Year

                    End If

                End If 'Data Evento not null

            Next 'objDataRow

            'Cicla nell'Array dei crediti conteggiati per eventi particolari dell'Anno verificando 
            'quanti di questi superano il tetto massimo. Aggiunge ai crediti computabili
            '    il totale dei crediti valevoli
            '    il totale dei crediti relativi agli eventi particolari o il tetto massimo
            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                ' The last year of this category is closed after the loop with the same cap, using
                ' anno from the last row of the category.
                If creditiEventiParticolariComputabili(index) > cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno) Then
                    creditiEventiParticolariComputabili(index) = cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno)
                End If
            Next

            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                creditiEventiParticolariTotale(index) = creditiEventiParticolariTotale(index) + creditiEventiParticolariComputabili(index)
            Next

            For index As Integer = 1 To creditiEventiParticolariObbligatori.Length - 1
                creditiEventiParticolariObbligatoriTotale(index) = creditiEventiParticolariObbligatoriTotale(index) + creditiEventiParticolariObbligatori(index)
            Next

            For index As Integer = 1 To creditiEventiParticolari.Length - 1
                creditiEventiParticolariCertificatiTotale(index) = creditiEventiParticolariCertificatiTotale(index) + creditiEventiParticolari(index)
            Next

            'Resetta le variabili riepilogative 
            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
            Array.Clear(creditiEventiParticolariObbligatori, 0, creditiEventiParticolariObbligatori.Length)
            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)

            'Aggiorna il DataSet per tutte le Attività ancora contenute nella Collection di appoggio
            For index As Integer = 1 To creditiEventiParticolariCertificatiTotale.Length - 1
                ' One totals item for each type whose raw total is above zero, in ascending ID.
                ' TotCreditiTotali holds the uncapped sum and TotCreditiComputabili the sum of the
                ' capped yearly values.
                If creditiEventiParticolariCertificatiTotale(index) > 0.0 Then
                    DatiEcDettaglioCreditiCertificatiEvParticolariStruct.CleanData()
                    DatiEcDettaglioCreditiCertificatiEvParticolariStruct.IDTipoEventoParticolare = index
                    DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(index)
                    DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TotCreditiTotali = creditiEventiParticolariCertificatiTotale(index)
                    DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TotCreditiComputabili = creditiEventiParticolariTotale(index)
                    DatiEcDettaglioCreditiCertificatiEvParticolariStruct.TotCreditiObbligatori = creditiEventiParticolariObbligatoriTotale(index)
                    DatiEcDettaglioCreditiCertificatiEvParticolariStruct.flgTotali = True
                    p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DatiEcDettaglioCreditiCertificatiEvParticolariStruct)
                End If

            Next

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of the certified standard list for autocertified rows. The filters are the same
    ''' except that flgAutocertificato must be True, and the description layout, the computable rule
    ''' and the closing totals item, added only when something was listed, are also the same.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiInternal()

        Dim creditiTotali As Double
        Dim creditiComputabili As Double
        Dim creditiObbligatori As Double
        Dim DatiEcDettaglioCreditiAutocertificatiStruct As modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct

        Try
            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcDettaglioCreditiAutocertificati = Nothing : p_DatiEcDettaglioCreditiAutocertificati = New Collection

            'Inizializza l'oggetto che manterr traccia dei valori per ogni anno (gruppo)
            DatiEcDettaglioCreditiAutocertificatiStruct = New modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct
            DatiEcDettaglioCreditiAutocertificatiStruct.CleanData()

            'Inizializza le variabili riepilogative generali
            creditiTotali = 0.0
            creditiComputabili = 0.0
            creditiObbligatori = 0.0

            'Ciclo sul ResultSet dei Corsi risultato della query
            'Ciclo per ogni Corso
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccrediti.Rows()

                'Check se Data Evento diverso da Null 
                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso Not CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And Not IsDBNull(objDataRow("NumCrediti")) And _
                    (IsDBNull(objDataRow("flgMaster")) OrElse Not CBool(objDataRow("flgMaster"))) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) AndAlso CBool(objDataRow("flgAutocertificato")) Then

                    'Gestione Crediti diversi da Due Prov e Regionale
                    If IsDBNull(objDataRow("IDEvFormParticolare")) OrElse CInt(objDataRow("IDEvFormParticolare")) = 0 OrElse CInt(objDataRow("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                        DatiEcDettaglioCreditiAutocertificatiStruct.DataEvento = CDate(objDataRow("DataEvento"))

                        'Gestione Crediti Nazionale
                        DatiEcDettaglioCreditiAutocertificatiStruct.TipoEvento = NullToString(objDataRow("TipoEdizione"), "")
                        ' The E-Learning prefix rule matches the certified list. Here TipoEvento
                        ' is filled before the description is built.
                        If (Not IsDBNull(objDataRow("IDEvFormParticolare")) AndAlso CInt(objDataRow("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC) Then
                            DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = "(E-Learning) " & IIf(NullToString(objDataRow("CodiceAccreditamentoEventoCN"), "").Equals(""), "", objDataRow("CodiceAccreditamentoEventoCN").ToString & " - ").ToString
                        Else
                            DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = IIf(NullToString(objDataRow("CodiceAccreditamentoEventoCN"), "").Equals(""), "", objDataRow("CodiceAccreditamentoEventoCN").ToString & " - ").ToString
                        End If

                        Dim contCodici As New StringBuilder
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria"), "").Equals(""), "", (objDataRow("CodiceMateria").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria2"), "").Equals(""), "", (", " + objDataRow("CodiceMateria2").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria3"), "").Equals(""), "", (", " + objDataRow("CodiceMateria3").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria4"), "").Equals(""), "", (", " + objDataRow("CodiceMateria4").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria5"), "").Equals(""), "", (", " + objDataRow("CodiceMateria5").ToString)))

                        Dim contCodiciMEF As New System.Text.StringBuilder
                        contCodiciMEF.Append(IIf(NullToString(objDataRow("CodiciMateriaMEF"), "").Equals(""), "", (objDataRow("CodiciMateriaMEF").ToString)))


                        If (contCodici.Length = 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "")
                        ElseIf (contCodici.Length = 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie MEF: " & contCodiciMEF.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie CNDCEC: " & contCodici.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione & NullToString(objDataRow("TitoloEdizione"), "") & " (Codici materie CNDCEC: " & contCodici.ToString & " - Codici materie MEF: " & contCodiciMEF.ToString & ")"
                        End If

                        DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione = objDataRow("codTipoAbilitazione").ToString
                        DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione2 = objDataRow("codTipoAbilitazione2").ToString
                        DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione3 = objDataRow("codTipoAbilitazione3").ToString
                        DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione4 = objDataRow("codTipoAbilitazione4").ToString
                        DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione5 = objDataRow("codTipoAbilitazione5").ToString

                        If Not DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione.Equals("") Then DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione
                        If Not DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione2.Equals("") Then DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione2
                        If Not DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione3.Equals("") Then DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione3
                        If Not DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione4.Equals("") Then DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione4
                        If Not DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione5.Equals("") Then DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiStruct.codTipoAbilitazione5

                        DatiEcDettaglioCreditiAutocertificatiStruct.Crediti = CDbl(objDataRow("NumCrediti")) / 10
                        DatiEcDettaglioCreditiAutocertificatiStruct.flgCreditiObbligatori = CBool(objDataRow("flgCreditiSpecifici"))

                        'Popola a NULL i totali
                        DatiEcDettaglioCreditiAutocertificatiStruct.TotCreditiTotali = 0.0
                        DatiEcDettaglioCreditiAutocertificatiStruct.TotCreditiComputabili = 0.0
                        DatiEcDettaglioCreditiAutocertificatiStruct.TotCreditiObbligatori = 0.0
                        DatiEcDettaglioCreditiAutocertificatiStruct.flgTotali = False

                        p_DatiEcDettaglioCreditiAutocertificati.Add(DatiEcDettaglioCreditiAutocertificatiStruct)

                        DatiEcDettaglioCreditiAutocertificatiStruct.CleanData()

                        creditiTotali = creditiTotali + CDbl(objDataRow("NumCrediti")) / 10
                        ' The running totals follow the computable rule of the certified list,
                        ' including the "R" quality-code exception inside exemptions.
                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then
                            creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10
                        Else
                            'Se la persona non e esonerata si aggiungono i crediti
                            If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then
                                creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10
                            ElseIf objDataRow("CodQualitaEvForm").ToString.Equals("R") Then
                                creditiComputabili = creditiComputabili + CDbl(objDataRow("NumCrediti")) / 10
                            End If
                        End If

                        If CBool(objDataRow("flgCreditiSpecifici")) Then creditiObbligatori = creditiObbligatori + CDbl(objDataRow("NumCrediti")) / 10

                    End If

                End If

            Next 'objDataRow

            If creditiTotali > 0.0 Then
                DatiEcDettaglioCreditiAutocertificatiStruct.CleanData()
                DatiEcDettaglioCreditiAutocertificatiStruct.TotCreditiTotali = creditiTotali
                DatiEcDettaglioCreditiAutocertificatiStruct.TotCreditiComputabili = creditiComputabili
                DatiEcDettaglioCreditiAutocertificatiStruct.TotCreditiObbligatori = creditiObbligatori
                DatiEcDettaglioCreditiAutocertificatiStruct.flgTotali = True

                p_DatiEcDettaglioCreditiAutocertificati.Add(DatiEcDettaglioCreditiAutocertificatiStruct)
            End If

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Autocertified counterpart of the certified special-event list, with the same per-year
    ''' capping and the same per-type totals items. The description also appends every non-empty
    ''' AttPart field with its label, before the subject codes.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiEvParticolariInternal()

        Dim anno As Integer
        Dim creditiEventiParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariObbligatori(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariComputabili(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariTotale(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariObbligatoriTotale(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiEventiParticolariAutocertificatiTotale(cComputeCredits.numEvFormParticolari) As Double
        Dim DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct As modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct

        Try
            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = Nothing : p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection

            'Inizializza l'oggetto che manterr traccia dei valori per ogni anno (gruppo)
            DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct = New modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
            DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.CleanData()

            'Inizializza le variabili utilizzate nella gestione dei gruppi
            anno = -1

            'Resetta le variabili riepilogative 
            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
            Array.Clear(creditiEventiParticolariObbligatori, 0, creditiEventiParticolariObbligatori.Length)
            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)
            Array.Clear(creditiEventiParticolariTotale, 0, creditiEventiParticolariTotale.Length)
            Array.Clear(creditiEventiParticolariObbligatoriTotale, 0, creditiEventiParticolariObbligatoriTotale.Length)
            Array.Clear(creditiEventiParticolariAutocertificatiTotale, 0, creditiEventiParticolariAutocertificatiTotale.Length)

            'Loop su ogni Anno da esportare
            'Ciclo sul ResultSet dei Corsi risultato della query
            'Ciclo per ogni Corso
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccrediti.Rows()

                'Check se Data Evento diverso da Null 
                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso Not CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And Not IsDBNull(objDataRow("NumCrediti")) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) Then

                    'Check per l'avvio dei gruppi
                    If anno = -1 Then anno = CType(objDataRow("DataEvento"), DateTime).Year

                    'Gestione Crediti Aggiuntivi (vengono gestiti i crediti di evento particolare)
                    If (CBool(objDataRow("flgAutocertificato"))) AndAlso (Not IsDBNull(objDataRow("IDEvFormParticolare")) AndAlso CInt(objDataRow("IDEvFormParticolare")) > 0 AndAlso CInt(objDataRow("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC) Then

                        'Check per rottura di anno
                        If CType(objDataRow("DataEvento"), DateTime).Year <> anno Then

                            're-assizzia il max di crediti per evento particolare per ogni 3 o 5 anni 
                            'Cicla nell'Array dei crediti conteggiati per eventi particolari dell'Anno verificando 
                            'quanti di questi superano il tetto massimo. Aggiunge ai crediti computabili
                            '    il totale dei crediti valevoli
                            '    il totale dei crediti relativi agli eventi particolari o il tetto massimo
                            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                                ' Same year close as in the certified special list: the computable
                                ' slots are capped at the closing year's limit, the computable,
                                ' obligatory and raw figures are added to the period totals, and
                                ' the yearly arrays are reset.
                                If creditiEventiParticolariComputabili(index) > cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno) Then
                                    creditiEventiParticolariComputabili(index) = cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno)
                                End If
                            Next

                            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                                creditiEventiParticolariTotale(index) = creditiEventiParticolariTotale(index) + creditiEventiParticolariComputabili(index)
                            Next

                            For index As Integer = 1 To creditiEventiParticolariObbligatori.Length - 1
                                creditiEventiParticolariObbligatoriTotale(index) = creditiEventiParticolariObbligatoriTotale(index) + creditiEventiParticolariObbligatori(index)
                            Next

                            For index As Integer = 1 To creditiEventiParticolari.Length - 1
                                creditiEventiParticolariAutocertificatiTotale(index) = creditiEventiParticolariAutocertificatiTotale(index) + creditiEventiParticolari(index)
                            Next

                            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
                            Array.Clear(creditiEventiParticolariObbligatori, 0, creditiEventiParticolariObbligatori.Length)
                            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)

                        End If

                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.DataEvento = CDate(objDataRow("DataEvento"))
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CInt(objDataRow("IDEvFormParticolare")))
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.IDTipoEventoParticolare = CInt(objDataRow("IDEvFormParticolare"))
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = IIf(NullToString(objDataRow("CodiceAccreditamentoEventoCN"), "").Equals(""), "", objDataRow("CodiceAccreditamentoEventoCN").ToString & " - ").ToString

                        Dim contCodici As New System.Text.StringBuilder
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria"), "").Equals(""), "", (objDataRow("CodiceMateria").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria2"), "").Equals(""), "", (", " + objDataRow("CodiceMateria2").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria3"), "").Equals(""), "", (", " + objDataRow("CodiceMateria3").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria4"), "").Equals(""), "", (", " + objDataRow("CodiceMateria4").ToString)))
                        contCodici.Append(IIf(NullToString(objDataRow("CodiceMateria5"), "").Equals(""), "", (", " + objDataRow("CodiceMateria5").ToString)))

                        Dim contCodiciMEF As New System.Text.StringBuilder
                        contCodiciMEF.Append(IIf(NullToString(objDataRow("CodiciMateriaMEF"), "").Equals(""), "", (objDataRow("CodiciMateriaMEF").ToString)))


                        ' The title is followed by every non-empty AttPart field, each introduced
                        ' by " -  " and its label; NullToString makes null fields count as empty.
                        ' Example: with only AttPartCitta and AttPartEditore set, the text is the
                        ' title, then " -  Città: ..." and " -  Editore: ..." in that order.
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione _
                            & IIf(Not NullToString(objDataRow("TitoloEdizione"), "").Equals(""), NullToString(objDataRow("TitoloEdizione"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartCitta"), "").Equals(""), " -  Città: " & NullToString(objDataRow("AttPartCitta"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartSedeUnivIstTecnico"), "").Equals(""), " -  Sede Universitaria/Istituto Tecnico: " & NullToString(objDataRow("AttPartSedeUnivIstTecnico"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartCorsoUniversitario"), "").Equals(""), " -  Corso Universitario: " & NullToString(objDataRow("AttPartCorsoUniversitario"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartTipoIncaricoContratto"), "").Equals(""), " -  Tipo Incarico/Contratto: " & NullToString(objDataRow("AttPartTipoIncaricoContratto"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartEsameSostenuto"), "").Equals(""), " -  Esame Sostenuto: " & NullToString(objDataRow("AttPartEsameSostenuto"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartCFUConseguiti"), "").Equals(""), " -  CFU Conseguiti: " & NullToString(objDataRow("AttPartCFUConseguiti"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartCommissioneOrganismo"), "").Equals(""), " -  Commissione/Organismo: " & NullToString(objDataRow("AttPartCommissioneOrganismo"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartDataRiunione"), "").Equals(""), " -  Data Riunione: " & NullToString(objDataRow("AttPartDataRiunione"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartNomeRivista"), "").Equals(""), " -  Nome Rivista: " & NullToString(objDataRow("AttPartNomeRivista"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartTitoloPubblicazione"), "").Equals(""), " -  Titolo Pubblicazione: " & NullToString(objDataRow("AttPartTitoloPubblicazione"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartNomeCuratore"), "").Equals(""), " -  Nome Curatore: " & NullToString(objDataRow("AttPartNomeCuratore"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartEditore"), "").Equals(""), " -  Editore: " & NullToString(objDataRow("AttPartEditore"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartAnnoPubblicazione"), "").Equals(""), " -  Anno Pubblicazione: " & NullToString(objDataRow("AttPartAnnoPubblicazione"), ""), "").ToString _
                            & IIf(Not NullToString(objDataRow("AttPartNumCart1500Battute"), "").Equals(""), " -  Numero Cartelle da 1500 Battute: " & NullToString(objDataRow("AttPartNumCart1500Battute"), ""), "").ToString

                        ' The subject codes are added after the AttPart details rather than right
                        ' after the title. With no codes, the description stays as built.
                        If (contCodici.Length = 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione
                        ElseIf (contCodici.Length = 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione & " (Codici materie MEF: " + contCodiciMEF.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length = 0) Then
                            DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione & " (Codici materie CNDCEC: " & contCodici.ToString & ")"
                        ElseIf (contCodici.Length > 0 And contCodiciMEF.Length > 0) Then
                            DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione & " (Codici materie CNDCEC: " & contCodici.ToString & " - Codici materie MEF: " & contCodiciMEF.ToString & ")"
                        End If

                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione = objDataRow("codTipoAbilitazione").ToString
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione2 = objDataRow("codTipoAbilitazione2").ToString
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione3 = objDataRow("codTipoAbilitazione3").ToString
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione4 = objDataRow("codTipoAbilitazione4").ToString
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione5 = objDataRow("codTipoAbilitazione5").ToString

                        If Not DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione.Equals("") Then DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione
                        If Not DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione2.Equals("") Then DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione2
                        If Not DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione3.Equals("") Then DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione3
                        If Not DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione4.Equals("") Then DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione4
                        If Not DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione5.Equals("") Then DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Descrizione + vbNewLine + DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.codTipoAbilitazione5

                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.Crediti = CDbl(objDataRow("NumCrediti")) / 10
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.flgCreditiObbligatori = CBool(objDataRow("flgCreditiSpecifici"))

                        'Popola a NULL i totali
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TotCreditiTotali = 0.0
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TotCreditiComputabili = 0.0
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TotCreditiObbligatori = 0.0
                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.flgTotali = False

                        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct)

                        DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.CleanData()

                        ' Per-year accumulation follows the certified special list: raw credits
                        ' always, computable credits according to the option and exemptions,
                        ' obligatory credits when flgCreditiSpecifici is set.
                        creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolari(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10

                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then
                            creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                        Else
                            'Se la persona non e esonerata si aggiungono i crediti
                            If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then
                                creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariComputabili(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10
                            End If
                        End If

                        If CBool(objDataRow("flgCreditiSpecifici")) Then creditiEventiParticolariObbligatori(CInt(objDataRow("IDEvFormParticolare"))) = creditiEventiParticolariObbligatori(CInt(objDataRow("IDEvFormParticolare"))) + CDbl(objDataRow("NumCrediti")) / 10

                        'Aggiorna l'anno corrente
                        anno = CType(objDataRow("DataEvento"), DateTime).Year

                    End If

                End If 'Data Evento not null

            Next 'objDataRow

            'Cicla nell'Array dei crediti conteggiati per eventi particolari dell'Anno verificando 
            'quanti di questi superano il tetto massimo. Aggiunge ai crediti computabili
            '    il totale dei crediti valevoli
            '    il totale dei crediti relativi agli eventi particolari o il tetto massimo
            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                ' Closes the last year of autocertified special rows after the loop, with the same
                ' cap.
                If creditiEventiParticolariComputabili(index) > cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno) Then
                    creditiEventiParticolariComputabili(index) = cComputeCredits.GetLimiteCreditiEvFormParticolari(index, anno)
                End If
            Next

            For index As Integer = 1 To creditiEventiParticolariComputabili.Length - 1
                creditiEventiParticolariTotale(index) = creditiEventiParticolariTotale(index) + creditiEventiParticolariComputabili(index)
            Next

            For index As Integer = 1 To creditiEventiParticolariObbligatori.Length - 1
                creditiEventiParticolariObbligatoriTotale(index) = creditiEventiParticolariObbligatoriTotale(index) + creditiEventiParticolariObbligatori(index)
            Next

            For index As Integer = 1 To creditiEventiParticolari.Length - 1
                creditiEventiParticolariAutocertificatiTotale(index) = creditiEventiParticolariAutocertificatiTotale(index) + creditiEventiParticolari(index)
            Next

            'Resetta le variabili riepilogative 
            Array.Clear(creditiEventiParticolari, 0, creditiEventiParticolari.Length)
            Array.Clear(creditiEventiParticolariObbligatori, 0, creditiEventiParticolariObbligatori.Length)
            Array.Clear(creditiEventiParticolariComputabili, 0, creditiEventiParticolariComputabili.Length)

            'Aggiorna il DataSet per tutte le Attività ancora contenute nella Collection di appoggio
            For index As Integer = 1 To creditiEventiParticolari.Length - 1
                ' One totals item for each type whose raw autocertified total is above zero. The
                ' loop bound uses creditiEventiParticolari, whose length equals that of the totals
                ' array.
                If creditiEventiParticolariAutocertificatiTotale(index) > 0.0 Then
                    DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.CleanData()
                    DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.IDTipoEventoParticolare = index
                    DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(index)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TotCreditiTotali = creditiEventiParticolariAutocertificatiTotale(index)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TotCreditiComputabili = creditiEventiParticolariTotale(index)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.TotCreditiObbligatori = creditiEventiParticolariObbligatoriTotale(index)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct.flgTotali = True
                    p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct)
                End If

            Next

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Summarises master accreditations from TabellaAccreditiMaster. Consecutive qualifying rows
    ''' that share IDEvForm become one item, holding that event's date, edition type and title and
    ''' the sum of its credits; a grand-totals item follows. Only certified, approved rows with a
    ''' positive credit count, of standard or FAD-without-biometrics type, neither cancelled nor
    ''' disabled, count. Rows must be ordered by IDEvForm, or one event is split into several items.
    ''' Example: IDEvForm 7, 7, 9 with NumCrediti 20, 10, 15 give items of 3.0 and 1.5 and a total
    ''' of 4.5.
    ''' </summary>
    Private Sub DettaglioCreditiMaster()

        Dim IDForm As Integer
        Dim DataForm As Date
        Dim TipoForm As String
        Dim TitoloForm As String
        Dim creditiTotali As Double
        Dim creditiTotTotali As Double
        Dim creditiTotComputabili As Double
        Dim creditiTotObbligatori As Double
        Dim DatiEcDettaglioCreditiMasterStruct As modDataStructures.DatiEcDettaglioCreditiMasterStruct

        Try
            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcDettaglioCreditiMaster = Nothing : p_DatiEcDettaglioCreditiMaster = New Collection

            'Inizializza l'oggetto che manterr traccia dei valori per ogni anno (gruppo)
            DatiEcDettaglioCreditiMasterStruct = New modDataStructures.DatiEcDettaglioCreditiMasterStruct
            DatiEcDettaglioCreditiMasterStruct.CleanData()

            'Inizializza le variabili utilizzate nella gestione dei gruppi
            creditiTotali = 0.0
            creditiTotTotali = 0.0
            creditiTotComputabili = 0.0
            creditiTotObbligatori = 0.0
            TitoloForm = ""
            TipoForm = ""

            ' The first group is seeded from the first table row whether or not that row passes
            ' the filters. If it does not, its event details still label the first item, and a
            ' change of ID emits that item even if its sum is 0.
            If cComputeCredits.TabellaAccreditiMaster.Rows.Count > 0 Then
                IDForm = cComputeCredits.TabellaAccreditiMaster.Rows(0).Item("IDEvForm")
                DataForm = cComputeCredits.TabellaAccreditiMaster.Rows(0).Item("DataEvento")
                TipoForm = cComputeCredits.TabellaAccreditiMaster.Rows(0).Item("TipoEdizione")
                TitoloForm = cComputeCredits.TabellaAccreditiMaster.Rows(0).Item("TitoloEvForm")
            End If

            'Ciclo sul ResultSet dei Corsi risultato della query
            'Ciclo per ogni Corso
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccreditiMaster.Rows()

                'Check se Data Evento diverso da Null 
                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso Not CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And _
                    (Not IsDBNull(objDataRow("NumCrediti")) AndAlso CInt(objDataRow("NumCrediti")) > 0) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) AndAlso Not CBool(objDataRow("flgAutocertificato")) Then

                    'Gestione Crediti diversi da Due Prov e Regionale
                    If IsDBNull(objDataRow("IDEvFormParticolare")) OrElse CInt(objDataRow("IDEvFormParticolare")) = 0 OrElse CInt(objDataRow("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                        ' A change of IDEvForm closes the previous event: its item is added with
                        ' the running sum, and the group variables then take the current row's ID,
                        ' date, type and title.
                        If CInt(objDataRow("IDEvForm")) <> IDForm Then

                            DatiEcDettaglioCreditiMasterStruct.DataEvento = DataForm
                            DatiEcDettaglioCreditiMasterStruct.TipoEvento = TipoForm
                            DatiEcDettaglioCreditiMasterStruct.Descrizione = TitoloForm
                            DatiEcDettaglioCreditiMasterStruct.Crediti = creditiTotali

                            'Popola a NULL i totali
                            DatiEcDettaglioCreditiMasterStruct.TotCreditiTotali = 0.0
                            DatiEcDettaglioCreditiMasterStruct.TotCreditiComputabili = 0.0
                            DatiEcDettaglioCreditiMasterStruct.TotCreditiObbligatori = 0.0
                            DatiEcDettaglioCreditiMasterStruct.flgTotali = False

                            p_DatiEcDettaglioCreditiMaster.Add(DatiEcDettaglioCreditiMasterStruct)

                            creditiTotali = 0.0

                            DatiEcDettaglioCreditiMasterStruct.CleanData()

                            IDForm = CInt(objDataRow("IDEvForm"))
                            DataForm = CDate(objDataRow("DataEvento"))
                            TipoForm = CStr(objDataRow("TipoEdizione"))
                            TitoloForm = CStr(objDataRow("TitoloEvForm"))

                        End If

                        ' creditiTotTotali spans all events for the grand total, while
                        ' creditiTotali restarts for each event.
                        creditiTotTotali = creditiTotTotali + CDbl(objDataRow("NumCrediti")) / 10
                        creditiTotali = creditiTotali + CDbl(objDataRow("NumCrediti")) / 10

                        ' Computable credits for master accreditations: all rows when the option
                        ' is on; when it is off, only rows outside an exemption, with no
                        ' quality-code exception.
                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then
                            creditiTotComputabili = creditiTotComputabili + CDbl(objDataRow("NumCrediti")) / 10
                        Else
                            'Se la persona non e esonerata si aggiungono i crediti
                            If Not cComputeCredits.IsPersonExemptedForDate(CDate(objDataRow("DataEvento"))) Then
                                creditiTotComputabili = creditiTotComputabili + CDbl(objDataRow("NumCrediti")) / 10
                            End If
                        End If

                        If CBool(objDataRow("flgCreditiSpecifici")) Then creditiTotObbligatori = creditiTotObbligatori + CDbl(objDataRow("NumCrediti")) / 10
                    End If

                End If 'Data Evento not null

            Next 'objDataRow

            'Aggiorna il DataSet per tutte le Attività ancora contenute nella Collection di appoggio
            If creditiTotali > 0.0 Then

                ' The last event is added only when its sum is above zero. Events closed inside
                ' the loop are added regardless of their sum.
                DatiEcDettaglioCreditiMasterStruct.DataEvento = DataForm
                DatiEcDettaglioCreditiMasterStruct.TipoEvento = TipoForm
                DatiEcDettaglioCreditiMasterStruct.Descrizione = TitoloForm
                DatiEcDettaglioCreditiMasterStruct.Crediti = creditiTotali

                'Popola a NULL i totali
                DatiEcDettaglioCreditiMasterStruct.TotCreditiTotali = 0.0
                DatiEcDettaglioCreditiMasterStruct.TotCreditiComputabili = 0.0
                DatiEcDettaglioCreditiMasterStruct.TotCreditiObbligatori = 0.0
                DatiEcDettaglioCreditiMasterStruct.flgTotali = False

                p_DatiEcDettaglioCreditiMaster.Add(DatiEcDettaglioCreditiMasterStruct)

                creditiTotali = 0.0

                DatiEcDettaglioCreditiMasterStruct.CleanData()

            End If

            ' The grand-totals item holds only the totals, with flgTotali True, and is added
            ' whenever any master credit was counted.
            If creditiTotTotali > 0.0 Then
                DatiEcDettaglioCreditiMasterStruct.CleanData()
                DatiEcDettaglioCreditiMasterStruct.TotCreditiTotali = creditiTotTotali
                DatiEcDettaglioCreditiMasterStruct.TotCreditiComputabili = creditiTotComputabili
                DatiEcDettaglioCreditiMasterStruct.TotCreditiObbligatori = creditiTotObbligatori
                DatiEcDettaglioCreditiMasterStruct.flgTotali = True

                p_DatiEcDettaglioCreditiMaster.Add(DatiEcDettaglioCreditiMasterStruct)
            End If

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists cancelled accreditations, one item per row in table order, each with its cancellation
    ''' name. No totals item is added, and special-event rows appear alongside standard ones.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAnnullatiInternal()

        Dim DatiEcDettaglioCreditiAnnullatiStruct As modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct

        Try
            'Inizializza la Collection dei Dati ECConteggiAnnuali
            p_DatiEcDettaglioCreditiAnnullati = Nothing : p_DatiEcDettaglioCreditiAnnullati = New Collection

            'Inizializza l'oggetto che manterr traccia dei valori per ogni anno (gruppo)
            DatiEcDettaglioCreditiAnnullatiStruct = New modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct
            DatiEcDettaglioCreditiAnnullatiStruct.CleanData()

            'Ciclo sul ResultSet dei Corsi risultato della query
            'Ciclo per ogni Corso
            For Each objDataRow As DataRow In cComputeCredits.TabellaAccrediti.Rows()
                ' A row passes only with flgAnnullato True, the opposite of the test in the
                ' counting sections. Each accreditation therefore appears either here or in those
                ' sections, never in both. It also needs an event date, a positive credit count
                ' and an approval date, and must not be disabled.
                If (Not IsDBNull(objDataRow("DataEvento"))) And (Not IsDBNull(objDataRow("flgAnnullato")) AndAlso CBool(objDataRow("flgAnnullato"))) And _
                    (Not IsDBNull(objDataRow("flgDisabilitato")) AndAlso Not CBool(objDataRow("flgDisabilitato"))) And _
                    (Not IsDBNull(objDataRow("NumCrediti")) AndAlso CInt(objDataRow("NumCrediti")) > 0) And _
                    Not IsDBNull(objDataRow("DataApprovazione")) Then

                    DatiEcDettaglioCreditiAnnullatiStruct.DataEvento = CDate(objDataRow("DataEvento"))
                    DatiEcDettaglioCreditiAnnullatiStruct.TipoEvento = NullToString(objDataRow("TipoEdizione"), "")
                    DatiEcDettaglioCreditiAnnullatiStruct.TipoAnnullamento = NullToString(objDataRow("NomeAnnullamento"), "")
                    ' TitoloEdizione is read with CStr without a null test, so a cancelled row
                    ' with a null title raises InvalidCastException, which the Catch passes to the
                    ' caller. TipoEdizione and NomeAnnullamento go through NullToString, so they
                    ' may be null.
                    DatiEcDettaglioCreditiAnnullatiStruct.Descrizione = CStr(objDataRow("TitoloEdizione"))
                    DatiEcDettaglioCreditiAnnullatiStruct.Crediti = CDbl(objDataRow("NumCrediti")) / 10
                    DatiEcDettaglioCreditiAnnullatiStruct.flgCreditiObbligatori = CBool(objDataRow("flgCreditiSpecifici"))

                    p_DatiEcDettaglioCreditiAnnullati.Add(DatiEcDettaglioCreditiAnnullatiStruct)

                    DatiEcDettaglioCreditiAnnullatiStruct.CleanData()

                End If

            Next 'objDataRow

        Catch objException As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one exemption item for each calendar year of the engine's period, keyed by the year
    ''' string. Each item holds that year's exempted credits, its exempted obligatory credits and
    ''' the exemption description, so a period touching three calendar years gives three items even
    ''' when a year has no exemption.
    ''' </summary>
    Protected Overrides Sub ConteggiEsenzioniInternal()

        Dim DatiEcEsenzioniStruct As modDataStructures.DatiEcEsenzioniStruct
        Dim anno As Integer
        Dim descrizioneEsenzione As String

        Try
            'Inizializza la Collection che ospita i dati del Report
            p_DatiEsenzioni = Nothing : p_DatiEsenzioni = New Collection

            DatiEcEsenzioniStruct = New modDataStructures.DatiEcEsenzioniStruct
            DatiEcEsenzioniStruct.CleanData()

            ' The range runs from dateFrom.Year to dateTo.Year inclusive. If dateFrom falls in a
            ' later year than dateTo, the loop runs zero times and the collection stays empty.
            For anno = cComputeCredits.dateFrom.Year To cComputeCredits.dateTo.Year

                ' descrizioneEsenzione is reset to Nothing before each call, and whatever it holds
                ' after the call becomes the item's Descrizione.
                descrizioneEsenzione = Nothing
                DatiEcEsenzioniStruct.Periodo = anno.ToString
                DatiEcEsenzioniStruct.CreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(anno, descrizioneEsenzione)
                DatiEcEsenzioniStruct.CreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(anno)
                DatiEcEsenzioniStruct.Descrizione = descrizioneEsenzione

                ' Each pass of the For loop has a different year, so the Periodo key cannot repeat
                ' and Collection.Add cannot fail on a duplicate key here.
                p_DatiEsenzioni.Add(DatiEcEsenzioniStruct, DatiEcEsenzioniStruct.Periodo)

                DatiEcEsenzioniStruct.CleanData()

            Next

        Catch objException As Exception
            Throw
        End Try
    End Sub


End Class
