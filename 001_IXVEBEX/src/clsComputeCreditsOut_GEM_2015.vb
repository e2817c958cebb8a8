' Builds the GEM 2015 credits statement for one person and period. The constructor picks a
' compute-credits object through a factory, and every section method then walks that object's
' TabellaAccrediti rows to rebuild its own Collection of record structures. The Fill methods turn
' these collections into rows of the dsReportOut tables, and FlushAllDataDTableInternal writes
' them back through one data adapter per table. Certified and self-certified credits are kept
' apart. Credits of particular event types are summed per type and capped each year by
' GetLimiteCreditiEvFormParticolari before they count as computable. The print and web-export
' entry points record a ProcessiEC row at once and keep its id for the output.
Option Compare Text
Option Strict On


''' <summary>
''' Credits statement output (GEM 2015 version).
''' </summary>
''' <remarks>this subclass handles the "Credits" XML structure</remarks>
Public Class clsComputeCreditsOut_GEM_2015
    Inherits clsComputeCreditsOut

#Region "Global Variables"

    'oggetti di questa classe --> "data access" alla struttura dati SQL server 
    Private daReportOutDatiEcDettaglioCreditiMaster As OleDb.OleDbDataAdapter

    'XML --> oggetti che popolano il file XML
    Protected p_DatiEcDettaglioCreditiMaster As Collection
    Protected p_DatiEcDettaglioCreditiGradRevCont As Collection
    ''' <summary>
    ''' Exposes the master-credits collection, which the constructor creates empty before any
    ''' compute run.
    ''' </summary>
    Public ReadOnly Property DatiEcDettaglioCreditiMaster() As Collection
        Get
            Return p_DatiEcDettaglioCreditiMaster
        End Get
    End Property
    Public ReadOnly Property DatiEcDettaglioCreditiGradRevCont() As Collection
        Get
            Return p_DatiEcDettaglioCreditiGradRevCont
        End Get
    End Property
    'End of XML

#End Region

#Region "Costruttori e distruttori"

    ''' <summary>
    ''' Sets up the shared state that every section method reads: the main and temp-db connections,
    ''' the optional credits cache and rule id, and cComputeCredits. IDPersona, dateStart, dateStop
    ''' and askingForm are only handed to the factory. pIDVincoloGruppoAnni is stored on the compute
    ''' object for the verification rows.
    ''' </summary>
    Public Sub New(ByVal conn As OleDb.OleDbConnection, _
                   ByVal connTempDB As OleDb.OleDbConnection, _
                   ByVal IDPersona As Integer, _
                   ByVal dateStart As Date, _
                   ByVal dateStop As Date, _
                   ByVal pIDVincoloGruppoAnni As Integer, _
                   Optional ByVal askingForm As System.Windows.Forms.Form = Nothing, _
                   Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, _
                   Optional ByVal parIDRegolamento As Integer = 0)
        ' The base constructor runs with no arguments; the connection, cache and rule id are then
        ' set on inherited members because the factory call below reads them.
        MyBase.New()

        connection = conn
        p_connTempDB = connTempDB
        cacheCredits = parCacheCreditsData
        IDRegolamento = parIDRegolamento

        ' The concrete compute-credits object is chosen by the singleton factory from the order
        ' type code that FpcConfig reads on the same connection, so the counting rules behind
        ' every section depend on that setting; cacheCredits and IDRegolamento are passed here and
        ' must already be assigned.
        cComputeCredits = clsComputeCreditsCreator.Instance.CreateComputeCredits(FpcConfig.GetCodTipoOrdine(conn, False, Nothing), conn, IDPersona, dateStart, dateStop, askingForm, cacheCredits, IDRegolamento)
        ' The year-group id lives on the compute object, where FillVerificheInternal reads it back
        ' to load the periods it writes verification rows for.
        cComputeCredits.IDVingoloGruppoAnni = pIDVincoloGruppoAnni
        'alloco le liste e così le nuove collection sono subito pronte xchè nuove (serve un new ed un clear...
        'al prossimo refresh !!non devo gestire più i cReportData.DatiEc?.Clear
        p_DatiEcConteggiAnnuali = New Collection
        ' Each section collection starts empty so its property never returns Nothing, even before
        ' a compute run; each section method below also replaces its collection with a new one, so
        ' records from two runs never mix.
        p_DatiEcConteggiListaRiassuntiva = New Collection
        p_DatiEcDettaglioCreditiAnnullati = New Collection
        p_DatiEcDettaglioCreditiAutocertificati = New Collection
        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiCertificati = New Collection
        p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiMaster = New Collection
        p_DatiEsenzioni = New Collection

        ' Runs last among the setup steps, after cComputeCredits and all collections exist.
        InitSystemDataManagement()

        'sempre true, perchè il testo potrebbe essere modificato in questo punto
        p_ContinueToOuting = True

    End Sub

#End Region

#Region "Implementation of clsComputeCreditsOut methods (virtual and not)"
    ''' <summary>
    ''' Full compute run: the period total is computed first, then each section rebuilds its
    ''' collection, and the checks on the compute object run last, after every section.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal()

        Try
            cComputeCredits.ConteggioComplessivoPeriodo()

            'esegue i conteggi intermedi richiesti
            ConteggiAnnuali()
            ConteggiListaRiassuntiva()

            'dettaglio crediti certificati
            DettaglioCreditiCertificati()
            ' The call uses the spelling DettaglioCreditiCeritifcatiEvParticolari, while the
            ' override in this class is named DettaglioCreditiCertificatiEvParticolariInternal;
            ' searches for one name will not find the other.
            DettaglioCreditiCeritifcatiEvParticolari()
            'dettaglio crediti autocertificati
            DettaglioCreditiAutocertificati()
            DettaglioCreditiAutocertificatiEvParticolari()
            'dettaglio crediti annullati
            DettaglioCreditiAnnullati()
            'dettaglio crediti esentati
            ConteggiEsenzioni()
            'eseguo tutte le verifiche
            cComputeCredits.ConteggiVerifiche(-1)

        Catch ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace, so a
            ' failure in any step skips the remaining steps and reaches the caller unchanged; the
            ' same pattern is used by every method in this class.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Selective run: ECSection maps section names to flags. A missing key yields Nothing, which
    ''' CBool turns into False, so absent sections are skipped. ConteggioComplessivoPeriodo always
    ''' runs. Unlike the full run, the checks run before the detail sections here, and the summary
    ''' list is computed before the annual counts.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal(ByVal ECSection As Hashtable)
        Try
            cComputeCredits.ConteggioComplessivoPeriodo()

            'esegue i conteggi intermedi richiesti
            If CBool(ECSection("DatiEcConteggiListaRiassuntiva")) Then ConteggiListaRiassuntiva()
            If CBool(ECSection("DatiEcConteggiAnnuali")) Then ConteggiAnnuali()
            'dettaglio crediti esentati
            If CBool(ECSection("DatiEcEsenzioni")) Then ConteggiEsenzioni()
            'eseguo tutte le verifiche
            If CBool(ECSection("DatiEcVerifiche")) Then cComputeCredits.ConteggiVerifiche(-1)
            'dettaglio crediti certificati
            If CBool(ECSection("DatiEcDettaglioCreditiCertificati")) Then DettaglioCreditiCertificati()
            If CBool(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari")) Then DettaglioCreditiCeritifcatiEvParticolari()
            'dettaglio crediti autocertificati
            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificati")) Then DettaglioCreditiAutocertificati()
            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Then DettaglioCreditiAutocertificatiEvParticolari()
            'dettaglio crediti annullati
            If CBool(ECSection("DatiEcDettaglioCreditiAnnullati")) Then DettaglioCreditiAnnullati()

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Implementation of sub (not virtuals)"

#Region "Fill data table"

    ''' <summary>
    ''' Turns every computed section into rows of dsReportOut. Person data and the period total come
    ''' first and the verification rows last, so this matches a full compute run that produced every
    ''' collection.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal()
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Person data and the period total are always filled; every other table is filled only when
    ''' its ECSection flag is true. The keys are the same as in the selective compute run, so a
    ''' table is filled only from a section that the same table of flags asked to compute.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal(ByVal ECSection As Hashtable)
        Try
            FillPersonDataDTable()
            FillConteggioComplessivoPeriodoDataDtable()
            'riempie data table riassuntiva... 
            If CBool(ECSection("DatiEcConteggiListaRiassuntiva")) Then FillConteggiListaRiassuntivaDataDTable()
            'e poi tutto il dettaglio
            If CBool(ECSection("DatiEcConteggiAnnuali")) Then FillConteggiAnnualiDataDTable()
            'dettagli crediti esentati
            If CBool(ECSection("DatiEcEsenzioni")) Then FillConteggiEsenzioniDataDTable()
            If CBool(ECSection("DatiEcVerifiche")) Then FillVerifiche()
            'dettaglio crediti certificati
            If CBool(ECSection("DatiEcDettaglioCreditiCertificati")) Then FillDettaglioCreditiCertificatiDataDTable()
            If CBool(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari")) Then FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            'dettaglio crediti autocertificati
            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificati")) Then FillDettaglioCreditiAutocertificatiDataDTable()
            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Then FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            'dettaglio crediti annullati
            If CBool(ECSection("DatiEcDettaglioCreditiAnnullati")) Then FillDettaglioCreditiAnnullatiDataDTable()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one DatiEcVerifiche row for each single year of the year group selected by
    ''' IDVingoloGruppoAnni, then one row for the whole group. Values come straight from
    ''' cComputeCredits.DatiVerifiche rather than from a collection of this class. A period with no
    ''' entry there is still written, using the cleared structure's values, so the table always gets
    ''' one row per year plus the group row.
    ''' </summary>
    Protected Overrides Sub FillVerificheInternal()
        Dim dr As DataRow
        Dim dattmp As DatiEcVerificheStruct
        Dim periodi As clsVincoliGruppoPeriodi
        Try
            ' The year group is loaded from the database on each fill, using the id that the
            ' constructor stored on the compute object.
            periodi = New clsVincoliGruppoPeriodi(connection, cComputeCredits.IDVingoloGruppoAnni)
            For Each vincoloPeriodo As clsVincoliPeriodo In periodi.vincoliSingoloAnno
                ' Cleared before each lookup, so a year without verification data does not inherit
                ' the previous year's figures.
                dattmp.CleanData()
                ' DatiVerifiche is keyed by the year's ToString text, the same text written to
                ' Periodo, so the compute object and this method must format the year the same
                ' way.
                If cComputeCredits.DatiVerifiche.ContainsKey(vincoloPeriodo.Anno.ToString) Then dattmp = CType(cComputeCredits.DatiVerifiche(vincoloPeriodo.Anno.ToString), DatiEcVerificheStruct)

                ' NewRow only builds a detached row; the row joins the table at Rows.Add and
                ' reaches the database only when FlushAllDataDTableInternal updates
                ' DatiEcVerifiche.
                dr = dsReportOut.Tables("DatiEcVerifiche").NewRow()
                dr("IDEC") = IDEC
                dr("IDPersona") = cComputeCredits.IDPersonaReport
                dr("Periodo") = vincoloPeriodo.Anno.ToString
                dr("DescEsentato") = dattmp.DescEsentato
                dr("ConteggioCreditiTotali") = dattmp.ConteggioCreditiTotali
                dr("ConteggioCreditiComputabili") = dattmp.ConteggioCreditiComputabili
                dr("ConteggioCreditiCertificati") = dattmp.ConteggioCreditiCertificati
                dr("ConteggioCreditiAutocertificati") = dattmp.ConteggioCreditiAutocertificati
                dr("ConteggioCreditiObbligatori") = dattmp.ConteggioCreditiObbligatori
                dr("ConteggioCreditiEsentati") = dattmp.ConteggioCreditiEsentati
                dr("flgCreditiComputabiliOk") = dattmp.flgCreditiComputabiliOk
                dr("flgCreditiObbligatoriOk") = dattmp.flgCreditiObbligatoriOk
                dr("flgPeriodoOk") = dattmp.flgPeriodoOk
                dr("flgVerificaComplessivaOk") = dattmp.flgVerificaComplessivaOk
                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(dr)

                ' fix memory leaks 
                ' completa il riempimento del record
                ' aggiunge il record al datatable
                dr = Nothing
            Next
            ' After the single years, the aggregate row for the whole group is built the same way,
            ' keyed and labelled by periodi.Descrizione instead of a year.
            dattmp.CleanData()
            If cComputeCredits.DatiVerifiche.ContainsKey(periodi.Descrizione) Then dattmp = CType(cComputeCredits.DatiVerifiche(periodi.Descrizione), DatiEcVerificheStruct)
            dr = dsReportOut.Tables("DatiEcVerifiche").NewRow()
            dr("IDEC") = IDEC
            dr("IDPersona") = cComputeCredits.IDPersonaReport
            dr("Periodo") = periodi.Descrizione
            dr("DescEsentato") = dattmp.DescEsentato
            dr("ConteggioCreditiTotali") = dattmp.ConteggioCreditiTotali
            dr("ConteggioCreditiComputabili") = dattmp.ConteggioCreditiComputabili
            dr("ConteggioCreditiCertificati") = dattmp.ConteggioCreditiCertificati
            dr("ConteggioCreditiAutocertificati") = dattmp.ConteggioCreditiAutocertificati
            dr("ConteggioCreditiObbligatori") = dattmp.ConteggioCreditiObbligatori
            dr("ConteggioCreditiEsentati") = dattmp.ConteggioCreditiEsentati
            dr("flgCreditiComputabiliOk") = dattmp.flgCreditiComputabiliOk
            dr("flgCreditiObbligatoriOk") = dattmp.flgCreditiObbligatoriOk
            dr("flgPeriodoOk") = dattmp.flgPeriodoOk
            dr("flgVerificaComplessivaOk") = dattmp.flgVerificaComplessivaOk
            dsReportOut.Tables("DatiEcVerifiche").Rows.Add(dr)
            ' fix memory leaks 
            ' completa il riempimento del record
            ' aggiunge il record al datatable
            dr = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Writes the pending rows of each report table through its own adapter, one Update per table,
    ''' in the order listed. ProcessiEC is not written here; the CreateProcess methods update it as
    ''' soon as they add a row.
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

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When IDProcess is -1, a new ProcessiEC row is built, saved at once, and its id is returned
    ''' through the ByRef parameter. Any other value is taken as an existing process and used as it
    ''' is. Either way, the id ends up in p_IDOutputProcess.
    ''' </summary>
    Protected Overrides Sub CreateProcessForPrintInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer)
        Try
            If IDProcess = -1 Then
                Dim nrow As DataRow = dsReportOut.Tables("ProcessiEC").NewRow
                nrow("Descrizione") = description 'PROCESS_STARTED
                nrow("TipoProcesso") = processType
                ' flgTerminato starts False; nothing in this class sets it to True.
                nrow("flgTerminato") = False
                nrow("DataIns") = Date.Now
                ' The statement period is read back from the compute object, not from the
                ' constructor arguments.
                nrow("ECperiodoDataDa") = cComputeCredits.dateFrom
                nrow("ECperiodoDataA") = cComputeCredits.dateTo
                ' Each double quote in the client town is doubled, so " becomes "". The footer
                ' text is then the town, a comma and today's date with day number, full month name
                ' and four-digit year in the current culture.
                nrow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") + ", " + Now.ToString("d MMMM yyyy")
                nrow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                ' The order title gets the same quote doubling as the town.
                nrow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                dsReportOut.Tables("ProcessiEC").Rows.Add(nrow)
                ' The row is written at once, and GetPrintProcessID is called only after this
                ' Update, when the new row already exists in the database.
                Me.daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")
                IDProcess = GetPrintProcessID()
                ' fix memory leaks:rilascio il record
                ' aggiunge il record al datatable e si salva il processo nella tabelle dei report prodotti
                nrow = Nothing
            End If

            ' Assigned even when no row was created, so a caller can continue an existing process
            ' by passing its id.
            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the print variant, with the publication period id and name also stored; when
    ''' the caller omits them, they are -1 and Nothing.
    ''' </summary>
    Protected Overrides Sub CreateProcessForExportToWebInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)
        Try
            If IDProcess = -1 Then
                Dim nrow As DataRow = dsReportOut.Tables("ProcessiEC").NewRow
                nrow("Descrizione") = description 'PROCESS_STARTED
                nrow("TipoProcesso") = processType
                nrow("flgTerminato") = False
                nrow("DataIns") = Date.Now
                nrow("ECperiodoDataDa") = cComputeCredits.dateFrom
                nrow("ECperiodoDataA") = cComputeCredits.dateTo
                nrow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") + ", " + Now.ToString("d MMMM yyyy")
                nrow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                nrow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                ' Both publication fields are written only on a new process row; when an existing
                ' IDProcess is passed, they are ignored.
                nrow("ECIDPeriodoPubblicazione") = IDPeriodoPubblicazione
                nrow("ECNomePeriodoPubblicazione") = NomePeriodoPubblicazione
                dsReportOut.Tables("ProcessiEC").Rows.Add(nrow)
                Me.daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")
                IDProcess = GetPrintProcessID()
                ' fix memory leaks:rilascio il record
                ' aggiunge il record al datatable e si salva il processo nella tabelle dei report prodotti
                nrow = Nothing
            End If

            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one DatiEcConteggiAnnualiStruct per calendar year of qualifying credits, keyed in the
    ''' collection by the year text. Rows are taken in TabellaAccrediti order, and a year is closed
    ''' when the DataEvento year changes, so the rows must arrive grouped by year. A year that came
    ''' back later would be added a second time under the same key, which Collection.Add rejects
    ''' with an exception.
    ''' </summary>
    Protected Overrides Sub ConteggiAnnualiInternal()
        Dim periodoCorrente As Integer
        Dim creditiComputabiliAnnuali As Double
        Dim creditiComputabiliAnnualiEvParticolari As Double
        ' Indexes 1 to numEvFormParticolari hold the current year's credits for each particular
        ' event type. Index 0 is never used, because rows with id 0 or no id count as ordinary
        ' credits. An id above numEvFormParticolari would fall outside the array.
        Dim creditiComputabiliPerTipoEvento(cComputeCredits.numEvFormParticolari) As Double
        Dim x As Integer

        Dim dati As DatiEcConteggiAnnualiStruct

        Try
            'eseguo l'azzeramento della classe xCsharp...
            p_DatiEcConteggiAnnuali = Nothing

            'svuoto la collection per contenere i nuovi dati...
            p_DatiEcConteggiAnnuali = New Collection()

            'definisco e pulisco l'oggetto (una volta sola)
            dati = New DatiEcConteggiAnnualiStruct
            dati.CleanData()

            ' -1 means no qualifying row has been seen yet.
            periodoCorrente = -1
            creditiComputabiliAnnuali = 0
            creditiComputabiliAnnualiEvParticolari = 0
            Array.Clear(creditiComputabiliPerTipoEvento, 0, creditiComputabiliPerTipoEvento.Length)

            'il ciclo elabora per gruppi di anno (stile break)
            For Each row As DataRow In cComputeCredits.TabellaAccrediti.Rows 'Rows = ordinate per data evento

                'i seguenti campi DEVONO essere gestiti dalla query!
                If Not IsDBNull(row("DataEvento")) And (Not IsDBNull(row("flgAnnullato")) AndAlso Not CBool(row("flgAnnullato"))) And (Not IsDBNull(row("flgDisabilitato")) AndAlso Not CBool(row("flgDisabilitato"))) And Not IsDBNull(row("NumCrediti")) And Not IsDBNull(row("DataApprovazione")) Then

                    'setto la prma volta... è uguale... in effetti!?!?
                    If periodoCorrente = -1 Then
                        ' Only the filter above decides which rows count: event date, NumCrediti
                        ' and DataApprovazione must be present, and both flags must be present and
                        ' false. Each flag test uses AndAlso, so CBool never sees DBNull, while
                        ' the outer And still evaluates every group.
                        periodoCorrente = CDate(row("DataEvento")).Year
                    End If

                    'break on year old style...
                    If CDate(row("DataEvento")).Year <> periodoCorrente Then

                        'ho cambiato anno..prima di passare ad azzerare tutto, inserisco
                        'il record nella lista (se c'era qualcosa...)
                        'methodo inglobato nel looping....

                        'alla fine di tutto... cacolo l'esonero ... 
                        For x = 1 To creditiComputabiliPerTipoEvento.Length - 1
                            ' Closing a year: each particular type counts only up to its limit.
                            ' For example, if the limit for type 1 is 5 and type 1 rows bring 3
                            ' and 4 credits, 5 is added rather than 7; ordinary credits are then
                            ' added in full.
                            creditiComputabiliAnnualiEvParticolari += CDbl(IIf(creditiComputabiliPerTipoEvento(x) > cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), creditiComputabiliPerTipoEvento(x)))
                        Next

                        'a questo punto procedo con il conteggio totale...
                        dati.ConteggioCreditiComputabili = creditiComputabiliAnnualiEvParticolari + creditiComputabiliAnnuali

                        ' Exempted credits come from the compute object for the closing year and
                        ' are stored next to the counts. They are not subtracted: this method
                        ' never checks IsPersonExemptedForYear.
                        dati.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(periodoCorrente, Nothing)
                        p_DatiEcConteggiAnnuali.Add(dati, dati.Anno)

                        'reioizializzo i dati 
                        dati.CleanData()
                        creditiComputabiliAnnuali = 0
                        creditiComputabiliAnnualiEvParticolari = 0
                        Array.Clear(creditiComputabiliPerTipoEvento, 0, creditiComputabiliPerTipoEvento.Length)
                        ' The new year starts with the row that caused the break; that row is then
                        ' counted below in the new year's totals.
                        periodoCorrente = CDate(row("DataEvento")).Year

                    End If

                    'carico l'anno corrente 
                    If dati.Anno = Nothing Then dati.Anno = CDate(row("DataEvento")).Year.ToString

                    ' NumCrediti is kept in tenths, so a stored 15 adds 1.5 credits; every sum in
                    ' this class uses the same division by 10.
                    dati.ConteggioCreditiTotali += CDbl(row("NumCrediti")) / 10

                    ' flgCreditiSpecifici, flgAutocertificato and codTipoAbilitazione are not
                    ' checked by the filter, so CBool here needs a non-null flag on every
                    ' qualifying row. Obligatory credits are a subset of the total.
                    If CBool(row("flgCreditiSpecifici")) Then
                        dati.ConteggioCreditiObbligatori += CDbl(row("NumCrediti")) / 10
                    End If

                    'aggiungi i crediti di eventi particolari a sè, se ce ne sono per questa riga
                    If Not IsDBNull(row("IDEvFormParticolare")) AndAlso CInt(row("IDEvFormParticolare")) > 0 Then
                        ' Particular-type credits wait in their type's bucket and reach the
                        ' computable figure only through the capping at year end.
                        creditiComputabiliPerTipoEvento(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                    End If

                    ' Rows with no type id or id 0 are ordinary credits and count in full toward
                    ' the computable figure.
                    If IsDBNull(row("IDEvFormParticolare")) OrElse CInt(row("IDEvFormParticolare")) = 0 Then
                        creditiComputabiliAnnuali += CDbl(row("NumCrediti")) / 10
                    End If

                    ' Every qualifying row adds to exactly one of the certified and self-certified
                    ' counts, so the two together equal ConteggioCreditiTotali.
                    If Not CBool(row("flgAutocertificato")) Then dati.ConteggioCreditiCertificati += CDbl(row("NumCrediti")) / 10
                    If CBool(row("flgAutocertificato")) Then dati.ConteggioCreditiAutocertificati += CDbl(row("NumCrediti")) / 10

                End If

            Next

            'dopo l'uscita dal looping inserisco l'ultimo record
            ' ATTENZIONE...qui dovrebbe entrare sempre!

            For x = 1 To creditiComputabiliPerTipoEvento.Length - 1
                ' The last year is closed here with the same capping, because inside the loop a
                ' year is closed only when a later one begins.
                creditiComputabiliAnnualiEvParticolari += CDbl(IIf(creditiComputabiliPerTipoEvento(x) > cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), creditiComputabiliPerTipoEvento(x)))
            Next

            'a questo punto procedo con il conteggio totale...
            dati.ConteggioCreditiComputabili = creditiComputabiliAnnualiEvParticolari + creditiComputabiliAnnuali

            'alla fine si inserisce l'ultimo record..
            If periodoCorrente > 0 Then
                ' When no row qualified, periodoCorrente is still -1 and the exemption lookup is
                ' skipped, but the Add below still stores a record with the cleared values.
                dati.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(periodoCorrente, Nothing)
            End If
            p_DatiEcConteggiAnnuali.Add(dati, dati.Anno)

            'reioizializzo i dati 
            dati.CleanData()
            creditiComputabiliAnnuali = 0
            creditiComputabiliAnnualiEvParticolari = 0
            Array.Clear(creditiComputabiliPerTipoEvento, 0, creditiComputabiliPerTipoEvento.Length)


            'riazzero la struttura a livello globale, per andare in output
            dati = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the summary list. For each year there is one "Partecipazione ad Eventi" record for
    ''' ordinary credits, written only if there were any, followed by one record for each particular
    ''' type that had credits, in type id order. Records are added without a key, so a year that
    ''' repeats does not fail. ConteggioCreditiTotali holds all credits. ConteggioCreditiComputabili
    ''' holds only credits of years in which the person is not exempted, capped per type for
    ''' particular events.
    ''' </summary>
    Protected Overrides Sub ConteggiListaRiassuntivaInternal()
        Dim periodoCorrente As Integer
        Dim creditiComputabiliAnnuali As Double
        Dim creditiComputabiliAnnualiGrezziNonEsentati As Double
        Dim creditiCertificati As Double
        Dim creditiAutocertificati As Double
        Dim creditiObbligatori As Double
        ' These are the year buckets for each type: all credits, non-exempt credits (the ones
        ' capped), certified, self-certified and obligatory. Index 0 is unused, as in the annual
        ' counts.
        Dim creditiComputabiliPerTipoEvento(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiGrezziPerTipoEvento(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiCertificatiPerTipoEvento(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiAutocertificatiPerTipoEvento(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiObbligatoriPerTipoEvento(cComputeCredits.numEvFormParticolari) As Double

        Dim dati As DatiEcConteggiListaRiassuntivaStruct
        Try

            p_DatiEcConteggiListaRiassuntiva = Nothing
            p_DatiEcConteggiListaRiassuntiva = New Collection()

            'definisco e pulisco l'oggetto (una volta sola)
            dati = New DatiEcConteggiListaRiassuntivaStruct
            dati.CleanData()

            ' The first qualifying row sets the year, so that row never triggers a break.
            periodoCorrente = -1
            creditiComputabiliAnnuali = 0
            creditiComputabiliAnnualiGrezziNonEsentati = 0
            creditiCertificati = 0
            creditiAutocertificati = 0
            creditiObbligatori = 0
            Array.Clear(creditiComputabiliPerTipoEvento, 0, creditiComputabiliPerTipoEvento.Length)
            Array.Clear(creditiGrezziPerTipoEvento, 0, creditiGrezziPerTipoEvento.Length)
            Array.Clear(creditiCertificatiPerTipoEvento, 0, creditiCertificatiPerTipoEvento.Length)
            Array.Clear(creditiAutocertificatiPerTipoEvento, 0, creditiAutocertificatiPerTipoEvento.Length)
            Array.Clear(creditiObbligatoriPerTipoEvento, 0, creditiObbligatoriPerTipoEvento.Length)

            'il ciclo elabora per periodi (stile break)
            For Each row As DataRow In cComputeCredits.TabellaAccrediti.Rows
                'i seguenti campi DEVONO essere gestiti dalla query!
                If Not IsDBNull(row("DataEvento")) And (Not IsDBNull(row("flgAnnullato")) AndAlso Not CBool(row("flgAnnullato"))) And (Not IsDBNull(row("flgDisabilitato")) AndAlso Not CBool(row("flgDisabilitato"))) And Not IsDBNull(row("NumCrediti")) And Not IsDBNull(row("DataApprovazione")) Then

                    'initialize first year only...
                    If periodoCorrente = -1 Then periodoCorrente = CDate(row("DataEvento")).Year

                    'il primo test scatta sempre, perchè nel primo evento 
                    'le due date (del break e dell'evento) coincidono
                    If CDate(row("DataEvento")).Year <> periodoCorrente Then

                        'ho cambiato anno 
                        'se creditiComputabiliAnnuali è a zero, non stampo niente
                        'nella lista riassuntiva verra esposta solamente la riga per tipo di evento con tuttu il totale finale
                        If creditiComputabiliAnnuali > 0 Then

                            'ho cambiato anno ed avevo conteggiato qualcosa...quindi inserisco il valore riassuntivo 
                            dati.Anno = periodoCorrente.ToString
                            dati.Descrizione = "Partecipazione ad Eventi"
                            dati.ConteggioCreditiTotali = creditiComputabiliAnnuali
                            ' Ordinary computable credits are not capped; the only rule is that
                            ' rows from exempt years are left out.
                            dati.ConteggioCreditiComputabili = creditiComputabiliAnnualiGrezziNonEsentati
                            dati.ConteggioCreditiCertificati = creditiCertificati
                            dati.ConteggioCreditiAutocertificati = creditiAutocertificati
                            dati.ConteggioCreditiObbligatori = creditiObbligatori
                            p_DatiEcConteggiListaRiassuntiva.Add(dati)

                            'reioizializzo i dati
                            dati.cleanData()
                            creditiComputabiliAnnuali = 0
                            creditiComputabiliAnnualiGrezziNonEsentati = 0
                            creditiCertificati = 0
                            creditiAutocertificati = 0
                            creditiObbligatori = 0
                        End If

                        'lascio invariato rispetto a 2011, ma dopo il conteggio totale inserisco la riga per gli eventi con parametri
                        For x As Integer = 1 To creditiComputabiliPerTipoEvento.Length - 1
                            ' Each type with credits in the closing year gets its own record. The
                            ' record is cleared first so that no field from an earlier record
                            ' carries over.
                            If creditiComputabiliPerTipoEvento(x) > 0 Then
                                dati.cleanData()
                                dati.Anno = periodoCorrente.ToString
                                dati.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(x)
                                dati.ConteggioCreditiTotali = creditiComputabiliPerTipoEvento(x)
                                ' For example, type 2 with 8 credits in non-exempt years and a
                                ' limit of 5 shows 5 computable against 8 total. If all of the
                                ' type's credits fall in an exempt year, the raw bucket is 0, and
                                ' so is the computable value.
                                dati.ConteggioCreditiComputabili = CDbl(IIf(creditiGrezziPerTipoEvento(x) > cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), creditiGrezziPerTipoEvento(x)))
                                dati.ConteggioCreditiCertificati = creditiCertificatiPerTipoEvento(x)
                                dati.ConteggioCreditiAutocertificati = creditiAutocertificatiPerTipoEvento(x)
                                dati.ConteggioCreditiObbligatori = creditiObbligatoriPerTipoEvento(x)
                                p_DatiEcConteggiListaRiassuntiva.Add(dati)
                            End If
                        Next
                        'reioizializzo i dati
                        Array.Clear(creditiComputabiliPerTipoEvento, 0, creditiComputabiliPerTipoEvento.Length)
                        ' All per-type buckets are cleared, so each year's cap applies to that
                        ' year alone.
                        Array.Clear(creditiGrezziPerTipoEvento, 0, creditiGrezziPerTipoEvento.Length)
                        Array.Clear(creditiCertificatiPerTipoEvento, 0, creditiCertificatiPerTipoEvento.Length)
                        Array.Clear(creditiAutocertificatiPerTipoEvento, 0, creditiAutocertificatiPerTipoEvento.Length)
                        Array.Clear(creditiObbligatoriPerTipoEvento, 0, creditiObbligatoriPerTipoEvento.Length)

                    End If

                    ' A positive type id sends the row to the per-type buckets, and any other id
                    ' to the ordinary sums; each row lands in exactly one of the two.
                    If Not IsDBNull(row("IDEvFormParticolare")) AndAlso CInt(row("IDEvFormParticolare")) > 0 Then
                        'sono nel caso di eventi con parametri
                        creditiComputabiliPerTipoEvento(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        If CBool(row("flgAutocertificato")) Then
                            creditiAutocertificatiPerTipoEvento(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        Else
                            creditiCertificatiPerTipoEvento(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        End If
                        ' Exemption is checked for each row by the year of its event, so credits
                        ' from an exempt year still show in the totals but not in the computable
                        ' figure.
                        If Not cComputeCredits.IsPersonExemptedForYear(CDate(row("DataEvento")).Year) Then creditiGrezziPerTipoEvento(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        If CBool(row("flgCreditiSpecifici")) Then creditiObbligatoriPerTipoEvento(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                    Else
                        creditiComputabiliAnnuali += CDbl(row("NumCrediti")) / 10
                        If CBool(row("flgAutocertificato")) Then
                            creditiAutocertificati += CDbl(row("NumCrediti")) / 10
                        Else
                            creditiCertificati += CDbl(row("NumCrediti")) / 10
                        End If
                        If Not cComputeCredits.IsPersonExemptedForYear(CDate(row("DataEvento")).Year) Then creditiComputabiliAnnualiGrezziNonEsentati += CDbl(row("NumCrediti")) / 10
                        If CBool(row("flgCreditiSpecifici")) Then creditiObbligatori += CDbl(row("NumCrediti")) / 10
                    End If

                    ' Set on every qualifying row; since the break above fires only on a change,
                    ' this matches setting it at the break.
                    periodoCorrente = CDate(row("DataEvento")).Year

                End If

            Next

            'dopo l'uscita dal looping inserisco l'ultimo record 
            'la cosa si ripete tale e quale sopra

            If creditiComputabiliAnnuali > 0 Then

                'avevo conteggiato qualcosa...quindi inserisco il valore riassuntivo 
                dati.Anno = periodoCorrente.ToString
                ' The last year is written out the same way as at a break; when no row qualified,
                ' every sum is zero and nothing is added.
                dati.Descrizione = "Partecipazione ad Eventi"
                dati.ConteggioCreditiTotali = creditiComputabiliAnnuali
                dati.ConteggioCreditiComputabili = creditiComputabiliAnnualiGrezziNonEsentati
                dati.ConteggioCreditiCertificati = creditiCertificati
                dati.ConteggioCreditiAutocertificati = creditiAutocertificati
                dati.ConteggioCreditiObbligatori = creditiObbligatori
                p_DatiEcConteggiListaRiassuntiva.Add(dati)

                'reioizializzo i dati
                dati.cleanData()
                creditiComputabiliAnnuali = 0
                creditiComputabiliAnnualiGrezziNonEsentati = 0
                creditiCertificati = 0
                creditiAutocertificati = 0
                creditiObbligatori = 0
            End If

            'inserisco le righe per gli eventi con parametri -- "replicare" anche per le precedenti versioni
            For x As Integer = 1 To creditiComputabiliPerTipoEvento.Length - 1
                ' periodoCorrente here is the year of the last qualifying row, or -1 if there was
                ' none, in which case no bucket is positive.
                If creditiComputabiliPerTipoEvento(x) > 0 Then
                    dati.cleanData()
                    dati.Anno = periodoCorrente.ToString
                    dati.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(x)
                    dati.ConteggioCreditiTotali = creditiComputabiliPerTipoEvento(x)
                    dati.ConteggioCreditiComputabili = CDbl(IIf(creditiGrezziPerTipoEvento(x) > cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(x, -1), creditiGrezziPerTipoEvento(x)))
                    dati.ConteggioCreditiCertificati = creditiCertificatiPerTipoEvento(x)
                    dati.ConteggioCreditiAutocertificati = creditiAutocertificatiPerTipoEvento(x)
                    dati.ConteggioCreditiObbligatori = creditiObbligatoriPerTipoEvento(x)
                    p_DatiEcConteggiListaRiassuntiva.Add(dati)
                End If
            Next
            'reioizializzo i dati
            Array.Clear(creditiComputabiliPerTipoEvento, 0, creditiComputabiliPerTipoEvento.Length)
            Array.Clear(creditiGrezziPerTipoEvento, 0, creditiGrezziPerTipoEvento.Length)
            Array.Clear(creditiCertificatiPerTipoEvento, 0, creditiCertificatiPerTipoEvento.Length)
            Array.Clear(creditiAutocertificatiPerTipoEvento, 0, creditiAutocertificatiPerTipoEvento.Length)
            Array.Clear(creditiObbligatoriPerTipoEvento, 0, creditiObbligatoriPerTipoEvento.Length)

            'riazzero la struttura a livello globale, per andare in output
            dati = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists every certified, ordinary, non-master credit row, then adds one totals record with
    ''' flgTotali True. The totals cover the whole period rather than single years. The computable
    ''' total leaves out years in which the person is exempted, and no cap applies.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiInternal()
        Dim totCreditiTotali As Double, totCreditiComputabili As Double, totCreditiObbligatori As Double
        Dim dati As DatiEcDettaglioCreditiCertificatiStruct

        Try

            p_DatiEcDettaglioCreditiCertificati = Nothing
            p_DatiEcDettaglioCreditiCertificati = New Collection()

            'definisco e pulisco l'oggetto (una volta sola)
            dati = New DatiEcDettaglioCreditiCertificatiStruct
            dati.CleanData()

            totCreditiTotali = 0
            totCreditiComputabili = 0
            totCreditiObbligatori = 0


            For Each row As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' AndAlso binds more loosely than And, so flgAutocertificato is read only after
                ' all the And terms are true. A null flgMaster counts as not master.
                If Not IsDBNull(row("DataEvento")) And (Not IsDBNull(row("flgAnnullato")) AndAlso Not CBool(row("flgAnnullato"))) And (Not IsDBNull(row("flgDisabilitato")) AndAlso Not CBool(row("flgDisabilitato"))) And Not IsDBNull(row("NumCrediti")) And (IsDBNull(row("flgMaster")) OrElse Not CBool(row("flgMaster"))) And Not IsDBNull(row("DataApprovazione")) AndAlso Not CBool(row("flgAutocertificato")) Then
                    ' inizializzo il record con i dati del crediti gia dichiarati

                    If IsDBNull(row("IDEvFormParticolare")) OrElse CInt(row("IDEvFormParticolare")) = 0 Then
                        ' Detail records carry zeros in the total fields and flgTotali False,
                        ' which tells them apart from the single totals record at the end.
                        dati.DataEvento = CDate(row("DataEvento"))
                        dati.Descrizione = NullToString(row("TitoloEdizione"), "")
                        dati.TipoEvento = NullToString(row("TipoEdizione"), "")
                        dati.Crediti = CDbl(row("NumCrediti")) / 10
                        dati.flgCreditiObbligatori = CBool(row("flgCreditiSpecifici"))
                        ' codTipoAbilitazione is taken with ToString, so a DBNull value becomes
                        ' empty text instead of raising an error.
                        dati.codTipoAbilitazione = row("codTipoAbilitazione").ToString
                        dati.TotCreditiTotali = 0
                        dati.TotCreditiComputabili = 0
                        dati.TotCreditiObbligatori = 0
                        dati.flgTotali = False

                        ' completa il riempimento del record
                        ' aggiunge il record al datatable
                        p_DatiEcDettaglioCreditiCertificati.Add(dati)
                        ' The same structure is cleared and filled again for the next row.
                        dati.CleanData()

                        ' For example, rows of 20 and 15 in a non-exempt year and 10 in an exempt
                        ' year give a total of 4.5, a computable total of 3.5, and an obligatory
                        ' total from the flagged rows only.
                        totCreditiTotali += CDbl(row("NumCrediti")) / 10
                        If Not cComputeCredits.IsPersonExemptedForYear(CDate(row("DataEvento")).Year) Then totCreditiComputabili += CDbl(row("NumCrediti")) / 10
                        If CBool(row("flgCreditiSpecifici")) Then totCreditiObbligatori += CDbl(row("NumCrediti")) / 10
                    End If

                End If
            Next

            'dopo l'uscita dal looping inserisco l'ultimo record 
            If totCreditiTotali > 0 Then
                ' Written only when at least one credit was listed, so an empty section has no
                ' totals record.
                dati.CleanData()
                dati.TotCreditiTotali = totCreditiTotali
                dati.TotCreditiComputabili = totCreditiComputabili
                dati.TotCreditiObbligatori = totCreditiObbligatori
                dati.flgTotali = True
                p_DatiEcDettaglioCreditiCertificati.Add(dati)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists the certified rows of particular event types one by one, then adds one totals record
    ''' per type. During the loop, per-year buckets per type are moved into period sums whenever the
    ''' event year changes, and the non-exempt part is capped at the type's limit first. The totals
    ''' records show raw credits, capped computable credits summed over the years, and obligatory
    ''' credits.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiEvParticolariInternal()
        Dim periodoCorrente As Integer
        ' totCreditiTotali, crediti and creditiObbligatori are cleared at each year change.
        ' totCreditiComputabili, creditiCertificati and totCreditiObbligatori keep growing over
        ' the whole period.
        Dim totCreditiTotali(cComputeCredits.numEvFormParticolari) As Double
        Dim totCreditiComputabili(cComputeCredits.numEvFormParticolari) As Double
        Dim totCreditiObbligatori(cComputeCredits.numEvFormParticolari) As Double
        Dim crediti(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiCertificati(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiObbligatori(cComputeCredits.numEvFormParticolari) As Double
        Dim i As Integer
        Dim dati As DatiEcDettaglioCreditiCertificatiEvParticolariStruct

        Try

            p_DatiEcDettaglioCreditiCertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection()

            'definisco e pulisco l'oggetto (una volta sola)
            dati = New DatiEcDettaglioCreditiCertificatiEvParticolariStruct
            dati.CleanData()

            periodoCorrente = -1
            Array.Clear(crediti, 0, crediti.Length)
            Array.Clear(creditiCertificati, 0, creditiCertificati.Length)
            Array.Clear(totCreditiTotali, 0, totCreditiTotali.Length)
            Array.Clear(totCreditiComputabili, 0, totCreditiComputabili.Length)
            Array.Clear(creditiObbligatori, 0, creditiObbligatori.Length)
            Array.Clear(totCreditiObbligatori, 0, totCreditiObbligatori.Length)

            'il ciclo elabora per periodi (stile break)
            For Each row As DataRow In cComputeCredits.TabellaAccrediti.Rows

                If Not IsDBNull(row("DataEvento")) And (Not IsDBNull(row("flgAnnullato")) AndAlso Not CBool(row("flgAnnullato"))) And (Not IsDBNull(row("flgDisabilitato")) AndAlso Not CBool(row("flgDisabilitato"))) And Not IsDBNull(row("NumCrediti")) And Not IsDBNull(row("DataApprovazione")) Then

                    'setto solo la prima volta
                    If periodoCorrente = -1 Then
                        ' The year is seeded by the first row that passes the general filter,
                        ' which need not be a certified particular-type row. The first row handled
                        ' below may then cause a break on empty buckets, which adds nothing.
                        periodoCorrente = CDate(row("DataEvento")).Year
                    End If

                    ' Only certified rows with a positive type id are listed and counted here, and
                    ' periodoCorrente advances only on such rows.
                    If Not CBool(row("flgAutocertificato")) AndAlso Not IsDBNull(row("IDEvFormParticolare")) AndAlso CInt(row("IDEvFormParticolare")) > 0 Then

                        'ho cambiato anno (la prima volta scatta subito... perchè è uguale...
                        If CDate(row("DataEvento")).Year <> periodoCorrente Then

                            'azzero eventuali crediti oltre il limite massimo (trasferisco gli eventuali eccessi dell'anno nella tabella >= cComputeCredits.numEvFormParticolari)
                            For i = 1 To totCreditiTotali.Length - 1
                                ' For example, type 1 with a limit of 5 and 6 non-exempt credits
                                ' in the closing year adds 5 to its computable total. A later year
                                ' with 3 credits adds 3, giving 8 computable against 9 raw.
                                If totCreditiTotali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then totCreditiTotali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
                            Next
                            For i = 1 To totCreditiTotali.Length - 1
                                totCreditiComputabili(i) += totCreditiTotali(i)
                            Next
                            For i = 1 To creditiObbligatori.Length - 1
                                totCreditiObbligatori(i) += creditiObbligatori(i)
                            Next
                            For i = 1 To crediti.Length - 1
                                creditiCertificati(i) += crediti(i)
                            Next
                            ' Only the year buckets are cleared; the period sums keep growing
                            ' across breaks.
                            Array.Clear(crediti, 0, crediti.Length)
                            Array.Clear(creditiObbligatori, 0, creditiObbligatori.Length)
                            Array.Clear(totCreditiTotali, 0, totCreditiTotali.Length)

                        End If

                        dati.DataEvento = CDate(row("DataEvento"))
                        ' Detail records carry both the type's description and its id, so the
                        ' output can group them under the matching totals record.
                        dati.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CInt(row("IDEvFormParticolare")))
                        dati.IDTipoEventoParticolare = CInt(row("IDEvFormParticolare"))
                        dati.Descrizione = NullToString(row("TitoloEdizione"), "")
                        dati.Crediti = CDbl(row("NumCrediti")) / 10
                        dati.flgCreditiObbligatori = CBool(row("flgCreditiSpecifici"))
                        dati.codTipoAbilitazione = row("codTipoAbilitazione").ToString
                        dati.TotCreditiTotali = 0
                        dati.TotCreditiComputabili = 0
                        dati.TotCreditiObbligatori = 0
                        dati.flgTotali = False
                        ' completa il riempimento del record
                        ' aggiunge il record al datatable
                        p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(dati)
                        dati.CleanData()

                        'totalizzo i crediti per tipo evento... (la condizione successiva gestisce il caso particoare
                        'in cui gli esercizi previsti non prevedano alcun limite di crediti totali (cioè verifiche 
                        '"riconduzioni ad anni"
                        crediti(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        ' Credits from an exempt year stay in the raw bucket but never reach the
                        ' capped computable bucket.
                        If Not cComputeCredits.IsPersonExemptedForYear(CDate(row("DataEvento")).Year) Then
                            totCreditiTotali(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        End If
                        If CBool(row("flgCreditiSpecifici")) Then creditiObbligatori(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        periodoCorrente = CDate(row("DataEvento")).Year

                    End If
                End If

            Next
            'dopo l'uscita dal looping inserisco l'ultimo record 
            'la cosa si ripete tale e quale sopra

            'azzero eventuali crediti oltre il limite massimo (trasferisco gli eventuali eccessi dell'anno nella tabella >= cComputeCredits.numEvFormParticolari)
            For i = 1 To totCreditiTotali.Length - 1
                ' The final year is closed here, because inside the loop a year is closed only
                ' when a later one appears.
                If totCreditiTotali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then totCreditiTotali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
            Next
            For i = 1 To totCreditiTotali.Length - 1
                totCreditiComputabili(i) += totCreditiTotali(i)
            Next
            For i = 1 To creditiObbligatori.Length - 1
                totCreditiObbligatori(i) += creditiObbligatori(i)
            Next
            For i = 1 To crediti.Length - 1
                creditiCertificati(i) += crediti(i)
            Next
            Array.Clear(crediti, 0, crediti.Length)
            Array.Clear(creditiObbligatori, 0, creditiObbligatori.Length)
            Array.Clear(totCreditiTotali, 0, totCreditiTotali.Length)

            'fine looping..
            'cablati i totali per tipo evento
            For i = 1 To creditiCertificati.Length - 1
                ' A type gets a totals record when its raw period sum is positive, even if every
                ' credit came from an exempt year and the computable value is 0. Totals records
                ' follow all detail records, in type id order.
                If creditiCertificati(i) > 0 Then
                    dati.CleanData()
                    dati.IDTipoEventoParticolare = i
                    dati.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    dati.TotCreditiTotali = creditiCertificati(i)
                    dati.TotCreditiComputabili = totCreditiComputabili(i)
                    dati.TotCreditiObbligatori = totCreditiObbligatori(i)
                    dati.flgTotali = True
                    p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(dati)
                End If

            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the certified detail list for self-certified, ordinary, non-master rows: one record
    ''' per row and one totals record for the period. Exempt years are left out of the computable
    ''' total, and no cap applies.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiInternal()
        Dim totCreditiTotali As Double, totCreditiComputabili As Double, totCreditiObbligatori As Double
        Dim dati As DatiEcDettaglioCreditiAutocertificatiStruct

        Try

            p_DatiEcDettaglioCreditiAutocertificati = Nothing
            p_DatiEcDettaglioCreditiAutocertificati = New Collection()

            'definisco e pulisco l'oggetto (una volta sola)
            dati = New DatiEcDettaglioCreditiAutocertificatiStruct
            dati.CleanData()

            totCreditiTotali = 0
            totCreditiComputabili = 0
            totCreditiObbligatori = 0

            For Each row As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If Not IsDBNull(row("DataEvento")) And (Not IsDBNull(row("flgAnnullato")) AndAlso Not CBool(row("flgAnnullato"))) And (Not IsDBNull(row("flgDisabilitato")) AndAlso Not CBool(row("flgDisabilitato"))) And Not IsDBNull(row("NumCrediti")) And (IsDBNull(row("flgMaster")) OrElse Not CBool(row("flgMaster"))) And Not IsDBNull(row("DataApprovazione")) AndAlso CBool(row("flgAutocertificato")) Then
                    ' inizializzo il record con i dati del crediti gia dichiarati
                    If IsDBNull(row("IDEvFormParticolare")) OrElse CInt(row("IDEvFormParticolare")) = 0 Then

                        dati.DataEvento = CDate(row("DataEvento"))
                        dati.TipoEvento = NullToString(row("TipoEdizione"), "")
                        dati.Descrizione = NullToString(row("TitoloEdizione"), "")

                        dati.Crediti = CDbl(row("NumCrediti")) / 10
                        dati.flgCreditiObbligatori = CBool(row("flgCreditiSpecifici"))
                        dati.codTipoAbilitazione = row("codTipoAbilitazione").ToString
                        dati.TotCreditiTotali = 0
                        dati.TotCreditiComputabili = 0
                        dati.TotCreditiObbligatori = 0
                        dati.flgTotali = False
                        ' completa il riempimento del record
                        ' aggiunge il record al datatable
                        p_DatiEcDettaglioCreditiAutocertificati.Add(dati)
                        dati.CleanData()

                        ' The three totals follow the same rules as in the certified list: all
                        ' credits, credits of non-exempt years, and flagged obligatory credits.
                        totCreditiTotali += CDbl(row("NumCrediti")) / 10
                        If Not cComputeCredits.IsPersonExemptedForYear(CDate(row("DataEvento")).Year) Then totCreditiComputabili += CDbl(row("NumCrediti")) / 10
                        If CBool(row("flgCreditiSpecifici")) Then totCreditiObbligatori += CDbl(row("NumCrediti")) / 10
                    End If


                End If
            Next
            'dopo l'uscita dal looping inserisco l'ultimo record 
            If totCreditiTotali > 0 Then
                dati.CleanData()
                dati.TotCreditiTotali = totCreditiTotali
                dati.TotCreditiComputabili = totCreditiComputabili
                dati.TotCreditiObbligatori = totCreditiObbligatori
                dati.flgTotali = True
                p_DatiEcDettaglioCreditiAutocertificati.Add(dati)
            End If


        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Works like the certified particular-type list, but for self-certified rows, with the same
    ''' yearly capping and final per-type totals. Here creditiGrezzi is the raw year bucket, and
    ''' creditiComputabili sums raw credits over the period and feeds TotCreditiTotali. Each detail
    ''' record also gets a longer description built from the activity fields of the row.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiEvParticolariInternal()
        Dim periodoCorrente As Integer
        Dim totCreditiTotali(cComputeCredits.numEvFormParticolari) As Double
        Dim totCreditiComputabili(cComputeCredits.numEvFormParticolari) As Double
        Dim totCreditiObbligatori(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiComputabili(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiGrezzi(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiObbligatori(cComputeCredits.numEvFormParticolari) As Double
        Dim i As Integer
        Dim dati As DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct

        Try

            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection()

            'definisco e pulisco l'oggetto (una volta sola)
            dati = New DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
            dati.CleanData()

            periodoCorrente = -1
            Array.Clear(creditiGrezzi, 0, creditiGrezzi.Length)
            Array.Clear(creditiComputabili, 0, creditiComputabili.Length)
            Array.Clear(totCreditiTotali, 0, totCreditiTotali.Length)
            Array.Clear(totCreditiComputabili, 0, totCreditiComputabili.Length)
            Array.Clear(creditiObbligatori, 0, creditiObbligatori.Length)
            Array.Clear(totCreditiObbligatori, 0, totCreditiObbligatori.Length)

            'il ciclo elabora per periodi (stile break)
            For Each row As DataRow In cComputeCredits.TabellaAccrediti.Rows

                If Not IsDBNull(row("DataEvento")) And (Not IsDBNull(row("flgAnnullato")) AndAlso Not CBool(row("flgAnnullato"))) And (Not IsDBNull(row("flgDisabilitato")) AndAlso Not CBool(row("flgDisabilitato"))) And Not IsDBNull(row("NumCrediti")) And Not IsDBNull(row("DataApprovazione")) Then

                    'setto solo la prima volta
                    If periodoCorrente = -1 Then
                        periodoCorrente = CDate(row("DataEvento")).Year
                    End If

                    ' Only self-certified rows with a positive type id take part, while the year
                    ' seed above comes from any row that passed the general filter.
                    If CBool(row("flgAutocertificato")) AndAlso Not IsDBNull(row("IDEvFormParticolare")) AndAlso CInt(row("IDEvFormParticolare")) > 0 Then

                        'ho cambiato anno (la prima volta scatta subito... perchè è uguale...
                        If CDate(row("DataEvento")).Year <> periodoCorrente Then

                            'azzero eventuali crediti oltre il limite massimo (trasferisco gli eventuali eccessi dell'anno nella tabella <= cComputeCredits.numEvFormParticolari
                            For i = 1 To totCreditiTotali.Length - 1
                                ' Same cap as in the certified list: the non-exempt credits of the
                                ' closing year count only up to the type's limit.
                                If totCreditiTotali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then totCreditiTotali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
                            Next
                            For i = 1 To totCreditiTotali.Length - 1
                                totCreditiComputabili(i) += totCreditiTotali(i)
                            Next
                            For i = 1 To creditiObbligatori.Length - 1
                                totCreditiObbligatori(i) += creditiObbligatori(i)
                            Next
                            For i = 1 To creditiGrezzi.Length - 1
                                ' The year's raw credits move into the period sum that later
                                ' becomes TotCreditiTotali.
                                creditiComputabili(i) += creditiGrezzi(i)
                            Next
                            Array.Clear(creditiGrezzi, 0, creditiGrezzi.Length)
                            Array.Clear(creditiObbligatori, 0, creditiObbligatori.Length)
                            Array.Clear(totCreditiTotali, 0, totCreditiTotali.Length)

                        End If

                        dati.DataEvento = CDate(row("DataEvento"))
                        'modifica del 21/04/2014
                        dati.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CInt(row("IDEvFormParticolare")))
                        dati.IDTipoEventoParticolare = CInt(row("IDEvFormParticolare"))
                        ' Subject codes are joined in column order, and each code after the first
                        ' is prefixed with ", " when present.
                        Dim materiaArray As New System.Text.StringBuilder
                        materiaArray.Append(IIf(NullToString(row("CodiceMateria"), "").Equals(""), "", row("CodiceMateria").ToString()))
                        materiaArray.Append(IIf(NullToString(row("CodiceMateria2"), "").Equals(""), "", ", " + row("CodiceMateria2").ToString()))
                        materiaArray.Append(IIf(NullToString(row("CodiceMateria3"), "").Equals(""), "", ", " + row("CodiceMateria3").ToString()))
                        materiaArray.Append(IIf(NullToString(row("CodiceMateria4"), "").Equals(""), "", ", " + row("CodiceMateria4").ToString()))
                        materiaArray.Append(IIf(NullToString(row("CodiceMateria5"), "").Equals(""), "", ", " + row("CodiceMateria5").ToString()))
                        ' The description starts with the edition title and adds a " -  Label:
                        ' value" part for each non-empty activity field, in the fixed order below;
                        ' empty fields add nothing. For example, title T, city C and subject codes
                        ' A and B give "T -  Città: C (Codici materie: A, B)".
                        dati.Descrizione = IIf(Not NullToString(row("TitoloEdizione"), "").Equals(""), NullToString(row("TitoloEdizione"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartCitta"), "").Equals(""), " -  Città: " + NullToString(row("AttPartCitta"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartSedeUnivIstTecnico"), "").Equals(""), " -  Sede Universitaria/Istituto Tecnico: " + NullToString(row("AttPartSedeUnivIstTecnico"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartCorsoUniversitario"), "").Equals(""), " -  Corso Universitario: " + NullToString(row("AttPartCorsoUniversitario"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartTipoIncaricoContratto"), "").Equals(""), " -  Tipo Incarico/Contratto: " + NullToString(row("AttPartTipoIncaricoContratto"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartEsameSostenuto"), "").Equals(""), " -  Esame Sostenuto: " + NullToString(row("AttPartEsameSostenuto"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartCFUConseguiti"), "").Equals(""), " -  CFU Conseguiti: " + NullToString(row("AttPartCFUConseguiti"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartCommissioneOrganismo"), "").Equals(""), " -  Commissione/Organismo: " + NullToString(row("AttPartCommissioneOrganismo"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartDataRiunione"), "").Equals(""), " -  Data Riunione: " + NullToString(row("AttPartDataRiunione"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartNomeRivista"), "").Equals(""), " -  Nome Rivista: " + NullToString(row("AttPartNomeRivista"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartTitoloPubblicazione"), "").Equals(""), " -  Titolo Pubblicazione: " + NullToString(row("AttPartTitoloPubblicazione"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartNomeCuratore"), "").Equals(""), " -  Nome Curatore: " + NullToString(row("AttPartNomeCuratore"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartEditore"), "").Equals(""), " -  Editore: " + NullToString(row("AttPartEditore"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartAnnoPubblicazione"), "").Equals(""), " -  Anno Pubblicazione: " + NullToString(row("AttPartAnnoPubblicazione"), ""), "").ToString() + _
                        IIf(Not NullToString(row("AttPartNumCart1500Battute"), "").Equals(""), " -  Numero Cartelle da 1500 Battute: " + NullToString(row("AttPartNumCart1500Battute"), ""), "").ToString()
                        ' The subject list is added in parentheses only when at least one code was
                        ' present.
                        If materiaArray.Length > 0 Then
                            dati.Descrizione = dati.Descrizione + " (Codici materie: " + materiaArray.ToString + ")"
                        End If

                        dati.Crediti = CDbl(row("NumCrediti")) / 10
                        dati.flgCreditiObbligatori = CBool(row("flgCreditiSpecifici"))
                        dati.codTipoAbilitazione = row("codTipoAbilitazione").ToString
                        dati.TotCreditiTotali = 0
                        dati.TotCreditiComputabili = 0
                        dati.TotCreditiObbligatori = 0
                        dati.flgTotali = False
                        ' completa il riempimento del record
                        ' aggiunge il record al datatable
                        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(dati)
                        dati.CleanData()

                        'totalizzo i crediti per tipo evento... (la condizione successiva gestisce il caso particoare
                        'in cui gli esercizi previsti non prevedano alcun limite di crediti totali (cioè verifiche 
                        '"riconduzioni ad anni"
                        creditiGrezzi(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        ' As in the certified list, exempt-year credits are kept in the raw
                        ' buckets only.
                        If Not cComputeCredits.IsPersonExemptedForYear(CDate(row("DataEvento")).Year) Then
                            totCreditiTotali(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        End If
                        If CBool(row("flgCreditiSpecifici")) Then creditiObbligatori(CInt(row("IDEvFormParticolare"))) += CDbl(row("NumCrediti")) / 10
                        periodoCorrente = CDate(row("DataEvento")).Year

                    End If
                End If

            Next
            'dopo l'uscita dal looping inserisco l'ultimo record 
            'la cosa si ripete tale e quale sopra

            'azzero eventuali crediti oltre il limite massimo (trasferisco gli eventuali eccessi dell'anno nella tabella <= cComputeCredits.numEvFormParticolari
            For i = 1 To totCreditiTotali.Length - 1
                ' The last year is capped and moved into the period sums here, as no later year
                ' triggers it inside the loop.
                If totCreditiTotali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then totCreditiTotali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
            Next
            For i = 1 To totCreditiTotali.Length - 1
                totCreditiComputabili(i) += totCreditiTotali(i)
            Next
            For i = 1 To creditiObbligatori.Length - 1
                totCreditiObbligatori(i) += creditiObbligatori(i)
            Next
            For i = 1 To creditiGrezzi.Length - 1
                creditiComputabili(i) += creditiGrezzi(i)
            Next
            Array.Clear(creditiGrezzi, 0, creditiGrezzi.Length)
            Array.Clear(creditiObbligatori, 0, creditiObbligatori.Length)
            Array.Clear(totCreditiTotali, 0, totCreditiTotali.Length)

            'fine looping..
            'cablati i totali per tipo evento
            For i = 1 To creditiGrezzi.Length - 1
                ' The test uses the period raw sum, not the capped figure, so a type whose credits
                ' all fall in exempt years still gets a totals record with zero computable.
                If creditiComputabili(i) > 0 Then
                    dati.CleanData()
                    dati.IDTipoEventoParticolare = i
                    dati.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    dati.TotCreditiTotali = creditiComputabili(i)
                    dati.TotCreditiComputabili = totCreditiComputabili(i)
                    dati.TotCreditiObbligatori = totCreditiObbligatori(i)
                    dati.flgTotali = True
                    p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(dati)
                End If

            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Lists every cancelled row that is approved and not disabled, whatever its certification,
    ''' master flag or event type. No totals record is added and no year grouping applies.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAnnullatiInternal()
        Dim dati As DatiEcDettaglioCreditiAnnullatiStruct

        Try

            p_DatiEcDettaglioCreditiAnnullati = Nothing
            p_DatiEcDettaglioCreditiAnnullati = New Collection()

            'definisco e pulisco l'oggetto (una volta sola)
            dati = New DatiEcDettaglioCreditiAnnullatiStruct
            dati.CleanData()

            For Each row As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' Here flgAnnullato must be present and true, the reverse of the filter used by
                ' the other sections.
                If Not IsDBNull(row("DataEvento")) And (Not IsDBNull(row("flgAnnullato")) AndAlso CBool(row("flgAnnullato"))) And (Not IsDBNull(row("flgDisabilitato")) AndAlso Not CBool(row("flgDisabilitato"))) And Not IsDBNull(row("NumCrediti")) And Not IsDBNull(row("DataApprovazione")) Then

                    dati.DataEvento = CDate(row("DataEvento"))
                    dati.TipoEvento = NullToString(row("TipoEdizione"), "")
                    dati.TipoAnnullamento = NullToString(row("NomeAnnullamento"), "")
                    ' As in the other sections, a null TitoloEdizione becomes an empty string.
                    dati.Descrizione = NullToString(row("TitoloEdizione"), "")
                    dati.Crediti = CDbl(row("NumCrediti")) / 10
                    dati.flgCreditiObbligatori = CBool(row("flgCreditiSpecifici"))

                    ' completa il riempimento del record
                    ' aggiunge il record al datatable
                    p_DatiEcDettaglioCreditiAnnullati.Add(dati)
                    ' Cleared after the Add, so the next cancelled row starts from empty values.
                    dati.CleanData()
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one exemption record for each calendar year from the compute object's start year to its
    ''' end year, inclusive, even years with no credit rows. Records are keyed by the year text. A
    ''' period within one year gives one record, and a period touching three calendar years gives
    ''' three.
    ''' </summary>
    Protected Overrides Sub ConteggiEsenzioniInternal()
        Dim periodo As Integer
        Dim dati As DatiEcEsenzioniStruct

        'definisco e pulisco l'oggetto
        Dim strCrditiEsentati As String

        Try
            'svuoto la collection per contenere i nuovi dati...
            p_DatiEsenzioni = Nothing
            p_DatiEsenzioni = New Collection()

            dati = New DatiEcEsenzioniStruct
            dati.CleanData()

            'il ciclo elabora per periodi
            For periodo = cComputeCredits.dateFrom.Year To cComputeCredits.dateTo.Year
                'esegui i conteggi dell'esonero per questo anno
                strCrditiEsentati = Nothing
                ' strCrditiEsentati is reset before each call and copied into Descrizione after
                ' it, so each year's description comes from that year's call.
                dati.Periodo = periodo.ToString
                dati.CreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(periodo, strCrditiEsentati)
                ' Obligatory exempted credits come from a separate per-year call, apart from the
                ' total exempted credits above.
                dati.CreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(periodo)
                dati.Descrizione = strCrditiEsentati
                p_DatiEsenzioni.Add(dati, dati.Periodo)
                ' Cleared after the Add, so the next year starts from empty values.
                dati.cleanData()
            Next periodo

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
