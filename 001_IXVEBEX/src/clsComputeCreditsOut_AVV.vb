' Builds the data for one person's credit statement (EC) over a date range, as a specialisation of
' clsComputeCreditsOut. The constructor decides through p_ContinueToOuting whether output should
' go ahead, creates the shared cComputeCredits calculator and empties every section collection.
' Output then passes through three overridden stages. First, the calculation methods turn the rows
' of cComputeCredits.TabellaAccrediti into structures held in the p_DatiEc collections. Next, the
' Fill methods populate the dsReportOut tables, and FlushAllDataDTableInternal writes those tables
' back through their data adapters. A print or web-export process row in ProcessiEC is created
' only when the caller passes -1 and is otherwise reused. Every calculation divides NumCrediti by
' 10.
Option Compare Text

Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Statement builder for a single person. Every calculation reads the accreditation rows held by
''' cComputeCredits and fills one collection per statement section. Credits of particular event
''' types (IDEvFormParticolare &gt; 0) are kept apart from ordinary ones, and their computable
''' amount is capped per year by GetLimiteCreditiEvFormParticolari.
''' </summary>
Public Class clsComputeCreditsOut_AVV
    Inherits clsComputeCreditsOut

    ''' <summary>
    ''' Stores both connections and the optional cache, then decides p_ContinueToOuting from the
    ''' person's first enrolment date. It then asks clsComputeCreditsCreator for the calculator that
    ''' matches the order type read from configuration, and hands it the year-group constraint ID.
    ''' askingForm and parCacheCreditsData may be Nothing and are passed straight on to the factory.
    ''' The collections are created before InitSystemDataManagement, so every section exists and is
    ''' empty even if it is never computed.
    ''' </summary>
    Public Sub New(ByVal conn As OleDb.OleDbConnection, ByVal connTempDB As OleDb.OleDbConnection, _
                   ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date, _
                   ByVal pIDVincoloGruppoAnni As Integer, Optional ByVal askingForm As Form = Nothing, _
                   Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing)

        Me.connection = conn
        Me.p_connTempDB = connTempDB
        Me.cacheCredits = parCacheCreditsData

        Dim DataPrimaIscrizioneProfPrat As Object

        ' Under Option Compare Text, the comparisons with "PI" and "TI" ignore case. Each state
        ' reads a different first-enrolment date. When the first lookup yields DBNull or Nothing,
        ' the same lookup is repeated with False as its third argument. Any other state leaves the
        ' date as DBNull, which turns output off below.
        If DataUtils.GetPersonState(IDPersona, Me.connection) = "PI" Then

            DataPrimaIscrizioneProfPrat = DataUtils.GetDataPrimaIscrizioneProfessionista(IDPersona, Me.connection)

            If IsDBNull(DataPrimaIscrizioneProfPrat) Or IsNothing(DataPrimaIscrizioneProfPrat) Then
                DataPrimaIscrizioneProfPrat = DataUtils.GetDataPrimaIscrizioneProfessionista(IDPersona, Me.connection, False)
            End If
        ElseIf DataUtils.GetPersonState(IDPersona, Me.connection) = "TI" Then

            DataPrimaIscrizioneProfPrat = DataUtils.GetDataPrimaIscrizionePraticante(IDPersona, Me.connection)

            If IsDBNull(DataPrimaIscrizioneProfPrat) Or IsNothing(DataPrimaIscrizioneProfPrat) Then
                DataPrimaIscrizioneProfPrat = DataUtils.GetDataPrimaIscrizionePraticante(IDPersona, Me.connection, False)
            End If
        Else
            DataPrimaIscrizioneProfPrat = DBNull.Value
        End If

        ' Without a date, p_ContinueToOuting is False. With VerificaFineGruppoPeriodi off, output
        ' always continues. With it on, output continues only when IsAFineTriennio accepts the
        ' value that GetAnniIscrizione_AVV returns for the computed start year and dateStop.Year.
        If IsDBNull(DataPrimaIscrizioneProfPrat) Or IsNothing(DataPrimaIscrizioneProfPrat) Then
            Me.p_ContinueToOuting = False
        ElseIf VerificaFineGruppoPeriodi Then

            ' The start year is never earlier than 2008 and is otherwise the year after enrolment.
            ' Enrolment in 2005 or 2007 gives 2008, and enrolment in 2012 gives 2013. CDate
            ' requires the stored value to be a date.
            Dim dtVal As Integer = CDate(DataPrimaIscrizioneProfPrat).Year

            Dim anno As Integer

            If dtVal <= 2007 Then
                anno = 2008
            Else
                anno = dtVal + 1
            End If

            'Sulla base delle modifiche effettuate il tipo 1 è inesistente
            'quindi per stampare i conteggi inizio triennio bastera controllare se l'anno preso in esame è 1 o 4

            If Utils_AVV.IsAFineTriennio(Utils_AVV.GetAnniIscrizione_AVV(anno, dateStop.Year)) Then
                Me.p_ContinueToOuting = True

            Else
                Me.p_ContinueToOuting = False
            End If

        Else
            Me.p_ContinueToOuting = True

        End If

        ' The final argument 0 is passed to the factory as given. This single instance is used by
        ' every section and by FillVerificheInternal. IDVingoloGruppoAnni is assigned right after
        ' creation, so it is in place before any calculation reads it.
        Me.cComputeCredits = clsComputeCreditsCreator.Instance().CreateComputeCredits( _
                                                               FpcConfig.GetCodTipoOrdine(conn), conn, IDPersona, dateStart, dateStop, _
                                                                askingForm, cacheCredits, 0)

        Me.cComputeCredits.IDVingoloGruppoAnni = pIDVincoloGruppoAnni

        p_DatiEcConteggiAnnuali = New Collection
        p_DatiEcConteggiListaRiassuntiva = New Collection
        p_DatiEcDettaglioCreditiAnnullati = New Collection
        p_DatiEcDettaglioCreditiAutocertificati = New Collection
        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiCertificati = New Collection
        p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
        p_DatiEsenzioni = New Collection

        Me.InitSystemDataManagement()

    End Sub


    ' -- Questo albero di metodi protetti va modificato per inserire o rimuovere sezioni dell'EC
#Region " Metodi protetti di calcolo "
    ''' <summary>
    ''' Full statement. The overall period count runs first, then every section in a fixed order,
    ''' and the checks are computed last, starting from yearFrom. The Internal section methods in
    ''' this class each start from a new collection, so running the calculation again replaces
    ''' earlier results instead of adding to them.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal()
        Try
            Me.cComputeCredits.ConteggioComplessivoPeriodo()

            Me.ConteggiAnnuali()
            Me.ConteggiListaRiassuntiva()

            Me.DettaglioCreditiCertificati()
            Me.DettaglioCreditiCeritifcatiEvParticolari()
            Me.DettaglioCreditiAutocertificati()
            Me.DettaglioCreditiAutocertificatiEvParticolari()
            Me.DettaglioCreditiAnnullati()

            Me.ConteggiEsenzioni()

            Me.cComputeCredits.ConteggiVerifiche(Me.cComputeCredits.yearFrom)
        Catch ex As Exception
            ' Throw on its own rethrows the same exception with its stack trace intact; the Try
            ' adds no handling, and the same pattern recurs in every method below.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Selective statement: ECSection maps section names to flags. A Hashtable returns Nothing for
    ''' a missing key, and CBool(Nothing) is False, so an absent section is skipped exactly like one
    ''' set to False. The overall period count is not optional. The keys must match those read by
    ''' FillAllDataDTableInternal(ECSection) so that each computed section is also loaded.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal(ByVal ECSection As Hashtable)
        Try
            ' Conteggio complessivo
            Me.cComputeCredits.ConteggioComplessivoPeriodo()


            If CBool(ECSection("DatiEcConteggiListaRiassuntiva")) Then
                Me.ConteggiListaRiassuntiva()
            End If

            If CBool(ECSection("DatiEcConteggiAnnuali")) Then
                Me.ConteggiAnnuali()
            End If

            If CBool(ECSection("DatiEcEsenzioni")) Then
                Me.ConteggiEsenzioni()
            End If

            ' In this variant the checks are computed before the detail sections, not last as in
            ' the full run.
            If CBool(ECSection("DatiEcVerifiche")) Then
                Me.cComputeCredits.ConteggiVerifiche(Me.cComputeCredits.yearFrom)
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiCertificati")) Then
                Me.DettaglioCreditiCertificati()
            End If


            If CBool(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari")) Then
                Me.DettaglioCreditiCeritifcatiEvParticolari()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificati")) Then
                Me.DettaglioCreditiAutocertificati()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Then
                Me.DettaglioCreditiAutocertificatiEvParticolari()
            End If
            If CBool(ECSection("DatiEcDettaglioCreditiAnnullati")) Then
                Me.DettaglioCreditiAnnullati()
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Metodi protetti di caricamento dati "
    ''' <summary>
    ''' Loads the report tables in the same section order as the full calculation. Person data and
    ''' the overall period count come first, and FillVerifiche comes last, matching where
    ''' ConteggiVerifiche runs.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal()
        Try
            Me.FillPersonDataDTable()
            Me.FillConteggioComplessivoPeriodoDataDtable()

            Me.FillConteggiAnnualiDataDTable()
            Me.FillConteggiListaRiassuntivaDataDTable()

            Me.FillDettaglioCreditiCertificatiDataDTable()
            Me.FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            Me.FillDettaglioCreditiAutocertificatiDataDTable()
            Me.FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()

            Me.FillDettaglioCreditiAnnullatiDataDTable()

            Me.FillConteggiEsenzioniDataDTable()

            Me.FillVerifiche()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same ECSection keys and the same missing-key rule as
    ''' ComputeCreditsInternal(ECSection). Person data and the overall period count are loaded
    ''' whatever the flags say.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal(ByVal ECSection As Hashtable)
        Try
            Me.FillPersonDataDTable()
            Me.FillConteggioComplessivoPeriodoDataDtable()

            If CBool(ECSection("DatiEcConteggiListaRiassuntiva")) Then
                Me.FillConteggiListaRiassuntivaDataDTable()
            End If

            If CBool(ECSection("DatiEcConteggiAnnuali")) Then
                Me.FillConteggiAnnualiDataDTable()
            End If

            If CBool(ECSection("DatiEcEsenzioni")) Then
                Me.FillConteggiEsenzioniDataDTable()
            End If

            If CBool(ECSection("DatiEcVerifiche")) Then
                Me.FillVerifiche()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiCertificati")) Then
                Me.FillDettaglioCreditiCertificatiDataDTable()
            End If


            If CBool(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari")) Then
                Me.FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificati")) Then
                Me.FillDettaglioCreditiAutocertificatiDataDTable()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Then
                Me.FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            End If
            If CBool(ECSection("DatiEcDettaglioCreditiAnnullati")) Then
                Me.FillDettaglioCreditiAnnullatiDataDTable()
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes the check results into DatiEcVerifiche. It adds one row per single-year constraint of
    ''' the group, then one summary row for the whole group labelled with its Descrizione. A group
    ''' with three single years therefore yields four rows. Values come from
    ''' cComputeCredits.DatiVerifiche, which ConteggiVerifiche fills, so that calculation must
    ''' already have run.
    ''' </summary>
    Protected Overrides Sub FillVerificheInternal()
        Try
            ' Built from the same constraint ID that the constructor gave to cComputeCredits, so
            ' the rows follow that group's years.
            Dim cVincoli As New clsVincoliGruppoPeriodi(connection, cComputeCredits.IDVingoloGruppoAnni)

            Dim row As DataRow
            Dim dati As New modDataStructures.DatiEcVerificheStruct

            Dim anno As clsVincoliPeriodo

            For Each anno In cVincoli.vincoliSingoloAnno

                ' Cleared on every pass so that a year missing from DatiVerifiche gets cleared
                ' values in its row, not the previous year's figures.
                dati.CleanData()

                ' DatiVerifiche is keyed by the year as text, and the same text goes into the
                ' Periodo column.
                If cComputeCredits.DatiVerifiche.ContainsKey(anno.Anno.ToString) Then
                    dati = cComputeCredits.DatiVerifiche(anno.Anno.ToString)
                End If

                row = dsReportOut.Tables("DatiEcVerifiche").NewRow()
                ' IDEC and IDPersonaReport tie each row to the statement and person. Rows are only
                ' added to dsReportOut here; they reach the database in
                ' FlushAllDataDTableInternal.
                row("IDEC") = Me.IDEC
                row("IDPersona") = Me.cComputeCredits.IDPersonaReport
                row("Periodo") = anno.Anno.ToString

                row("DescEsentato") = dati.DescEsentato
                row("ConteggioCreditiTotali") = dati.ConteggioCreditiTotali
                row("ConteggioCreditiComputabili") = dati.ConteggioCreditiComputabili
                row("ConteggioCreditiCertificati") = dati.ConteggioCreditiCertificati
                row("ConteggioCreditiAutocertificati") = dati.ConteggioCreditiAutocertificati
                row("ConteggioCreditiObbligatori") = dati.ConteggioCreditiObbligatori
                row("ConteggioCreditiEsentati") = dati.ConteggioCreditiEsentati
                row("ConteggioCreditiEsentatiObbligatori") = dati.ConteggioCreditiEsentatiObbligatori
                row("flgCreditiComputabiliOk") = dati.flgCreditiComputabiliOk
                row("flgCreditiObbligatoriOk") = dati.flgCreditiObbligatoriOk
                row("flgPeriodoOk") = dati.flgPeriodoOk
                row("flgVerificaComplessivaOk") = dati.flgVerificaComplessivaOk

                Me.dsReportOut.Tables("DatiEcVerifiche").Rows.Add(row)
                row = Nothing
            Next

            ' Reset again before the group summary, for the same reason as inside the loop.
            dati.CleanData()


            ' The group summary lives in the same dictionary as the yearly entries but is looked
            ' up by the group description, so that description must differ from every year key.
            If cComputeCredits.DatiVerifiche.ContainsKey(cVincoli.Descrizione) Then
                dati = cComputeCredits.DatiVerifiche(cVincoli.Descrizione)
            End If

            row = dsReportOut.Tables("DatiEcVerifiche").NewRow()
            row("IDEC") = Me.IDEC
            row("IDPersona") = Me.cComputeCredits.IDPersonaReport
            row("Periodo") = cVincoli.Descrizione

            row("DescEsentato") = dati.DescEsentato
            row("ConteggioCreditiTotali") = dati.ConteggioCreditiTotali
            row("ConteggioCreditiComputabili") = dati.ConteggioCreditiComputabili
            row("ConteggioCreditiCertificati") = dati.ConteggioCreditiCertificati
            row("ConteggioCreditiAutocertificati") = dati.ConteggioCreditiAutocertificati
            row("ConteggioCreditiObbligatori") = dati.ConteggioCreditiObbligatori
            row("ConteggioCreditiEsentati") = dati.ConteggioCreditiEsentati
            row("ConteggioCreditiEsentatiObbligatori") = dati.ConteggioCreditiEsentatiObbligatori
            row("flgCreditiComputabiliOk") = dati.flgCreditiComputabiliOk
            row("flgCreditiObbligatoriOk") = dati.flgCreditiObbligatoriOk
            row("flgPeriodoOk") = dati.flgPeriodoOk
            row("flgVerificaComplessivaOk") = dati.flgVerificaComplessivaOk
            Me.dsReportOut.Tables("DatiEcVerifiche").Rows.Add(row)
            row = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Metodi protetti di aggiornamento del db "

    ' -- Questo metodo va modificato per inserire o rimuovere sezioni dell'EC
    Protected Overrides Sub FlushAllDataDTableInternal()
        ' Sends each report table to the database through its own data adapter, one section after
        ' another in the order listed. An exception from any Update is rethrown, and the later
        ' Updates do not run. ProcessiEC is absent because the process methods write it as soon as
        ' its row is created.
        Try
            Me.daReportOutConteggioComplessivoPeriodo.Update(Me.dsReportOut, "DatiEcConteggiComplessivi")

            Me.daReportOutConteggiAnnuali.Update(Me.dsReportOut, "DatiEcConteggiAnnuali")
            Me.daReportOutConteggiEsenzioni.Update(Me.dsReportOut, "DatiEcEsenzioni")
            Me.daReportOutConteggiListaRiassuntiva.Update(Me.dsReportOut, "DatiEcConteggiListaRiassuntiva")


            Me.daReportOutDettaglioCreditiCertificati.Update(Me.dsReportOut, "DatiEcDettaglioCreditiCertificati")
            Me.daReportOutDettaglioCreditiCertificatiEvParticolari.Update(Me.dsReportOut, "DatiEcDettaglioCreditiCertificatiEvParticolari")
            Me.daReportOutDettaglioCreditiAutocertificati.Update(Me.dsReportOut, "DatiEcDettaglioCreditiAutocertificati")
            Me.daReportOutDettaglioCreditiAutocertificatiEvParticolari.Update(Me.dsReportOut, "DatiEcDettaglioCreditiAutocertificatiEvParticolari")

            Me.daReportOutDettaglioCreditiAnnullati.Update(Me.dsReportOut, "DatiEcDettaglioCreditiAnnullati")

            Me.daReportOutConteggiVerifiche.Update(Me.dsReportOut, "DatiEcVerifiche")

        Catch ex As Exception
            Throw
        End Try
    End Sub

 
    ''' <summary>
    ''' Creates the print process only when the caller passes -1; any other value is kept and
    ''' reused. The new row is written at once through daReportOutProcessiEC, and GetPrintProcessID
    ''' then supplies the ID. That ID goes back to the caller ByRef, so the next statement in the
    ''' same run skips creation. p_IDOutputProcess is set in both cases.
    ''' </summary>
    Protected Overrides Sub CreateProcessForPrintInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer)
        Try
            If IDProcess = -1 Then
                Dim processRow As DataRow
                processRow = Me.dsReportOut.Tables("ProcessiEC").NewRow()

                processRow("Descrizione") = description
                processRow("TipoProcesso") = processType
                processRow("flgTerminato") = False
                processRow("DataIns") = DateTime.Now
                processRow("ECperiodoDataDa") = cComputeCredits.dateFrom
                processRow("ECperiodoDataA") = cComputeCredits.dateTo
                ' Each double quote in the municipality name is doubled, so a name with one quote
                ' is stored with two. The date that follows uses day without leading zero, full
                ' month name in the current culture, and four-digit year.
                processRow("ECluogoEdataPerPieDiPagina") = _
                            FpcConfig.GetComuneCliente(connection).Replace("""", """""") _
                            & ", " & Now.ToString("d MMMM yyyy")


                processRow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()

                ' Same quote doubling as the footer text.
                processRow("ECtitoloOrdinePerIntestazione") = _
                      FpcConfig.GetTitoloOrdine(connection).Replace("""", """""")

                Me.dsReportOut.Tables("ProcessiEC").Rows.Add(processRow)

                'ne serve soolo uno
                Me.daReportOutProcessiEC.Update(Me.dsReportOut, "ProcessiEC")

                ' Called only after the Update above, so the inserted process row is already in
                ' the database when its ID is read.
                IDProcess = GetPrintProcessID()

                processRow = Nothing
            End If
            Me.p_IDOutputProcess = IDProcess
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like CreateProcessForPrintInternal and also stores the publication period. When the
    ''' optional arguments are omitted, -1 and Nothing are what get assigned to
    ''' ECIDPeriodoPubblicazione and ECNomePeriodoPubblicazione. The ID is read back with
    ''' GetPrintProcessID here too.
    ''' </summary>
    Protected Overrides Sub CreateProcessForExportToWebInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)
        Try
            If IDProcess = -1 Then
                Dim processRow As DataRow
                processRow = Me.dsReportOut.Tables("ProcessiEC").NewRow()

                processRow("Descrizione") = description
                processRow("TipoProcesso") = processType
                processRow("flgTerminato") = False
                processRow("DataIns") = DateTime.Now
                processRow("ECperiodoDataDa") = cComputeCredits.dateFrom
                processRow("ECperiodoDataA") = cComputeCredits.dateTo
                processRow("ECluogoEdataPerPieDiPagina") = _
                            FpcConfig.GetComuneCliente(connection).Replace("""", """""") _
                            & ", " & Now.ToString("d MMMM yyyy")


                processRow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()

                processRow("ECtitoloOrdinePerIntestazione") = _
                      FpcConfig.GetTitoloOrdine(connection).Replace("""", """""")

                processRow("ECIDPeriodoPubblicazione") = IDPeriodoPubblicazione
                processRow("ECNomePeriodoPubblicazione") = NomePeriodoPubblicazione

                Me.dsReportOut.Tables("ProcessiEC").Rows.Add(processRow)

                'ne serve soolo uno
                Me.daReportOutProcessiEC.Update(Me.dsReportOut, "ProcessiEC")

                IDProcess = GetPrintProcessID()

                processRow = Nothing
            End If
            Me.p_IDOutputProcess = IDProcess
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Calcoli dei dati da stampare "
    ' -- Per ogni sezione dell'EC da stampare, devo implementare 4 metodi:
    ' -- - XXXX: si fa carico di riempire (inizializzandola) la gli item 
    ' --   corrispondenti a questa sezione dell'EC (nel DB si tratta della tabella DatiEC_XXXX.
    ' --- - FillXXXXDataTable: carica i dati da stampare per questa sezione dell'EC.
    ' --- - CreateProcess: questo metodo viene chiamato prima di iniziare la stampa:
    ' --- se IDProcess è -1, crea un nuovo processo di stampa memorizzando in IDProcess
    ' --- l'ID del processo appena creato; se invece processID è > 0 (ad esempio quando
    ' --- si stampano più EC di seguito) non fa nulla.
    ' -- - FlushXXXXDataTable: scrive (se necessario) sul db i dati inseriti nel datatable.

    Protected Overrides Sub ConteggiAnnualiInternal()

        ' Builds one entry per calendar year in p_DatiEcConteggiAnnuali, keyed by the year as
        ' text. A row counts only if it is neither cancelled nor disabled and has an approval
        ' date. Total, mandatory, certified and self-certified credits are summed directly. The
        ' computable figure adds ordinary credits to particular-event credits, with each
        ' particular type capped at its limit for that year. Exempted credits for the year come
        ' from cComputeCredits.
        Dim annoVar As Integer
        Dim ConteggioCreditiComputabili As Double
        Dim ConteggioCreditiComputabiliEvForm As Double
        ' A Dim with an upper bound gives numEvFormParticolari + 1 slots. Slot i collects the
        ' credits of particular type i. Slot 0 stays unused because type 0 or null counts as
        ' ordinary. A type ID above numEvFormParticolari would fall outside the array.
        Dim ConteggioCreditiComputabiliParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim i As Integer

        Dim DatiStruct As modDataStructures.DatiEcConteggiAnnualiStruct

        Try
            Me.p_DatiEcConteggiAnnuali = Nothing
            Me.p_DatiEcConteggiAnnuali = New Collection

            DatiStruct = Nothing
            DatiStruct.CleanData()

            annoVar = cComputeCredits.yearFrom
            ConteggioCreditiComputabili = 0
            ConteggioCreditiComputabiliEvForm = 0


            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)

            ' Years are grouped by watching DataEvento change between consecutive rows, so rows of
            ' the same year must be adjacent. Collection.Add throws when the key already exists,
            ' so a year split into two separate runs fails when its second group is added.
            For Each rowAccredito As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If (Not CBool(rowAccredito("flgAnnullato"))) And _
                    (Not CBool(rowAccredito("flgDisabilitato"))) And _
                    (Not IsDBNull(rowAccredito("DataApprovazione"))) Then

                    ' On a year change, the previous year is closed before this row is counted.
                    ' Example with a limit of 5 for type 1: ordinary 10 plus a type 1 partial of
                    ' 7.5 gives computable 10 + 5 = 15.
                    If CDate(rowAccredito("DataEvento")).Year <> annoVar Then

                        For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                            ConteggioCreditiComputabiliEvForm += CDbl(IIf(ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i), cComputeCredits.GetLimiteCreditiEvFormParticolari(i), ConteggioCreditiComputabiliParziali(i)))
                        Next

                        DatiStruct.ConteggioCreditiComputabili += (ConteggioCreditiComputabiliEvForm + ConteggioCreditiComputabili)
                        ' Exemptions are read for annoVar, the year being closed, not for the row
                        ' that triggered the change.
                        DatiStruct.ConteggioCreditiEsentati = Me.cComputeCredits.GetCreditiEsentatiPerAnno(annoVar, Nothing)
                        DatiStruct.ConteggioCreditiEsentatiObbligatori = Me.cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(annoVar)
                        p_DatiEcConteggiAnnuali.Add(DatiStruct, DatiStruct.Anno)

                        DatiStruct.CleanData()
                        ConteggioCreditiComputabili = 0
                        ConteggioCreditiComputabiliEvForm = 0


                        Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)
                    End If

                    ' In Visual Basic, a string compared with Nothing also matches an empty
                    ' string. So the first counted row after the struct is cleared sets Anno for
                    ' its year.
                    If DatiStruct.Anno = Nothing Then
                        DatiStruct.Anno = CDate(rowAccredito("DataEvento")).Year.ToString
                    End If

                    ' NumCrediti is stored in tenths, so 25 becomes 2.5 credits. Every counted row
                    ' adds to the total, whatever its type.
                    DatiStruct.ConteggioCreditiTotali += CDbl(rowAccredito("NumCrediti")) / 10

                    If rowAccredito("flgCreditiSpecifici") Then
                        DatiStruct.ConteggioCreditiObbligatori += CDbl(rowAccredito("NumCrediti")) / 10
                    End If

                    ' A row with a positive IDEvFormParticolare goes to its capped slot. A null or
                    ' 0 ID goes to the uncapped ordinary sum. A negative ID falls into neither
                    ' computable bucket, although it still adds to the total.
                    If Not IsDBNull(rowAccredito("IDEvFormParticolare")) AndAlso CInt(rowAccredito("IDEvFormParticolare")) > 0 Then
                        ConteggioCreditiComputabiliParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                    End If

                    If IsDBNull(rowAccredito("IDEvFormParticolare")) OrElse CInt(rowAccredito("IDEvFormParticolare")) = 0 Then
                        ConteggioCreditiComputabili += CDbl(rowAccredito("NumCrediti")) / 10
                    End If

                    ' Certified and self-certified split on flgAutocertificato, so the two sums
                    ' together equal ConteggioCreditiTotali.
                    If Not CBool(rowAccredito("flgAutocertificato")) Then
                        DatiStruct.ConteggioCreditiCertificati += CDbl(rowAccredito("NumCrediti")) / 10
                    End If

                    If rowAccredito("flgAutocertificato") Then
                        DatiStruct.ConteggioCreditiAutocertificati += CDbl(rowAccredito("NumCrediti")) / 10
                    End If

                    ' Tracks the year of the last counted row. Excluded rows do not move it.
                    annoVar = CDate(rowAccredito("DataEvento")).Year
                End If
            Next


            ' After the loop the last year is still open, so it is closed with the same steps as a
            ' year change.
            For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                ConteggioCreditiComputabiliEvForm += CDbl(IIf(ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i), cComputeCredits.GetLimiteCreditiEvFormParticolari(i), ConteggioCreditiComputabiliParziali(i)))
            Next

            DatiStruct.ConteggioCreditiComputabili += (ConteggioCreditiComputabiliEvForm + ConteggioCreditiComputabili)
            DatiStruct.ConteggioCreditiEsentati = Me.cComputeCredits.GetCreditiEsentatiPerAnno(annoVar, Nothing)
            DatiStruct.ConteggioCreditiEsentatiObbligatori = Me.cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(annoVar)
            p_DatiEcConteggiAnnuali.Add(DatiStruct, DatiStruct.Anno)

            DatiStruct.CleanData()
            ConteggioCreditiComputabili = 0
            ConteggioCreditiComputabiliEvForm = 0


            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)

            DatiStruct = Nothing

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Produces the summary list. For each year it adds one "Partecipazione ad Eventi" entry for
    ''' ordinary credits, present only when they total more than 0. That entry is followed by one
    ''' entry per particular type that has credits that year, in ascending type order. Entries are
    ''' added without a key, so one year can have several. Only the computable figure of particular
    ''' types is capped; ordinary computable credits equal their total.
    ''' </summary>
    Protected Overrides Sub ConteggiListaRiassuntivaInternal()

        Dim AnnoVar, i As Integer
        Dim ConteggioCreditiTotali As Double
        Dim ConteggioCreditiComputabili As Double
        Dim ConteggioCreditiCertificati As Double
        Dim ConteggioCreditiAutocertificati As Double
        Dim ConteggioCreditiObbligatori As Double
        ' Five parallel per-type arrays indexed by IDEvFormParticolare, with slot 0 unused. All
        ' five are cleared together whenever a year is closed.
        Dim ConteggioCreditiTotaliParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiComputabiliParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiCertificatiParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiAutocertificatiParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiObbligatoriParziali(Me.cComputeCredits.numEvFormParticolari) As Double

        Dim DatiStruct As modDataStructures.DatiEcConteggiListaRiassuntivaStruct

        Try
            Me.p_DatiEcConteggiListaRiassuntiva = Nothing
            Me.p_DatiEcConteggiListaRiassuntiva = New Collection

            DatiStruct.CleanData()

            AnnoVar = cComputeCredits.yearFrom
            ConteggioCreditiTotali = 0
            ConteggioCreditiComputabili = 0
            ConteggioCreditiCertificati = 0
            ConteggioCreditiAutocertificati = 0
            ConteggioCreditiObbligatori = 0

            Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)
            Array.Clear(ConteggioCreditiCertificatiParziali, 0, ConteggioCreditiCertificatiParziali.Length)
            Array.Clear(ConteggioCreditiAutocertificatiParziali, 0, ConteggioCreditiAutocertificatiParziali.Length)
            Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)

            For Each rowAccredito As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If (Not CBool(rowAccredito("flgAnnullato"))) And _
                    (Not CBool(rowAccredito("flgDisabilitato"))) And _
                    (Not IsDBNull(rowAccredito("DataApprovazione"))) Then

                    ' On a year change, the previous year is emitted before this row is counted:
                    ' first the ordinary entry, then the particular types. Example: type 2 with 8
                    ' credits and a limit of 6 gives an entry with total 8 and computable 6.
                    If CDate(rowAccredito("DataEvento")).Year <> AnnoVar Then

                        ' A year with only particular-type credits gets no ordinary entry.
                        If ConteggioCreditiTotali > 0 Then

                            DatiStruct.Anno = AnnoVar.ToString

                            DatiStruct.Descrizione = "Partecipazione ad Eventi"
                            DatiStruct.ConteggioCreditiTotali = ConteggioCreditiTotali
                            DatiStruct.ConteggioCreditiComputabili = ConteggioCreditiComputabili
                            DatiStruct.ConteggioCreditiCertificati = ConteggioCreditiCertificati
                            DatiStruct.ConteggioCreditiAutocertificati = ConteggioCreditiAutocertificati
                            DatiStruct.ConteggioCreditiObbligatori = ConteggioCreditiObbligatori
                            p_DatiEcConteggiListaRiassuntiva.Add(DatiStruct)

                            DatiStruct.CleanData()
                            ConteggioCreditiTotali = 0
                            ConteggioCreditiComputabili = 0
                            ConteggioCreditiCertificati = 0
                            ConteggioCreditiAutocertificati = 0
                            ConteggioCreditiObbligatori = 0

                        End If
                        For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                            If ConteggioCreditiTotaliParziali(i) > 0 Then
                                ' Cleared before each type so that values from the ordinary entry
                                ' or a previous type do not carry over.
                                DatiStruct.CleanData()

                                DatiStruct.Anno = AnnoVar.ToString
                                DatiStruct.Descrizione = Me.cComputeCredits.GetDescrizioneEvFormParticolare(i)
                                DatiStruct.ConteggioCreditiTotali = ConteggioCreditiTotaliParziali(i)
                                DatiStruct.ConteggioCreditiComputabili = IIf(ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i), _
                                                         cComputeCredits.GetLimiteCreditiEvFormParticolari(i), _
                                                         ConteggioCreditiComputabiliParziali(i))
                                DatiStruct.ConteggioCreditiCertificati = ConteggioCreditiCertificatiParziali(i)
                                DatiStruct.ConteggioCreditiAutocertificati = ConteggioCreditiAutocertificatiParziali(i)
                                DatiStruct.ConteggioCreditiObbligatori = ConteggioCreditiObbligatoriParziali(i)

                                p_DatiEcConteggiListaRiassuntiva.Add(DatiStruct)

                            End If
                        Next
                        Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
                        Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)
                        Array.Clear(ConteggioCreditiCertificatiParziali, 0, ConteggioCreditiCertificatiParziali.Length)
                        Array.Clear(ConteggioCreditiAutocertificatiParziali, 0, ConteggioCreditiAutocertificatiParziali.Length)
                        Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)
                    End If

                    ' Each counted row updates either its type slot or the ordinary sums, never
                    ' both. Unlike ConteggiAnnualiInternal, a negative ID falls into the ordinary
                    ' branch here.
                    If Not IsDBNull(rowAccredito("IDEvFormParticolare")) _
                    AndAlso CInt(rowAccredito("IDEvFormParticolare")) > 0 Then
                        ConteggioCreditiTotaliParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10

                        If rowAccredito("flgAutocertificato") Then
                            ConteggioCreditiAutocertificatiParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                        Else
                            ConteggioCreditiCertificatiParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                        End If

                        ConteggioCreditiComputabiliParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10

                        If rowAccredito("flgCreditiSpecifici") Then
                            ConteggioCreditiObbligatoriParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                        End If
                    
                    Else
                        ConteggioCreditiTotali += CDbl(rowAccredito("NumCrediti")) / 10
                        If rowAccredito("flgAutocertificato") Then
                            ConteggioCreditiAutocertificati += CDbl(rowAccredito("NumCrediti")) / 10
                        Else
                            ConteggioCreditiCertificati += CDbl(rowAccredito("NumCrediti")) / 10
                        End If

                        ConteggioCreditiComputabili += CDbl(rowAccredito("NumCrediti")) / 10
                        If rowAccredito("flgCreditiSpecifici") Then
                            ConteggioCreditiObbligatori += CDbl(rowAccredito("NumCrediti")) / 10
                        End If
                    End If

                    AnnoVar = CDate(rowAccredito("DataEvento")).Year
                End If
            Next

            ' Closes the last open year with the same two-step emission: ordinary entry first,
            ' then particular types.
            If ConteggioCreditiTotali > 0 Then
                DatiStruct.Anno = AnnoVar.ToString
                DatiStruct.Descrizione = "Partecipazione ad Eventi"
                DatiStruct.ConteggioCreditiTotali = ConteggioCreditiTotali
                DatiStruct.ConteggioCreditiComputabili = ConteggioCreditiComputabili
                DatiStruct.ConteggioCreditiCertificati = ConteggioCreditiCertificati
                DatiStruct.ConteggioCreditiAutocertificati = ConteggioCreditiAutocertificati
                DatiStruct.ConteggioCreditiObbligatori = ConteggioCreditiObbligatori
                p_DatiEcConteggiListaRiassuntiva.Add(DatiStruct)

                DatiStruct.CleanData()
                ConteggioCreditiTotali = 0
                ConteggioCreditiComputabili = 0
                ConteggioCreditiCertificati = 0
                ConteggioCreditiAutocertificati = 0
                ConteggioCreditiObbligatori = 0

            End If

            For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                If ConteggioCreditiTotaliParziali(i) > 0 Then
                    DatiStruct.CleanData()

                    DatiStruct.Anno = AnnoVar.ToString
                    DatiStruct.Descrizione = Me.cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    DatiStruct.ConteggioCreditiTotali = ConteggioCreditiTotaliParziali(i)
                    DatiStruct.ConteggioCreditiComputabili = IIf(ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i), cComputeCredits.GetLimiteCreditiEvFormParticolari(i), _
                                                                ConteggioCreditiComputabiliParziali(i))
                    DatiStruct.ConteggioCreditiCertificati = ConteggioCreditiCertificatiParziali(i)
                    DatiStruct.ConteggioCreditiAutocertificati = ConteggioCreditiAutocertificatiParziali(i)
                    DatiStruct.ConteggioCreditiObbligatori = ConteggioCreditiObbligatoriParziali(i)

                    p_DatiEcConteggiListaRiassuntiva.Add(DatiStruct)
                End If
            Next
            Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)
            Array.Clear(ConteggioCreditiCertificatiParziali, 0, ConteggioCreditiCertificatiParziali.Length)
            Array.Clear(ConteggioCreditiAutocertificatiParziali, 0, ConteggioCreditiAutocertificatiParziali.Length)
            Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)

            DatiStruct = Nothing


        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists certified ordinary credits (not self-certified, no particular type) across the whole
    ''' period. Each accreditation row becomes one line with flgTotali False and zero totals. A
    ''' single totals line flagged True follows. No per-year grouping or cap applies, so the
    ''' computable total equals the overall total. The totals line is left out when nothing is
    ''' listed or when all listed rows carry 0 credits.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiInternal()

        Dim DettaglioCreditiCertificati As modDataStructures.DatiEcDettaglioCreditiCertificatiStruct
        Dim TotaleCreditiTotali As Double
        Dim TotaleCrediticomputabili As Double
        Dim TotaleCreditiObbligatori As Double

        Try
            Me.p_DatiEcDettaglioCreditiCertificati = Nothing
            Me.p_DatiEcDettaglioCreditiCertificati = New Collection

            DettaglioCreditiCertificati.CleanData()

            TotaleCreditiTotali = 0
            TotaleCrediticomputabili = 0
            TotaleCreditiObbligatori = 0

            For Each rowAccredito As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If (Not CBool(rowAccredito("flgAnnullato"))) And _
                (Not CBool(rowAccredito("flgDisabilitato"))) And _
                (Not IsDBNull(rowAccredito("DataApprovazione"))) AndAlso _
                (Not CBool(rowAccredito("flgAutocertificato"))) Then

                    If IsDBNull(rowAccredito("IDEvFormParticolare")) OrElse CInt(rowAccredito("IDEvFormParticolare")) = 0 Then

                        DettaglioCreditiCertificati.DataEvento = rowAccredito("DataEvento")
                        DettaglioCreditiCertificati.Descrizione = Utils.NullToString(rowAccredito("TitoloEdizione"), "")
                        DettaglioCreditiCertificati.TipoEvento = Utils.NullToString(rowAccredito("TipoEdizione"), "")

                        DettaglioCreditiCertificati.Crediti = CDbl(rowAccredito("NumCrediti")) / 10
                        DettaglioCreditiCertificati.flgCreditiObbligatori = rowAccredito("flgCreditiSpecifici")

                        DettaglioCreditiCertificati.TotCreditiTotali = 0
                        DettaglioCreditiCertificati.TotCreditiComputabili = 0
                        DettaglioCreditiCertificati.TotCreditiObbligatori = 0
                        DettaglioCreditiCertificati.flgTotali = False

                        p_DatiEcDettaglioCreditiCertificati.Add(DettaglioCreditiCertificati)

                        ' Cleared after each Add so that fields of one row never leak into the
                        ' next.
                        DettaglioCreditiCertificati.CleanData()

                        TotaleCreditiTotali += CDbl(rowAccredito("NumCrediti")) / 10
                        TotaleCrediticomputabili += CDbl(rowAccredito("NumCrediti")) / 10
                        If rowAccredito("flgCreditiSpecifici") Then
                            TotaleCreditiObbligatori += CDbl(rowAccredito("NumCrediti")) / 10
                        End If
                    End If
                End If
            Next

            ' Only the totals fields are set on the closing line, after clearing, so its event
            ' fields keep their cleared values.
            If TotaleCreditiTotali > 0 Then

                DettaglioCreditiCertificati.CleanData()
                DettaglioCreditiCertificati.TotCreditiTotali = TotaleCreditiTotali
                DettaglioCreditiCertificati.TotCreditiComputabili = TotaleCrediticomputabili
                DettaglioCreditiCertificati.TotCreditiObbligatori = TotaleCreditiObbligatori
                DettaglioCreditiCertificati.flgTotali = True
                p_DatiEcDettaglioCreditiCertificati.Add(DettaglioCreditiCertificati)

            End If

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists certified credits of particular types: one detail line per row in table order, then
    ''' one totals line per type that had credits. Computable credits are capped per type per year,
    ''' and the capped yearly amounts are summed. With a limit of 5, 7 credits in one year and 3 in
    ''' the next give total 10 and computable 8. Total and mandatory figures are not capped.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiEvParticolariInternal()
        Dim AnnoVar As Integer
        Dim i As Integer

        Dim ConteggioCreditiTotaliParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiObbligatoriParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiComputabiliParziali(Me.cComputeCredits.numEvFormParticolari) As Double

        Dim TotaleCreditiTotaliParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim TotaleCreditiObbligatoriParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim TotaleCreditiComputabiliParziali(Me.cComputeCredits.numEvFormParticolari) As Double

        Dim DettaglioCreditiCertificatiEvParticolari As modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct

        Try
            Me.p_DatiEcDettaglioCreditiCertificatiEvParticolari = Nothing
            Me.p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection

            DettaglioCreditiCertificatiEvParticolari.CleanData()

            AnnoVar = cComputeCredits.yearFrom

            Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
            Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)
            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)

            Array.Clear(TotaleCreditiTotaliParziali, 0, TotaleCreditiTotaliParziali.Length)
            Array.Clear(TotaleCreditiObbligatoriParziali, 0, TotaleCreditiObbligatoriParziali.Length)
            Array.Clear(TotaleCreditiComputabiliParziali, 0, TotaleCreditiComputabiliParziali.Length)

            For Each rowAccredito As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If (Not CBool(rowAccredito("flgAnnullato"))) And _
                    (Not CBool(rowAccredito("flgDisabilitato"))) And _
                    (Not IsDBNull(rowAccredito("DataApprovazione"))) AndAlso _
                    (Not CBool(rowAccredito("flgAutocertificato"))) AndAlso _
                    (Not IsDBNull(rowAccredito("IDEvFormParticolare"))) AndAlso CInt(rowAccredito("IDEvFormParticolare")) > 0 Then

                    ' A new year closes the previous one. Each type's computable sum is capped,
                    ' the three yearly sums are added to the period totals, and the yearly sums
                    ' are reset. This happens before the current row is counted, so the row lands
                    ' in its own year.
                    If CDate(rowAccredito("DataEvento")).Year <> AnnoVar Then

                        For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                            If ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i) Then
                                ConteggioCreditiComputabiliParziali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i)
                            End If
                        Next
                        For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                            TotaleCreditiComputabiliParziali(i) += ConteggioCreditiComputabiliParziali(i)
                        Next
                        For i = 1 To ConteggioCreditiObbligatoriParziali.Length - 1
                            TotaleCreditiObbligatoriParziali(i) += ConteggioCreditiObbligatoriParziali(i)
                        Next
                        For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                            TotaleCreditiTotaliParziali(i) += ConteggioCreditiTotaliParziali(i)
                        Next

                        Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
                        Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)
                        Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)
                    End If
                    AnnoVar = CDate(rowAccredito("DataEvento")).Year

                    DettaglioCreditiCertificatiEvParticolari.DataEvento = rowAccredito("DataEvento")
                    DettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = Me.cComputeCredits.GetDescrizioneEvFormParticolare(rowAccredito("IDEvFormParticolare"))
                    DettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = rowAccredito("IDEvFormParticolare")
                    DettaglioCreditiCertificatiEvParticolari.Descrizione = rowAccredito("TitoloEdizione")

                    ' Detail lines always show the row's full credits; the cap affects only the
                    ' per-type totals.
                    DettaglioCreditiCertificatiEvParticolari.Crediti = CDbl(rowAccredito("NumCrediti")) / 10
                    DettaglioCreditiCertificatiEvParticolari.flgCreditiObbligatori = rowAccredito("flgCreditiSpecifici")

                    DettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = 0
                    DettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = 0
                    DettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = 0
                    DettaglioCreditiCertificatiEvParticolari.flgTotali = False

                    p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DettaglioCreditiCertificatiEvParticolari)

                    DettaglioCreditiCertificatiEvParticolari.CleanData()

                    ' Counted after the detail line is stored. The row's type ID indexes the
                    ' yearly arrays directly, so it must not exceed numEvFormParticolari.
                    ConteggioCreditiTotaliParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                    ConteggioCreditiComputabiliParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                    If rowAccredito("flgCreditiSpecifici") Then
                        ConteggioCreditiObbligatoriParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                    End If
                End If
            Next

            ' Once the loop ends, the last year is closed with the same cap-and-add steps.
            For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                If ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i) Then
                    ConteggioCreditiComputabiliParziali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i)
                End If
            Next
            For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                TotaleCreditiComputabiliParziali(i) += ConteggioCreditiComputabiliParziali(i)
            Next
            For i = 1 To ConteggioCreditiObbligatoriParziali.Length - 1
                TotaleCreditiObbligatoriParziali(i) += ConteggioCreditiObbligatoriParziali(i)
            Next
            For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                TotaleCreditiTotaliParziali(i) += ConteggioCreditiTotaliParziali(i)
            Next
            Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
            Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)
            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)

            ' Totals lines are emitted in ascending type ID order. A type whose period total is 0
            ' gets no totals line.
            For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                If TotaleCreditiTotaliParziali(i) > 0 Then

                    DettaglioCreditiCertificatiEvParticolari.CleanData()

                    DettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = i
                    DettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    DettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = TotaleCreditiTotaliParziali(i)
                    DettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = TotaleCreditiComputabiliParziali(i)
                    DettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = TotaleCreditiObbligatoriParziali(i)
                    DettaglioCreditiCertificatiEvParticolari.flgTotali = True

                    p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DettaglioCreditiCertificatiEvParticolari)
                End If
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors DettaglioCreditiCertificatiInternal for self-certified ordinary credits. The row
    ''' filter is the same except that flgAutocertificato must be True. Each row gets one line, and
    ''' a single totals line is added when the total exceeds 0.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiInternal()

        Dim DettaglioCreditiAutocertificati As modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct
        Dim TotaleCreditiTotali As Double
        Dim TotaleCrediticomputabili As Double
        Dim TotaleCreditiObbligatori As Double

        Try
            Me.p_DatiEcDettaglioCreditiAutocertificati = Nothing
            Me.p_DatiEcDettaglioCreditiAutocertificati = New Collection

            DettaglioCreditiAutocertificati.CleanData()

            TotaleCreditiTotali = 0
            TotaleCrediticomputabili = 0
            TotaleCreditiObbligatori = 0

            For Each rowAccredito As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If (Not CBool(rowAccredito("flgAnnullato"))) And _
                (Not CBool(rowAccredito("flgDisabilitato"))) And _
                (Not IsDBNull(rowAccredito("DataApprovazione"))) AndAlso _
                (CBool(rowAccredito("flgAutocertificato"))) Then

                    If IsDBNull(rowAccredito("IDEvFormParticolare")) OrElse CInt(rowAccredito("IDEvFormParticolare")) = 0 Then

                        DettaglioCreditiAutocertificati.DataEvento = rowAccredito("DataEvento")
                        DettaglioCreditiAutocertificati.TipoEvento = Utils.NullToString(rowAccredito("TipoEdizione"), "")
                        DettaglioCreditiAutocertificati.Descrizione = Utils.NullToString(rowAccredito("TitoloEdizione"), "")

                        DettaglioCreditiAutocertificati.Crediti = CDbl(rowAccredito("NumCrediti")) / 10
                        DettaglioCreditiAutocertificati.flgCreditiObbligatori = rowAccredito("flgCreditiSpecifici")

                        DettaglioCreditiAutocertificati.TotCreditiTotali = 0
                        DettaglioCreditiAutocertificati.TotCreditiComputabili = 0
                        DettaglioCreditiAutocertificati.TotCreditiObbligatori = 0
                        DettaglioCreditiAutocertificati.flgTotali = False

                        p_DatiEcDettaglioCreditiAutocertificati.Add(DettaglioCreditiAutocertificati)

                        DettaglioCreditiAutocertificati.CleanData()

                        TotaleCreditiTotali += CDbl(rowAccredito("NumCrediti")) / 10
                        TotaleCrediticomputabili += CDbl(rowAccredito("NumCrediti")) / 10
                        If rowAccredito("flgCreditiSpecifici") Then
                            TotaleCreditiObbligatori += CDbl(rowAccredito("NumCrediti")) / 10
                        End If
                    End If
                End If
            Next

            If TotaleCreditiTotali > 0 Then

                DettaglioCreditiAutocertificati.CleanData()
                DettaglioCreditiAutocertificati.TotCreditiTotali = TotaleCreditiTotali
                DettaglioCreditiAutocertificati.TotCreditiComputabili = TotaleCrediticomputabili
                DettaglioCreditiAutocertificati.TotCreditiObbligatori = TotaleCreditiObbligatori
                DettaglioCreditiAutocertificati.flgTotali = True
                p_DatiEcDettaglioCreditiAutocertificati.Add(DettaglioCreditiAutocertificati)

            End If

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the certified particular-type detail for self-certified rows, with the same per-year
    ''' cap on the computable totals. The description differs: it is built from the row's extra
    ''' self-certification fields.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiEvParticolariInternal()
        Dim AnnoVar As Integer
        Dim i As Integer

        Dim ConteggioCreditiTotaliParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiObbligatoriParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim ConteggioCreditiComputabiliParziali(Me.cComputeCredits.numEvFormParticolari) As Double

        Dim TotaleCreditiTotaliParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim TotaleCreditiObbligatoriParziali(Me.cComputeCredits.numEvFormParticolari) As Double
        Dim TotaleCreditiComputabiliParziali(Me.cComputeCredits.numEvFormParticolari) As Double

        Dim DettaglioCreditiAutocertificatiEvParticolari As modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct

        Try
            Me.p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = Nothing
            Me.p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection

            DettaglioCreditiAutocertificatiEvParticolari.CleanData()

            AnnoVar = cComputeCredits.yearFrom

            Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
            Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)
            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)

            Array.Clear(TotaleCreditiTotaliParziali, 0, TotaleCreditiTotaliParziali.Length)
            Array.Clear(TotaleCreditiObbligatoriParziali, 0, TotaleCreditiObbligatoriParziali.Length)
            Array.Clear(TotaleCreditiComputabiliParziali, 0, TotaleCreditiComputabiliParziali.Length)

            For Each rowAccredito As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If (Not CBool(rowAccredito("flgAnnullato"))) And _
                    (Not CBool(rowAccredito("flgDisabilitato"))) And _
                    (Not IsDBNull(rowAccredito("DataApprovazione"))) AndAlso _
                    (CBool(rowAccredito("flgAutocertificato"))) AndAlso _
                    (Not IsDBNull(rowAccredito("IDEvFormParticolare"))) AndAlso CInt(rowAccredito("IDEvFormParticolare")) > 0 Then

                    If CDate(rowAccredito("DataEvento")).Year <> AnnoVar Then

                        For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                            If ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i) Then
                                ConteggioCreditiComputabiliParziali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i)
                            End If
                        Next
                        For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                            TotaleCreditiComputabiliParziali(i) += ConteggioCreditiComputabiliParziali(i)
                        Next
                        For i = 1 To ConteggioCreditiObbligatoriParziali.Length - 1
                            TotaleCreditiObbligatoriParziali(i) += ConteggioCreditiObbligatoriParziali(i)
                        Next
                        For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                            TotaleCreditiTotaliParziali(i) += ConteggioCreditiTotaliParziali(i)
                        Next

                        Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
                        Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)
                        Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)
                    End If
                    AnnoVar = CDate(rowAccredito("DataEvento")).Year

                    DettaglioCreditiAutocertificatiEvParticolari.DataEvento = rowAccredito("DataEvento")
                    DettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = Me.cComputeCredits.GetDescrizioneEvFormParticolare(rowAccredito("IDEvFormParticolare"))
                    DettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = rowAccredito("IDEvFormParticolare")
                    ' The description starts with TitoloEdizione and appends each non-empty extra
                    ' field as " -  Label: value" in a fixed order; null or empty fields are
                    ' skipped. With title T, AttPartCitta C and nothing else, the result is "T -
                    ' Città: C". With no title and only AttPartEditore E, the result begins with
                    ' the separator: " -  Editore: E".
                    DettaglioCreditiAutocertificatiEvParticolari.Descrizione = IIf(Not Utils.NullToString(rowAccredito("TitoloEdizione"), "").Equals(""), (Utils.NullToString(rowAccredito("TitoloEdizione"), "")), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartCitta"), "").Equals(""), " -  Città: " + Utils.NullToString(rowAccredito("AttPartCitta"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartSedeUnivIstTecnico"), "").Equals(""), " -  Sede Universitaria/Istituto Tecnico: " + Utils.NullToString(rowAccredito("AttPartSedeUnivIstTecnico"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartCorsoUniversitario"), "").Equals(""), " -  Corso Universitario: " + Utils.NullToString(rowAccredito("AttPartCorsoUniversitario"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartTipoIncaricoContratto"), "").Equals(""), " -  Tipo Incarico/Contratto: " + Utils.NullToString(rowAccredito("AttPartTipoIncaricoContratto"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartEsameSostenuto"), "").Equals(""), " -  Esame Sostenuto: " + Utils.NullToString(rowAccredito("AttPartEsameSostenuto"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartCFUConseguiti"), "").Equals(""), " -  CFU Conseguiti: " + Utils.NullToString(rowAccredito("AttPartCFUConseguiti"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartCommissioneOrganismo"), "").Equals(""), " -  Commissione/Organismo: " + Utils.NullToString(rowAccredito("AttPartCommissioneOrganismo"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartDataRiunione"), "").Equals(""), " -  Data Riunione: " + Utils.NullToString(rowAccredito("AttPartDataRiunione"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartNomeRivista"), "").Equals(""), " -  Nome Rivista: " + Utils.NullToString(rowAccredito("AttPartNomeRivista"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartTitoloPubblicazione"), "").Equals(""), " -  Titolo Pubblicazione: " + Utils.NullToString(rowAccredito("AttPartTitoloPubblicazione"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartNomeCuratore"), "").Equals(""), " -  Nome Curatore: " + Utils.NullToString(rowAccredito("AttPartNomeCuratore"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartEditore"), "").Equals(""), " -  Editore: " + Utils.NullToString(rowAccredito("AttPartEditore"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartAnnoPubblicazione"), "").Equals(""), " -  Anno Pubblicazione: " + Utils.NullToString(rowAccredito("AttPartAnnoPubblicazione"), ""), "").ToString + IIf(Not Utils.NullToString(rowAccredito("AttPartNumCart1500Battute"), "").Equals(""), " -  Numero Cartelle da 1500 Battute: " + Utils.NullToString(rowAccredito("AttPartNumCart1500Battute"), ""), "").ToString

                    DettaglioCreditiAutocertificatiEvParticolari.Crediti = CDbl(rowAccredito("NumCrediti")) / 10
                    DettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatori = rowAccredito("flgCreditiSpecifici")

                    DettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = 0
                    DettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = 0
                    DettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = 0
                    DettaglioCreditiAutocertificatiEvParticolari.flgTotali = False

                    p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DettaglioCreditiAutocertificatiEvParticolari)

                    DettaglioCreditiAutocertificatiEvParticolari.CleanData()

                    ' These yearly sums per type are capped only when the year closes or when the
                    ' loop ends.
                    ConteggioCreditiTotaliParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                    ConteggioCreditiComputabiliParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                    If rowAccredito("flgCreditiSpecifici") Then
                        ConteggioCreditiObbligatoriParziali(rowAccredito("IDEvFormParticolare")) += CDbl(rowAccredito("NumCrediti")) / 10
                    End If
                End If
            Next

            For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                If ConteggioCreditiComputabiliParziali(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i) Then
                    ConteggioCreditiComputabiliParziali(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i)
                End If
            Next
            For i = 1 To ConteggioCreditiComputabiliParziali.Length - 1
                TotaleCreditiComputabiliParziali(i) += ConteggioCreditiComputabiliParziali(i)
            Next
            For i = 1 To ConteggioCreditiObbligatoriParziali.Length - 1
                TotaleCreditiObbligatoriParziali(i) += ConteggioCreditiObbligatoriParziali(i)
            Next
            For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                TotaleCreditiTotaliParziali(i) += ConteggioCreditiTotaliParziali(i)
            Next
            Array.Clear(ConteggioCreditiTotaliParziali, 0, ConteggioCreditiTotaliParziali.Length)
            Array.Clear(ConteggioCreditiObbligatoriParziali, 0, ConteggioCreditiObbligatoriParziali.Length)
            Array.Clear(ConteggioCreditiComputabiliParziali, 0, ConteggioCreditiComputabiliParziali.Length)

            ' As in the certified variant, one totals line is emitted per type with a positive
            ' period total, in ascending ID order.
            For i = 1 To ConteggioCreditiTotaliParziali.Length - 1
                If TotaleCreditiTotaliParziali(i) > 0 Then

                    DettaglioCreditiAutocertificatiEvParticolari.CleanData()

                    DettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = i
                    DettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    DettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = TotaleCreditiTotaliParziali(i)
                    DettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = TotaleCreditiComputabiliParziali(i)
                    DettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = TotaleCreditiObbligatoriParziali(i)
                    DettaglioCreditiAutocertificatiEvParticolari.flgTotali = True

                    p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DettaglioCreditiAutocertificatiEvParticolari)
                End If
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists cancelled credits: rows flagged as annulled but not disabled, with event date, credits
    ''' and approval date all present. Null flags are tested before CBool, so a row with a null flag
    ''' is left out. There is no totals line and no grouping; rows keep their table order, and the
    ''' cancellation reason comes from NomeAnnullamento.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAnnullatiInternal()

        Dim DettaglioCreditiAnnullati As modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct

        Try
            Me.p_DatiEcDettaglioCreditiAnnullati = Nothing
            Me.p_DatiEcDettaglioCreditiAnnullati = New Collection

            DettaglioCreditiAnnullati.CleanData()

            For Each rowAccredito As DataRow In cComputeCredits.TabellaAccrediti.Rows

                If (Not IsDBNull(rowAccredito("DataEvento"))) And _
                    ((Not IsDBNull(rowAccredito("flgAnnullato"))) AndAlso CBool(rowAccredito("flgAnnullato"))) And _
                    ((Not IsDBNull(rowAccredito("flgDisabilitato"))) AndAlso Not CBool(rowAccredito("flgDisabilitato"))) And _
                    (Not IsDBNull(rowAccredito("NumCrediti"))) And (Not IsDBNull(rowAccredito("DataApprovazione"))) Then

                    DettaglioCreditiAnnullati.DataEvento = rowAccredito("DataEvento")
                    DettaglioCreditiAnnullati.TipoEvento = Utils.NullToString(rowAccredito("TipoEdizione"), "")
                    DettaglioCreditiAnnullati.TipoAnnullamento = Utils.NullToString(rowAccredito("NomeAnnullamento"), "")

                    DettaglioCreditiAnnullati.Descrizione = rowAccredito("TitoloEdizione")
                    ' Converted from tenths as elsewhere. These rows are excluded from every other
                    ' section, because all the other filters require flgAnnullato to be False.
                    DettaglioCreditiAnnullati.Crediti = CDbl(rowAccredito("NumCrediti")) / 10
                    DettaglioCreditiAnnullati.flgCreditiObbligatori = rowAccredito("flgCreditiSpecifici")
                    p_DatiEcDettaglioCreditiAnnullati.Add(DettaglioCreditiAnnullati)

                    DettaglioCreditiAnnullati.CleanData()

                End If
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one exemption entry per calendar year in the range, inclusive at both ends, keyed by
    ''' the year as text. A range running from the middle of one year to the end of the year two
    ''' later gives three entries. Each entry holds the exempted and mandatory exempted credits from
    ''' cComputeCredits, together with the description returned for that year.
    ''' </summary>
    Protected Overrides Sub ConteggiEsenzioniInternal()
        Try
            Me.p_DatiEsenzioni = Nothing
            Me.p_DatiEsenzioni = New Collection

            Dim Progressivo As Integer
            Dim Descrizione As String

            Dim DatiEsenzioniTemp As modDataStructures.DatiEcEsenzioniStruct

            DatiEsenzioniTemp = Nothing
            DatiEsenzioniTemp.CleanData()

            For Progressivo = cComputeCredits.dateFrom.Year To cComputeCredits.dateTo.Year
                ' Descrizione is reset before each call and stored after it, so text from a
                ' previous year cannot carry into a year for which the call leaves it unset.
                Descrizione = Nothing

                DatiEsenzioniTemp.Periodo = Progressivo.ToString
                DatiEsenzioniTemp.CreditiEsentati = Me.cComputeCredits.GetCreditiEsentatiPerAnno(Progressivo, Descrizione)
                DatiEsenzioniTemp.CreditiEsentatiObbligatori = Me.cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(Progressivo)
                DatiEsenzioniTemp.Descrizione = Descrizione

                ' Collection.Add throws on a repeated key, but the loop produces each year only
                ' once, so every key is new.
                p_DatiEsenzioni.Add(DatiEsenzioniTemp, DatiEsenzioniTemp.Periodo)

                DatiEsenzioniTemp.CleanData()
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

#End Region

End Class
