' Builds a person's continuing-education credit statement by reading the accreditation rows held
' by cComputeCredits and summing them into in-memory collections. It also writes rows into the
' dsReportOut tables, which data adapters push to the database. The credit engine is chosen from
' the configured order type code. Every counting entry point calls
' cComputeCredits.ConteggioComplessivoPeriodo before anything else, and each counting method then
' walks TabellaAccrediti on its own and replaces its own collection. Credit counts are stored in
' tenths and divided by 10 throughout. Special-event types index fixed arrays by
' IDEvFormParticolare, and per-type limits plus a cap for year annoZeroVerificheCFP_ING bound the
' computable amounts.
Option Compare Text
Imports System.Data.OleDb
Public Class clsComputeCreditsOut_ING
    Inherits clsComputeCreditsOut

    ''' <summary>
    ''' Stores both connections and the optional cache, then asks clsComputeCreditsCreator for the
    ''' credit engine that matches the order type code read through conn. The same cache instance is
    ''' handed to that engine, so this object and the engine work on one cache. askingForm may be
    ''' Nothing and is passed on unchanged.
    ''' </summary>
    Public Sub New(ByVal conn As OleDbConnection, ByVal connTempDB As OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date, ByVal pIDVincoloGruppoAnni As Integer, Optional ByVal askingForm As System.Windows.Forms.Form = Nothing, Optional parCacheCreditsData As clsCreditsCache = Nothing)
        connection = conn
        p_connTempDB = connTempDB
        cacheCredits = parCacheCreditsData
        ' All later counting goes through cComputeCredits, so this factory call has to succeed
        ' before any other member of the class is used. The year-group constraint id is copied
        ' onto the engine right after creation, before any counting method can run.
        cComputeCredits = clsComputeCreditsCreator.Instance.CreateComputeCredits(FpcConfig.GetCodTipoOrdine(conn, False, Nothing), conn, IDPersona, dateStart, dateStop, askingForm, cacheCredits, 0)
        cComputeCredits.IDVingoloGruppoAnni = pIDVincoloGruppoAnni

        'inizializzo le collection: se istanzio un nuovo oggetto all'atto della dereferenziazione
        'la collection corrispondente, questa viene rilasciata e le viene riassegnato un nuovo spazio. In questo modo
        'le collection vengono sempre dimensionate opportunamente senza doverle svuotare per tutta la durata
        'dell'elaborazione
        p_DatiEcConteggiAnnuali = New Collection
        p_DatiEcConteggiListaRiassuntiva = New Collection
        p_DatiEcDettaglioCreditiAnnullati = New Collection
        p_DatiEcDettaglioCreditiAutocertificati = New Collection
        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiCertificati = New Collection
        p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
        ' Each counting method below replaces its collection with a fresh one rather than clearing
        ' it. A section that is never computed therefore keeps the empty collection created here
        ' rather than a null reference.
        p_DatiEsenzioni = New Collection

        InitSystemDataManagement()

        'per default il conteggio viene effettuato
        p_ContinueToOuting = True
    End Sub

    ''' <summary>
    ''' Runs every counting step in a fixed order. ConteggioComplessivoPeriodo comes first, before
    ''' any step reads TabellaAccrediti. Then come the yearly counts, the summary list, the five
    ''' credit-detail lists, the exemptions and finally the engine's verifications starting from
    ''' annoZeroVerificheCFP_ING. An exception from any step stops the remaining steps.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal()
        Try
            cComputeCredits.ConteggioComplessivoPeriodo()

            'Conteggio Annualità 
            ConteggiAnnuali()

            'Conteggio lista riassuntiva 
            ConteggiListaRiassuntiva()

            '-------------------------------
            'Conteggi dettaglio crediti 
            '-------------------------------
            'certificati
            DettaglioCreditiCertificati()

            'certificati con eventi particolari
            DettaglioCreditiCeritifcatiEvParticolari()

            'autocertificati
            DettaglioCreditiAutocertificati()

            'autocertificati e eventi particolari
            DettaglioCreditiAutocertificatiEvParticolari()

            'crediti annullati
            DettaglioCreditiAnnullati()

            'conteggio esenzioni
            ConteggiEsenzioni()

            'Conteggi verifiche crediti 
            cComputeCredits.ConteggiVerifiche(ISIConstants.annoZeroVerificheCFP_ING)

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace;
            ' the Try block adds no handling of its own.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same steps as the parameterless overload, but each step runs only when its flag in
    ''' ECSection converts to True. A key missing from the Hashtable yields Nothing, which CBool
    ''' turns into False, so an absent section is skipped. A flag that CBool cannot convert, such as
    ''' a non-numeric string, throws InvalidCastException. ConteggioComplessivoPeriodo always runs.
    ''' The order differs from the full overload: the summary list comes before the yearly counts,
    ''' and exemptions and verifications come before the detail lists.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal(ECSection As Collections.Hashtable)
        Try
            cComputeCredits.ConteggioComplessivoPeriodo()

            If CBool(ECSection("DatiEcConteggiListaRiassuntiva")) Then
                'Conteggio lista riassuntiva 
                ConteggiListaRiassuntiva()
            End If

            If CBool(ECSection("DatiEcConteggiAnnuali")) Then
                'Conteggio Annualità 
                ConteggiAnnuali()
            End If

            If CBool(ECSection("DatiEcEsenzioni")) Then
                'conteggio esenzioni
                ConteggiEsenzioni()
            End If

            ' ConteggiVerifiche is given only the start year annoZeroVerificheCFP_ING and none of
            ' the collections built in this class, so it runs here even when the yearly or
            ' exemption sections are switched off.
            If CBool(ECSection("DatiEcVerifiche")) Then
                'Conteggi verifiche crediti 
                cComputeCredits.ConteggiVerifiche(ISIConstants.annoZeroVerificheCFP_ING)
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiCertificati")) Then
                'certificati
                DettaglioCreditiCertificati()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari")) Then
                'certificati con eventi particolari
                DettaglioCreditiCeritifcatiEvParticolari()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificati")) Then
                'autocertificati
                DettaglioCreditiAutocertificati()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Then
                'autocertificati con eventi particolari
                DettaglioCreditiAutocertificatiEvParticolari()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAnnullati")) Then
                'crediti annullati
                DettaglioCreditiAnnullati()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes every report section in a fixed order. Person data and the whole-period count come
    ''' first, the four credit-detail groups in the middle, and exemptions and verifications last.
    ''' Any exception stops the remaining sections and is rethrown.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal()
        Try
            'carica la data table utilizzata per il report di output con
            FillPersonDataDTable()

            'I dati del conteggio complessivo del periodo riguardanti
            FillConteggioComplessivoPeriodoDataDtable()

            'Conteggi annualità riguardante
            FillConteggiAnnualiDataDTable()

            'Conteggi lista riassuntiva 
            FillConteggiListaRiassuntivaDataDTable()

            '---------------------------------------
            'Conteggi dettaglio crediti Certificati
            '---------------------------------------
            'Crediti Certificati senza eventi particolari 
            FillDettaglioCreditiCertificatiDataDTable()

            'Crediti Certificati con eventi particolari 
            FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()


            '------------------------------------------
            'Conteggi dettaglio crediti Autocertificati
            '------------------------------------------
            'Crediti autocertificati senza eventi particolari 
            FillDettaglioCreditiAutocertificatiDataDTable()

            'Crediti autocertificati con eventi particolari 
            '(in questa edizione si aggiunge oltre al tipo di evento la descrizione)
            '---------------------------------------------------------------------------
            FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()


            '-------------------------------------
            'Conteggi dettaglio crediti annullati
            '-------------------------------------
            FillDettaglioCreditiAnnullatiDataDTable()

            'Conteggio esenzioni
            FillConteggiEsenzioniDataDTable()

            'Conteggi verifiche crediti 
            FillVerifiche()


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like FillAllDataDTableInternal, but each section is written only when its ECSection
    ''' flag converts to True, with the same missing-key-means-False rule as
    ''' ComputeCreditsInternal(ECSection). Person data and the whole-period count are written
    ''' unconditionally. Passing the same flags as to ComputeCreditsInternal(ECSection) keeps the
    ''' written sections in line with the computed ones.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal(ECSection As Collections.Hashtable)
        Try
            'carica la data table utilizzata per il report di output con
            FillPersonDataDTable()

            'I dati del conteggio complessivo del periodo riguardanti
            FillConteggioComplessivoPeriodoDataDtable()

            If CBool(ECSection("DatiEcConteggiListaRiassuntiva")) Then
                'Conteggi lista riassuntiva 
                FillConteggiListaRiassuntivaDataDTable()
            End If

            If CBool(ECSection("DatiEcConteggiAnnuali")) Then
                'Conteggi annualità riguardante
                FillConteggiAnnualiDataDTable()
            End If

            If CBool(ECSection("DatiEcEsenzioni")) Then
                'Conteggio esenzioni
                FillConteggiEsenzioniDataDTable()
            End If

            If CBool(ECSection("DatiEcVerifiche")) Then
                'Conteggi verifiche crediti 
                FillVerifiche()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiCertificati")) Then
                '---------------------------------------
                'Conteggi dettaglio crediti Certificati
                '---------------------------------------
                'Crediti Certificati senza eventi particolari 
                FillDettaglioCreditiCertificatiDataDTable()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari")) Then
                'Crediti Certificati con eventi particolari 
                FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificati")) Then
                '------------------------------------------
                'Conteggi dettaglio crediti Autocertificati
                '------------------------------------------
                'Crediti autocertificati senza eventi particolari 
                FillDettaglioCreditiAutocertificatiDataDTable()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari")) Then
                'Crediti autocertificati con eventi particolari 
                '(in questa edizione si aggiunge oltre al tipo di evento la descrizione)
                '---------------------------------------------------------------------------
                FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            End If

            If CBool(ECSection("DatiEcDettaglioCreditiAnnullati")) Then
                '-------------------------------------
                'Conteggi dettaglio crediti annullati
                '-------------------------------------
                FillDettaglioCreditiAnnullatiDataDTable()
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one DatiEcVerifiche row per calendar year from annoZeroVerificheCFP_ING through the
    ''' current clock year, plus an optional summary row. Each row takes its values from
    ''' cComputeCredits.DatiVerifiche, keyed by the year as text. A year with no entry still gets a
    ''' row, whose values are those left by CleanData. Example: with verification data for only two
    ''' of three years, three rows are still written and the missing year carries cleared values.
    ''' </summary>
    Protected Overrides Sub FillVerificheInternal()
        Try
            Dim iRow As Integer
            '------------------
            'alimentao tabella
            '------------------
            Dim verificheData As modDataStructures.DatiEcVerificheStruct

            ' The upper bound is Now.Year, not the report's end date, so the number of rows grows
            ' with the system date. If annoZeroVerificheCFP_ING were later than the current year,
            ' no yearly rows would be written.
            For i As Integer = ISIConstants.annoZeroVerificheCFP_ING To Now.Year
                ' Clearing before the lookup keeps a year without an entry from inheriting the
                ' previous year's values in verificheData.
                verificheData.CleanData()
                If cComputeCredits.DatiVerifiche.ContainsKey(i.ToString) Then
                    verificheData = cComputeCredits.DatiVerifiche(i.ToString)
                End If
                'carico il datarow
                Dim row As DataRow = dsReportOut.Tables("DatiEcVerifiche").NewRow()
                row("IDEC") = IDEC
                row("IDPersona") = cComputeCredits.IDPersonaReport
                ' The yearly rows get the text "anno " plus the year, which keeps them distinct
                ' from the summary row labelled namePeriodoVerifiche_ING.
                row("Periodo") = "anno " & i.ToString
                row("DescEsentato") = verificheData.DescEsentato
                row("ConteggioCreditiTotali") = verificheData.ConteggioCreditiTotali
                row("ConteggioCreditiComputabili") = verificheData.ConteggioCreditiComputabili
                row("ConteggioCreditiCertificati") = verificheData.ConteggioCreditiCertificati
                row("ConteggioCreditiAutocertificati") = verificheData.ConteggioCreditiAutocertificati
                row("ConteggioCreditiObbligatori") = verificheData.ConteggioCreditiObbligatori
                row("ConteggioCreditiEsentati") = verificheData.ConteggioCreditiEsentati
                row("ConteggioCreditiEsentatiObbligatori") = verificheData.ConteggioCreditiEsentatiObbligatori
                row("flgCreditiComputabiliOk") = verificheData.flgCreditiComputabiliOk
                row("flgCreditiObbligatoriOk") = verificheData.flgCreditiObbligatoriOk
                row("flgPeriodoOk") = verificheData.flgPeriodoOk
                row("flgVerificaComplessivaOk") = verificheData.flgVerificaComplessivaOk

                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(row)

                iRow = iRow + 1

                row = Nothing
            Next

            ' Cleared again so the summary row does not reuse the last year's values when the
            ' engine holds nothing under namePeriodoVerifiche_ING.
            verificheData.CleanData()
            'se devo verificare se i crediti sono congrui ho bisono di aggiungere un ulteriore riga
            If VerificaFineGruppoPeriodi Then
                ' The summary row uses the fixed key namePeriodoVerifiche_ING both for the lookup
                ' and as its Periodo text. The engine must therefore store its group-level result
                ' under exactly that key for the row to carry real values.
                If cComputeCredits.DatiVerifiche.ContainsKey(ISIConstants.namePeriodoVerifiche_ING) Then
                    verificheData = cComputeCredits.DatiVerifiche(ISIConstants.namePeriodoVerifiche_ING)
                End If
                'carico il datarow
                Dim row As DataRow = Nothing
                row = dsReportOut.Tables("DatiEcVerifiche").NewRow()
                row("IDEC") = IDEC
                row("IDPersona") = cComputeCredits.IDPersonaReport
                row("Periodo") = ISIConstants.namePeriodoVerifiche_ING
                row("DescEsentato") = verificheData.DescEsentato
                row("ConteggioCreditiTotali") = verificheData.ConteggioCreditiTotali
                row("ConteggioCreditiComputabili") = verificheData.ConteggioCreditiComputabili
                row("ConteggioCreditiCertificati") = verificheData.ConteggioCreditiCertificati
                row("ConteggioCreditiAutocertificati") = verificheData.ConteggioCreditiAutocertificati
                row("ConteggioCreditiObbligatori") = verificheData.ConteggioCreditiObbligatori
                row("ConteggioCreditiEsentati") = verificheData.ConteggioCreditiEsentati
                row("ConteggioCreditiEsentatiObbligatori") = verificheData.ConteggioCreditiEsentatiObbligatori
                row("flgCreditiComputabiliOk") = verificheData.flgCreditiComputabiliOk
                row("flgCreditiObbligatoriOk") = verificheData.flgCreditiObbligatoriOk
                row("flgPeriodoOk") = verificheData.flgPeriodoOk
                row("flgVerificaComplessivaOk") = verificheData.flgVerificaComplessivaOk

                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(row)
                row = Nothing

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Pushes each report table to the database through its own data adapter, in the order below.
    ''' No transaction spans these calls in this method. If one Update throws, the tables updated
    ''' before it stay written and the later ones are not attempted. Update sends only rows whose
    ''' RowState marks them as added, modified or deleted. ProcessiEC is not flushed here; the
    ''' process-creation methods write it themselves.
    ''' </summary>
    Protected Overrides Sub FlushAllDataDTableInternal()
        Try
            'aggiorna il db con il contenuto della data table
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
    ''' IDProcess is both input and output. A value of -1 asks for a new ProcessiEC row to be
    ''' inserted and its id returned through IDProcess. Any other value is taken as an existing
    ''' process and is only stored in p_IDOutputProcess. A new row is written at once through
    ''' daReportOutProcessiEC, not at flush time, and starts with flgTerminato False and the
    ''' engine's period bounds.
    ''' </summary>
    Protected Overrides Sub CreateProcessForPrintInternal(description As String, processType As Integer, ByRef IDProcess As Integer)
        Try
            If IDProcess = -1 Then
                Dim row As DataRow
                row = dsReportOut.Tables("ProcessiEC").NewRow
                row("Descrizione") = description
                row("TipoProcesso") = processType
                row("flgTerminato") = False
                row("DataIns") = Date.Now
                row("ECperiodoDataDa") = cComputeCredits.dateFrom
                row("ECperiodoDataA") = cComputeCredits.dateTo
                ' Each double-quote character in the configured town name is doubled, so a name
                ' with one quote ends up with two in its place. The text is then joined with ", "
                ' to today's date, formatted with the day, the full month name and a four-digit
                ' year in the current culture.
                Dim ECluogoEdataPerPieDiPagina As String = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & Now.ToString("d MMMM yyyy")
                row("ECluogoEdataPerPieDiPagina") = ECluogoEdataPerPieDiPagina
                row("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                ' The order title gets the same quote doubling as the town name before it is
                ' stored for the page header.
                row("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                dsReportOut.Tables("ProcessiEC").Rows.Add(row)
                ' Update runs before GetPrintProcessID, so the new process row already exists in
                ' the database when the id is looked up.
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                'calcolo l'ID del processo 
                IDProcess = GetPrintProcessID()
                row = Nothing
            End If
            ' Runs on both paths, so later output steps use whichever id was created here or
            ' passed in.
            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like CreateProcessForPrintInternal and also stores the publication period id and name
    ''' on a new process row. With the defaults, ECIDPeriodoPubblicazione is written as -1 and
    ''' ECNomePeriodoPubblicazione gets Nothing. When IDProcess is already set, both optional
    ''' arguments are ignored.
    ''' </summary>
    Protected Overrides Sub CreateProcessForExportToWebInternal(description As String, processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)
        Try
            If IDProcess = -1 Then
                Dim row As DataRow
                row = dsReportOut.Tables("ProcessiEC").NewRow
                row("Descrizione") = description
                row("TipoProcesso") = processType
                row("flgTerminato") = False
                row("DataIns") = Date.Now
                row("ECperiodoDataDa") = cComputeCredits.dateFrom
                row("ECperiodoDataA") = cComputeCredits.dateTo
                Dim ECluogoEdataPerPieDiPagina As String = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & Now.ToString("d MMMM yyyy")
                row("ECluogoEdataPerPieDiPagina") = ECluogoEdataPerPieDiPagina
                row("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                row("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                row("ECIDPeriodoPubblicazione") = IDPeriodoPubblicazione
                row("ECNomePeriodoPubblicazione") = NomePeriodoPubblicazione
                dsReportOut.Tables("ProcessiEC").Rows.Add(row)
                ' The new row is sent to the database immediately, and its id is then fetched by
                ' GetPrintProcessID, the same lookup the print variant uses.
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                'calcolo l'ID del processo 
                IDProcess = GetPrintProcessID()
                row = Nothing
            End If
            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one DatiEcConteggiAnnuali entry per event year found in TabellaAccrediti, keyed by
    ''' the year text. For counted rows it sums total, mandatory, certified and self-certified
    ''' credits. The computable amount is the ordinary credits plus each special-event type's
    ''' credits, each type capped at its own limit. For year annoZeroVerificheCFP_ING that sum is
    ''' further capped at maxCFP2013Nr_ING. Exempted and mandatory-exempted credits are fetched from
    ''' the engine when a year closes.
    ''' </summary>
    Protected Overrides Sub ConteggiAnnualiInternal()
        Try
            Dim iComunicazioneRow As modDataStructures.DatiEcConteggiAnnualiStruct
            Dim tmpDataTebellaRow As DataRow
            Dim previusYear As Integer
            Dim conteggioCreditiComputabiliTotale As Double
            Dim conteggioCreditiComputabiliExtraEventi As Double
            ' Dim a(n) gives n+1 slots, 0 to numEvFormParticolari. The array is indexed directly
            ' by IDEvFormParticolare, so every id must lie within that range or
            ' IndexOutOfRangeException stops the count. The capping loops start at 1, so slot 0
            ' never contributes.
            Dim conteggioCreditiComputabiliEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim iR As Integer
            p_DatiEcConteggiAnnuali = Nothing
            p_DatiEcConteggiAnnuali = New Collection

            iComunicazioneRow = New modDataStructures.DatiEcConteggiAnnualiStruct
            iComunicazioneRow.CleanData()
            ' previusYear starts at the engine's yearFrom. The first counted row therefore
            ' triggers a year close only when its event year differs from yearFrom.
            previusYear = cComputeCredits.yearFrom
            conteggioCreditiComputabiliTotale = 0
            conteggioCreditiComputabiliExtraEventi = 0
            Array.Clear(conteggioCreditiComputabiliEvFormParticolari, 0, conteggioCreditiComputabiliEvFormParticolari.Length)
            For Each tmpDataTebellaRow In cComputeCredits.TabellaAccrediti.Rows
                ' A year is closed when the event year of a counted row differs from previusYear,
                ' so TabellaAccrediti must come grouped by year in event-date order. And does not
                ' short-circuit here. flgAnnullato and flgDisabilitato are cast with CBool on
                ' every row and must never be DBNull. DataEvento is read on every counted row.
                If Not CBool(tmpDataTebellaRow("flgAnnullato")) And
                    Not CBool(tmpDataTebellaRow("flgDisabilitato")) And
                    Not IsDBNull(tmpDataTebellaRow("NumCrediti")) And
                    Not IsDBNull(tmpDataTebellaRow("DataApprovazione")) Then

                    'verifico quando un anno solare "finisce"
                    If CDate(tmpDataTebellaRow("DataEvento")).Year <> previusYear Then

                        ' A year is closing here. Each special type's accumulated credits are
                        ' capped at GetLimiteCreditiEvFormParticolari(type, -1) and added to the
                        ' running computable total. Example: with a limit of 5, an accumulated 7.5
                        ' adds 5 and an accumulated 3.2 adds 3.2. IIf evaluates all its arguments,
                        ' so the limit is fetched twice per type on every pass.
                        For iR = 1 To conteggioCreditiComputabiliEvFormParticolari.Length - 1
                            conteggioCreditiComputabiliTotale = conteggioCreditiComputabiliTotale + CDbl(IIf(conteggioCreditiComputabiliEvFormParticolari(iR) > cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), conteggioCreditiComputabiliEvFormParticolari(iR)))
                        Next

                        ' Only year annoZeroVerificheCFP_ING has an overall cap: the capped
                        ' special credits plus the ordinary credits are limited to
                        ' maxCFP2013Nr_ING, while other years keep the full sum. Example: if the
                        ' sum is 18 and maxCFP2013Nr_ING is lower, the entry gets maxCFP2013Nr_ING
                        ' instead of 18.
                        If previusYear = ISIConstants.annoZeroVerificheCFP_ING Then
                            If conteggioCreditiComputabiliTotale + conteggioCreditiComputabiliExtraEventi > ISIConstants.maxCFP2013Nr_ING Then
                                iComunicazioneRow.ConteggioCreditiComputabili = ISIConstants.maxCFP2013Nr_ING
                            Else
                                iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliTotale + conteggioCreditiComputabiliExtraEventi
                            End If
                        Else
                            iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliTotale + conteggioCreditiComputabiliExtraEventi
                        End If

                        'ho il cambio anno: quindi aggiungo i dati
                        'l'acquisizione dei crediti esentati per anno viene fatta considerando sia i periodi di esenzione a intero anno
                        'che quelli a parziale anno (e che siano esclusivamente esenzioni: sono esclusi per esempio i periodi di malattia)
                        iComunicazioneRow.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(previusYear, Nothing)
                        'i crediti esentati specifici vengono calcolati sul periodo di parziale durata
                        iComunicazioneRow.ConteggioCreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(previusYear)
                        ' The entry is keyed by Anno, and Collection.Add throws ArgumentException
                        ' on a duplicate key. A year that reappears in TabellaAccrediti after
                        ' another year has started would therefore stop the whole count. The
                        ' exemption amounts above are read for previusYear, the year being closed,
                        ' not the year of the current row.
                        p_DatiEcConteggiAnnuali.Add(iComunicazioneRow, iComunicazioneRow.Anno, Nothing, Nothing)

                        'ora azzero e ricomincio
                        iComunicazioneRow.CleanData()
                        ' The accumulators are reset before the current row is added, so the row
                        ' that triggered the change becomes the first row of the new year.
                        conteggioCreditiComputabiliTotale = 0
                        conteggioCreditiComputabiliExtraEventi = 0
                        Array.Clear(conteggioCreditiComputabiliEvFormParticolari, 0, conteggioCreditiComputabiliEvFormParticolari.Length)
                    End If

                    ' Anno is set only once per year, from the first counted row after the entry
                    ' was cleared, and that value later becomes the collection key.
                    If iComunicazioneRow.Anno = Nothing Then
                        iComunicazioneRow.Anno = CDate(tmpDataTebellaRow("DataEvento")).Year.ToString
                    End If

                    '------------------------------------------------------------
                    'Inserisco gli accrediti nella comunicazione, sommando gli 
                    'accrediti dello stesso anno arrotondati al decimo
                    '------------------------------------------------------------
                    'aggiungo o nuovo accredito
                    iComunicazioneRow.ConteggioCreditiTotali += CInt(tmpDataTebellaRow("NumCrediti")) / 10

                    'aggiungo i crediti obbligatori
                    If CBool(tmpDataTebellaRow("flgCreditiSpecifici")) Then
                        ' Mandatory credits are the subset of rows with flgCreditiSpecifici set,
                        ' so CBool needs that column to be non-null on every counted row. In this
                        ' method NumCrediti goes through CInt before the division, so a stored 15
                        ' adds 1.5. A fractional stored value is rounded to a whole tenth first.
                        ' The / operator returns a Double, so no further rounding occurs.
                        iComunicazioneRow.ConteggioCreditiObbligatori += CInt(tmpDataTebellaRow("NumCrediti")) / 10
                    End If

                    '.....se il credito è associato ad un evento particolare
                    If Not IsDBNull(tmpDataTebellaRow("IDEvFormParticolare")) AndAlso CInt(tmpDataTebellaRow("IDEvFormParticolare")) > 0 Then
                        'imposto l'ammontare dei crediti computabili
                        conteggioCreditiComputabiliEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CInt(tmpDataTebellaRow("NumCrediti")) / 10
                    End If

                    '....se il credito è associato ad un evento generico
                    'somma al conteggio dei crediti computabiloi nella tabella "principale" (evento normale)
                    If IsDBNull(tmpDataTebellaRow("IDEvFormParticolare")) OrElse CInt(tmpDataTebellaRow("IDEvFormParticolare")) = 0 Then
                        'somma al conteggio dei crediti computabiloi nella tabella "principale" (evento normale)
                        conteggioCreditiComputabiliExtraEventi += CInt(tmpDataTebellaRow("NumCrediti")) / 10
                    End If

                    'aggiungo ai totali dei crediti certificati
                    If Not CBool(tmpDataTebellaRow("flgAutocertificato")) Then
                        ' Each counted row feeds exactly one computable bucket: the special-type
                        ' array when IDEvFormParticolare is above 0, or the ordinary sum when it
                        ' is null or 0. A negative id falls in neither but still counts in the
                        ' totals. Certified and self-certified credits split on
                        ' flgAutocertificato, so their two sums always add up to
                        ' ConteggioCreditiTotali.
                        iComunicazioneRow.ConteggioCreditiCertificati += CInt(tmpDataTebellaRow("NumCrediti")) / 10
                    End If

                    'aggiungo ai totali dei crediti autocertificati
                    If CBool(tmpDataTebellaRow("flgAutocertificato")) Then
                        iComunicazioneRow.ConteggioCreditiAutocertificati += CInt(tmpDataTebellaRow("NumCrediti")) / 10
                    End If
                    ' Updated on every counted row, so the next row is compared with the latest
                    ' year seen rather than with the start year.
                    previusYear = CDate(tmpDataTebellaRow("DataEvento")).Year
                End If
            Next

            'completo il conteggio dell'ultimo anno

            For iR = 1 To conteggioCreditiComputabiliEvFormParticolari.Length - 1
                ' After the loop, the year still open is closed the same way as inside it. The
                ' loop itself only closes a year when a later year appears, so without this block
                ' the last year would be lost.
                conteggioCreditiComputabiliTotale = conteggioCreditiComputabiliTotale + CDbl(IIf(conteggioCreditiComputabiliEvFormParticolari(iR) > cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), conteggioCreditiComputabiliEvFormParticolari(iR)))
            Next

            If previusYear = ISIConstants.annoZeroVerificheCFP_ING Then
                If conteggioCreditiComputabiliTotale + conteggioCreditiComputabiliExtraEventi > ISIConstants.maxCFP2013Nr_ING Then
                    iComunicazioneRow.ConteggioCreditiComputabili = ISIConstants.maxCFP2013Nr_ING
                Else
                    iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliTotale + conteggioCreditiComputabiliExtraEventi
                End If
            Else
                iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliTotale + conteggioCreditiComputabiliExtraEventi
            End If
            'l'acquisizione dei crediti esentati per anno viene fatta considerando sia i periodi di esenzione a intero anno
            'che quelli a parziale anno (e che siano esclusivamente esenzioni: sono esclusi per esempio i periodi di malattia)
            iComunicazioneRow.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(previusYear, Nothing)
            'i crediti esentati specifici vengono calcolati sul periodo di parziale durata
            iComunicazioneRow.ConteggioCreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(previusYear)
            ' The last entry is keyed by Anno like the others, and its exemption amounts again
            ' come from previusYear.
            p_DatiEcConteggiAnnuali.Add(iComunicazioneRow, iComunicazioneRow.Anno, Nothing, Nothing)
            iComunicazioneRow.CleanData()
            conteggioCreditiComputabiliTotale = 0
            conteggioCreditiComputabiliExtraEventi = 0
            Array.Clear(conteggioCreditiComputabiliEvFormParticolari, 0, conteggioCreditiComputabiliEvFormParticolari.Length)
            iComunicazioneRow = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the summary list. For each event year it emits an ordinary-events line labelled
    ''' "Partecipazione ad Eventi" when that year has ordinary credits, then one line for each
    ''' special-event type with credits, in type-id order. Each line carries total, computable,
    ''' certified, self-certified and mandatory amounts. Only the computable value is capped: per
    ''' special type by that type's limit, and for ordinary credits in year annoZeroVerificheCFP_ING
    ''' by maxCFP2013Nr_ING. Entries are added without a key, so a repeated year does not throw
    ''' here.
    ''' </summary>
    Protected Overrides Sub ConteggiListaRiassuntivaInternal()
        Try
            Dim iR As Integer
            Dim iComunicazioneRow As modDataStructures.DatiEcConteggiListaRiassuntivaStruct
            Dim tmpDataTebellaRow As DataRow
            Dim previusYear As Integer
            ' Five parallel arrays, one slot per special type id from 0 to numEvFormParticolari,
            ' hold the per-type sums for the year being read. The five ExtraEventi scalars below
            ' hold the same sums for rows with no special type.
            Dim conteggioCreditiTotaliEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim conteggioCreditiComputabiliEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim conteggioCreditiCertificatiEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim conteggioCreditiAutocertificatiEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim conteggioCreditiObbligatoriEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim conteggioCreditiTotaliExtraEventi As Double
            Dim conteggioCreditiComputabiliExtraEventi As Double
            Dim conteggioCreditiCertificatiExtraEventi As Double
            Dim conteggioCreditiAutocertificatiExtraEventi As Double
            Dim conteggioCreditiObbligatoriExtraEventi As Double
            p_DatiEcConteggiListaRiassuntiva = Nothing
            p_DatiEcConteggiListaRiassuntiva = New Collection

            iComunicazioneRow = New modDataStructures.DatiEcConteggiListaRiassuntivaStruct
            iComunicazioneRow.CleanData()
            previusYear = cComputeCredits.yearFrom
            conteggioCreditiTotaliExtraEventi = 0
            conteggioCreditiComputabiliExtraEventi = 0
            conteggioCreditiCertificatiExtraEventi = 0
            conteggioCreditiAutocertificatiExtraEventi = 0
            conteggioCreditiObbligatoriExtraEventi = 0
            Array.Clear(conteggioCreditiTotaliEvFormParticolari, 0, conteggioCreditiTotaliEvFormParticolari.Length)
            Array.Clear(conteggioCreditiComputabiliEvFormParticolari, 0, conteggioCreditiTotaliEvFormParticolari.Length)
            Array.Clear(conteggioCreditiCertificatiEvFormParticolari, 0, conteggioCreditiCertificatiEvFormParticolari.Length)
            Array.Clear(conteggioCreditiAutocertificatiEvFormParticolari, 0, conteggioCreditiAutocertificatiEvFormParticolari.Length)
            Array.Clear(conteggioCreditiObbligatoriEvFormParticolari, 0, conteggioCreditiObbligatoriEvFormParticolari.Length)
            For Each tmpDataTebellaRow In cComputeCredits.TabellaAccrediti.Rows
                ' Same preconditions as in ConteggiAnnualiInternal. Rows must be grouped by event
                ' year. The flags must be non-null on every row, because And evaluates every
                ' operand. DataEvento is read on every counted row.
                If Not CBool(tmpDataTebellaRow("flgAnnullato")) And
                    Not CBool(tmpDataTebellaRow("flgDisabilitato")) And
                    Not IsDBNull(tmpDataTebellaRow("NumCrediti")) And
                    Not IsDBNull(tmpDataTebellaRow("DataApprovazione")) Then

                    'verifico quando un anno solare "finisce"
                    If CDate(tmpDataTebellaRow("DataEvento")).Year <> previusYear Then
                        'ho il cambio anno: quindi aggiungo i dati
                        'is are summarizing only year with at least a credit
                        If conteggioCreditiTotaliExtraEventi > 0 Then
                            ' The ordinary line is emitted only when the year's ordinary total is
                            ' above zero. A year with only special-event credits therefore gets no
                            ' "Partecipazione ad Eventi" line.
                            iComunicazioneRow.Anno = previusYear.ToString
                            iComunicazioneRow.Descrizione = "Partecipazione ad Eventi"
                            iComunicazioneRow.ConteggioCreditiTotali = conteggioCreditiTotaliExtraEventi
                            ' Ordinary computable credits are capped only in year
                            ' annoZeroVerificheCFP_ING. Unlike ConteggiAnnualiInternal, the capped
                            ' special-type amounts are not added to this value; they appear on
                            ' their own lines.
                            If previusYear = ISIConstants.annoZeroVerificheCFP_ING Then
                                If conteggioCreditiComputabiliExtraEventi > ISIConstants.maxCFP2013Nr_ING Then
                                    iComunicazioneRow.ConteggioCreditiComputabili = ISIConstants.maxCFP2013Nr_ING
                                Else
                                    iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliExtraEventi
                                End If
                            Else
                                iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliExtraEventi
                            End If

                            iComunicazioneRow.ConteggioCreditiCertificati = conteggioCreditiCertificatiExtraEventi
                            iComunicazioneRow.ConteggioCreditiAutocertificati = conteggioCreditiAutocertificatiExtraEventi
                            iComunicazioneRow.ConteggioCreditiObbligatori = conteggioCreditiObbligatoriExtraEventi
                            ' Added without a key, so the year is carried only in Anno and two
                            ' lines for the same year can coexist.
                            p_DatiEcConteggiListaRiassuntiva.Add(iComunicazioneRow)
                            iComunicazioneRow.CleanData()

                            conteggioCreditiTotaliExtraEventi = 0
                            conteggioCreditiComputabiliExtraEventi = 0
                            conteggioCreditiCertificatiExtraEventi = 0
                            conteggioCreditiAutocertificatiExtraEventi = 0
                            conteggioCreditiObbligatoriExtraEventi = 0
                        End If

                        ' Special types with credits in the closed year follow the ordinary line.
                        ' Each line's computable amount is the smaller of its sum and
                        ' GetLimiteCreditiEvFormParticolari(type, -1). Example: 4.0 credits
                        ' against a limit of 3 show a total of 4.0 and a computable amount of 3.
                        For iR = 1 To conteggioCreditiTotaliEvFormParticolari.Length - 1
                            'is are summarizing only events with at least a credit
                            If conteggioCreditiTotaliEvFormParticolari(iR) > 0 Then
                                iComunicazioneRow.CleanData()
                                iComunicazioneRow.Anno = previusYear.ToString
                                iComunicazioneRow.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(iR)
                                iComunicazioneRow.ConteggioCreditiTotali = conteggioCreditiTotaliEvFormParticolari(iR)
                                iComunicazioneRow.ConteggioCreditiComputabili = IIf(conteggioCreditiComputabiliEvFormParticolari(iR) > cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), conteggioCreditiComputabiliEvFormParticolari(iR))
                                iComunicazioneRow.ConteggioCreditiCertificati = conteggioCreditiCertificatiEvFormParticolari(iR)
                                iComunicazioneRow.ConteggioCreditiAutocertificati = conteggioCreditiAutocertificatiEvFormParticolari(iR)
                                iComunicazioneRow.ConteggioCreditiObbligatori = conteggioCreditiObbligatoriEvFormParticolari(iR)
                                p_DatiEcConteggiListaRiassuntiva.Add(iComunicazioneRow)
                            End If
                        Next
                        ' The per-type arrays are cleared on every year change, whether or not a
                        ' line was emitted, so the current row starts a fresh year.
                        Array.Clear(conteggioCreditiTotaliEvFormParticolari, 0, conteggioCreditiTotaliEvFormParticolari.Length)
                        Array.Clear(conteggioCreditiComputabiliEvFormParticolari, 0, conteggioCreditiComputabiliEvFormParticolari.Length)
                        Array.Clear(conteggioCreditiCertificatiEvFormParticolari, 0, conteggioCreditiCertificatiEvFormParticolari.Length)
                        Array.Clear(conteggioCreditiAutocertificatiEvFormParticolari, 0, conteggioCreditiAutocertificatiEvFormParticolari.Length)
                        Array.Clear(conteggioCreditiObbligatoriEvFormParticolari, 0, conteggioCreditiObbligatoriEvFormParticolari.Length)

                    End If

                    '------------------------------------------------------------
                    'Inserisco gli accrediti nella comunicazione, sommando gli 
                    'accrediti dello stesso anno arrotondati al decimo
                    '------------------------------------------------------------
                    'aggiungo o nuovo accredito

                    '------------------------------------------------
                    'se il credito è facente parte di un evento fissato
                    'devo conteggiarlo a parte
                    '------------------------------------------------
                    If Not IsDBNull(tmpDataTebellaRow("IDEvFormParticolare")) AndAlso CInt(tmpDataTebellaRow("IDEvFormParticolare")) > 0 Then
                        'imposto l'ammontare dei crediti totali
                        conteggioCreditiTotaliEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'aggiungo ai totali dei crediti autocertificati
                        If CBool(tmpDataTebellaRow("flgAutocertificato")) Then
                            ' Self-certified and certified sums split on flgAutocertificato, so
                            ' for each type they always add up to that type's total.
                            conteggioCreditiAutocertificatiEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        Else
                            conteggioCreditiCertificatiEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If
                        'imposto l'ammontare dei crediti computabili
                        'NB: l'ammontare dei crediti computabili non può superare la soglia
                        '    di crediti definita per l'evento particolare specifico
                        'NB2: la norma prevede che l'ammontare dei crediti computabili sia pari alla soglia 
                        '    per quegli eventi in cui si supera la soglia.
                        conteggioCreditiComputabiliEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'imposto l'ammontare dei crediti obbligatori
                        If CBool(tmpDataTebellaRow("flgCreditiSpecifici")) Then
                            conteggioCreditiObbligatoriEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If
                    Else
                        ' Rows with IDEvFormParticolare null or 0 go to the ordinary sums. A
                        ' negative id also lands here, because the branch above needs a value
                        ' above 0. NumCrediti goes through CDbl here rather than CInt as in
                        ' ConteggiAnnualiInternal, so a fractional stored value keeps its
                        ' fraction.
                        conteggioCreditiTotaliExtraEventi += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'aggiungo ai totali dei crediti autocertificati
                        If CBool(tmpDataTebellaRow("flgAutocertificato")) Then
                            conteggioCreditiAutocertificatiExtraEventi += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        Else
                            conteggioCreditiCertificatiExtraEventi += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If
                        'somma al conteggio dei crediti computabiloi nella tabella "principale" (evento normale)
                        conteggioCreditiComputabiliExtraEventi += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'imposto l'ammontare dei crediti obbligatori
                        If CBool(tmpDataTebellaRow("flgCreditiSpecifici")) Then
                            conteggioCreditiObbligatoriExtraEventi += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If
                    End If
                    ' Records the last counted year for the next row's comparison.
                    previusYear = CDate(tmpDataTebellaRow("DataEvento")).Year
                End If

            Next

            'completo il conteggio dell'ultimo anno
            'i is are summarizing only year with at least a credit
            If conteggioCreditiTotaliExtraEventi > 0 Then
                ' The final year is flushed exactly as at a year change. With no counted rows at
                ' all, every sum stays zero and nothing is added, so the collection comes back
                ' empty.
                iComunicazioneRow.Anno = previusYear.ToString
                iComunicazioneRow.Descrizione = "Partecipazione ad Eventi"
                iComunicazioneRow.ConteggioCreditiTotali = conteggioCreditiTotaliExtraEventi
                If previusYear = ISIConstants.annoZeroVerificheCFP_ING Then
                    If conteggioCreditiComputabiliExtraEventi > ISIConstants.maxCFP2013Nr_ING Then
                        iComunicazioneRow.ConteggioCreditiComputabili = ISIConstants.maxCFP2013Nr_ING
                    Else
                        iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliExtraEventi
                    End If
                Else
                    iComunicazioneRow.ConteggioCreditiComputabili = conteggioCreditiComputabiliExtraEventi
                End If
                iComunicazioneRow.ConteggioCreditiCertificati = conteggioCreditiCertificatiExtraEventi
                iComunicazioneRow.ConteggioCreditiAutocertificati = conteggioCreditiAutocertificatiExtraEventi
                iComunicazioneRow.ConteggioCreditiObbligatori = conteggioCreditiObbligatoriExtraEventi
                p_DatiEcConteggiListaRiassuntiva.Add(iComunicazioneRow)
                iComunicazioneRow.CleanData()

                conteggioCreditiTotaliExtraEventi = 0
                conteggioCreditiComputabiliExtraEventi = 0
                conteggioCreditiCertificatiExtraEventi = 0
                conteggioCreditiAutocertificatiExtraEventi = 0
                conteggioCreditiObbligatoriExtraEventi = 0
            End If

            ' Special-type lines of the final year, capped the same way as inside the loop.
            For iR = 1 To conteggioCreditiTotaliEvFormParticolari.Length - 1
                'is are summarizing only events with at least a credit
                If conteggioCreditiTotaliEvFormParticolari(iR) > 0 Then
                    iComunicazioneRow.CleanData()
                    iComunicazioneRow.Anno = previusYear.ToString
                    iComunicazioneRow.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(iR)
                    iComunicazioneRow.ConteggioCreditiTotali = conteggioCreditiTotaliEvFormParticolari(iR)
                    iComunicazioneRow.ConteggioCreditiComputabili = IIf(conteggioCreditiComputabiliEvFormParticolari(iR) > cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1), conteggioCreditiComputabiliEvFormParticolari(iR))
                    iComunicazioneRow.ConteggioCreditiCertificati = conteggioCreditiCertificatiEvFormParticolari(iR)
                    iComunicazioneRow.ConteggioCreditiAutocertificati = conteggioCreditiAutocertificatiEvFormParticolari(iR)
                    iComunicazioneRow.ConteggioCreditiObbligatori = conteggioCreditiObbligatoriEvFormParticolari(iR)
                    p_DatiEcConteggiListaRiassuntiva.Add(iComunicazioneRow)
                End If
            Next
            Array.Clear(conteggioCreditiTotaliEvFormParticolari, 0, conteggioCreditiTotaliEvFormParticolari.Length)
            Array.Clear(conteggioCreditiComputabiliEvFormParticolari, 0, conteggioCreditiTotaliEvFormParticolari.Length)
            Array.Clear(conteggioCreditiCertificatiEvFormParticolari, 0, conteggioCreditiCertificatiEvFormParticolari.Length)
            Array.Clear(conteggioCreditiAutocertificatiEvFormParticolari, 0, conteggioCreditiAutocertificatiEvFormParticolari.Length)
            Array.Clear(conteggioCreditiObbligatoriEvFormParticolari, 0, conteggioCreditiObbligatoriEvFormParticolari.Length)
            iComunicazioneRow = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Lists every certified credit of an ordinary event, one entry per row in TabellaAccrediti
    ''' order, followed by a closing totals entry. A row qualifies when its event date, credits and
    ''' approval date are present and it is neither annulled nor disabled; a null flag also excludes
    ''' it. In addition, flgMaster must be null or False, flgAutocertificato must be False, and
    ''' IDEvFormParticolare must be null or 0. Nothing is grouped by year and no cap applies.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiInternal()
        Try
            'cerco di crearmi la data table contenente i crediti Certificato da stampare nel report di output
            Dim dettaglioCreditiCertificati As modDataStructures.DatiEcDettaglioCreditiCertificatiStruct
            Dim tmpDataTebellaRow As DataRow
            Dim totCreditiTotali As Double
            Dim totCreditiComputabili As Double
            Dim totCreditiObbligatori As Double

            p_DatiEcDettaglioCreditiCertificati = Nothing
            p_DatiEcDettaglioCreditiCertificati = New Collection

            dettaglioCreditiCertificati = New modDataStructures.DatiEcDettaglioCreditiCertificatiStruct
            dettaglioCreditiCertificati.CleanData()
            totCreditiTotali = 0
            totCreditiComputabili = 0
            totCreditiObbligatori = 0
            For Each tmpDataTebellaRow In cComputeCredits.TabellaAccrediti.Rows
                ' And and AndAlso share one precedence level and associate to the left, so the
                ' whole And chain is evaluated before the final AndAlso. As a result,
                ' flgAutocertificato is read only for rows that passed every other test. The
                ' DBNull checks joined by AndAlso keep CBool away from null flags.
                If Not IsDBNull(tmpDataTebellaRow("DataEvento")) And
                    (Not IsDBNull(tmpDataTebellaRow("flgAnnullato")) AndAlso Not CBool(tmpDataTebellaRow("flgAnnullato"))) And
                    (Not IsDBNull(tmpDataTebellaRow("flgDisabilitato")) AndAlso Not CBool(tmpDataTebellaRow("flgDisabilitato"))) And
                    Not IsDBNull(tmpDataTebellaRow("NumCrediti")) And
                    (IsDBNull(tmpDataTebellaRow("flgMaster")) OrElse CBool(tmpDataTebellaRow("flgMaster")) = False) And
                    Not IsDBNull(tmpDataTebellaRow("DataApprovazione")) AndAlso
                    (Not CBool(tmpDataTebellaRow("flgAutocertificato"))) Then
                    '20120706 tmpDataTebellaRow("IDEvFormParticolare")=0 aggiunto il motivo per cui questo AndAlso not IsDBNull non era esistito il campo in tabella
                    If (IsDBNull(tmpDataTebellaRow("IDEvFormParticolare")) OrElse CInt(tmpDataTebellaRow("IDEvFormParticolare")) = 0) Then
                        ' DataEvento is copied as the raw column value, while the text columns go
                        ' through NullToString with "" as the fallback.
                        dettaglioCreditiCertificati.DataEvento = tmpDataTebellaRow("DataEvento")
                        dettaglioCreditiCertificati.Descrizione = NullToString(tmpDataTebellaRow("TitoloEdizione"), "")
                        dettaglioCreditiCertificati.TipoEvento = NullToString(tmpDataTebellaRow("TipoEdizione"), "")
                        dettaglioCreditiCertificati.Crediti = CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        ' The raw flgCreditiSpecifici value is stored here. The total below
                        ' applies CBool to the same column, so it must be non-null on every listed
                        ' row or InvalidCastException is thrown.
                        dettaglioCreditiCertificati.flgCreditiObbligatori = tmpDataTebellaRow("flgCreditiSpecifici")
                        dettaglioCreditiCertificati.TotCreditiTotali = 0
                        dettaglioCreditiCertificati.TotCreditiComputabili = 0
                        dettaglioCreditiCertificati.TotCreditiObbligatori = 0
                        ' flgTotali False marks a detail entry; only the closing entry added after
                        ' the loop has it True.
                        dettaglioCreditiCertificati.flgTotali = False
                        p_DatiEcDettaglioCreditiCertificati.Add(dettaglioCreditiCertificati)
                        dettaglioCreditiCertificati.CleanData()

                        ' Each listed row adds its credits in tenths: stored values 15 and 20 give
                        ' 1.5 + 2.0 = 3.5.
                        totCreditiTotali += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        totCreditiComputabili += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'aggiungo ai totali dei crediti obbligatori
                        If CBool(tmpDataTebellaRow("flgCreditiSpecifici")) Then
                            totCreditiObbligatori += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If
                    End If
                End If
            Next

            ' The totals entry is appended only when at least one credit was listed, so an empty
            ' list stays empty. It carries the summed credits in TotCreditiTotali.
            If totCreditiTotali > 0 Then
                dettaglioCreditiCertificati.CleanData()
                dettaglioCreditiCertificati.TotCreditiTotali = totCreditiTotali
                dettaglioCreditiCertificati.TotCreditiComputabili = 0
                dettaglioCreditiCertificati.TotCreditiObbligatori = 0
                dettaglioCreditiCertificati.flgTotali = True
                p_DatiEcDettaglioCreditiCertificati.Add(dettaglioCreditiCertificati)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Lists certified credits tied to special-event types, one entry per qualifying row, then one
    ''' totals entry per type that has credits. A row must have its event date, credits and approval
    ''' date and be neither annulled nor disabled. Unlike the ordinary certified list, flgMaster is
    ''' not checked. Per-type sums are kept for the current year and folded into all-years arrays at
    ''' each event-year change and once after the loop. The totals entries report each type's
    ''' all-years credit sum.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiEvParticolariInternal()
        Try
            Dim tmpDataTebellaRow As DataRow
            Dim iR As Integer
            Dim iYearWork As Integer
            Dim dettaglioCreditiCertificatiEvParticolari As modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct
            ' Six arrays indexed by special type id from 0 to numEvFormParticolari. The first
            ' three hold the sums for the year being read, and the NoLimit three accumulate them
            ' across years. An IDEvFormParticolare above numEvFormParticolari raises
            ' IndexOutOfRangeException.
            Dim totCreditiEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim totCreditiEvFormParticolariComputabili(cComputeCredits.numEvFormParticolari) As Double
            Dim totCreditiEvFormParticolariObbligatori(cComputeCredits.numEvFormParticolari) As Double
            Dim totNoLimitCreditiEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim totNoLimitCreditiEvFormParticolariComputabili(cComputeCredits.numEvFormParticolari) As Double
            Dim totNoLimitCreditiEvFormParticolariObbligatori(cComputeCredits.numEvFormParticolari) As Double

            p_DatiEcDettaglioCreditiCertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection

            dettaglioCreditiCertificatiEvParticolari = New modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct
            dettaglioCreditiCertificatiEvParticolari.CleanData()

            ' -1 means no year has been seen yet. It is replaced by the year of the first row that
            ' passes the outer filter, whether or not that row is certified or tied to a special
            ' type.
            iYearWork = -1
            Array.Clear(totCreditiEvFormParticolari, 0, totCreditiEvFormParticolari.Length)
            Array.Clear(totCreditiEvFormParticolariComputabili, 0, totCreditiEvFormParticolariComputabili.Length)
            Array.Clear(totCreditiEvFormParticolariObbligatori, 0, totCreditiEvFormParticolariObbligatori.Length)
            Array.Clear(totNoLimitCreditiEvFormParticolari, 0, totNoLimitCreditiEvFormParticolari.Length)
            Array.Clear(totNoLimitCreditiEvFormParticolariComputabili, 0, totNoLimitCreditiEvFormParticolariComputabili.Length)
            Array.Clear(totNoLimitCreditiEvFormParticolariObbligatori, 0, totNoLimitCreditiEvFormParticolariObbligatori.Length)

            For Each tmpDataTebellaRow In cComputeCredits.TabellaAccrediti.Rows
                If Not IsDBNull(tmpDataTebellaRow("DataEvento")) And
                    (Not IsDBNull(tmpDataTebellaRow("flgAnnullato")) AndAlso Not CBool(tmpDataTebellaRow("flgAnnullato"))) And
                    (Not IsDBNull(tmpDataTebellaRow("flgDisabilitato")) AndAlso Not CBool(tmpDataTebellaRow("flgDisabilitato"))) And
                    Not IsDBNull(tmpDataTebellaRow("NumCrediti")) And
                    Not IsDBNull(tmpDataTebellaRow("DataApprovazione")) Then

                    If iYearWork = -1 Then
                        iYearWork = CDate(tmpDataTebellaRow("DataEvento")).Year
                    End If

                    ' Only certified rows with a special type above 0 go past this test;
                    ' self-certified ones are handled in
                    ' DettaglioCreditiAutocertificatiEvParticolariInternal. The year comparison
                    ' sits inside this branch, so after its first assignment iYearWork moves only
                    ' on rows of this kind.
                    If Not CBool(tmpDataTebellaRow("flgAutocertificato")) AndAlso Not IsDBNull(tmpDataTebellaRow("IDEvFormParticolare")) AndAlso CInt(tmpDataTebellaRow("IDEvFormParticolare")) > 0 Then
                        ' On a year change, the year's computable sums are capped at each type's
                        ' limit, all three year arrays are added into the NoLimit arrays, and then
                        ' they are cleared. Example: a type with 6.0 in one year and 4.0 in the
                        ' next, limit 5, reaches a 10.0 total and 5 + 4 = 9 computable across
                        ' years.
                        If CDate(tmpDataTebellaRow("DataEvento")).Year <> iYearWork Then
                            For iR = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                                If totCreditiEvFormParticolariComputabili(iR) > cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1) Then
                                    totCreditiEvFormParticolariComputabili(iR) = cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1)
                                End If
                            Next

                            For iR = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                                totNoLimitCreditiEvFormParticolariComputabili(iR) += totCreditiEvFormParticolariComputabili(iR)
                            Next
                            For iR = 1 To totCreditiEvFormParticolariObbligatori.Length - 1
                                totNoLimitCreditiEvFormParticolariObbligatori(iR) += totCreditiEvFormParticolariObbligatori(iR)
                            Next
                            For iR = 1 To totCreditiEvFormParticolari.Length - 1
                                totNoLimitCreditiEvFormParticolari(iR) += totCreditiEvFormParticolari(iR)
                            Next
                            Array.Clear(totCreditiEvFormParticolari, 0, totCreditiEvFormParticolari.Length)
                            Array.Clear(totCreditiEvFormParticolariObbligatori, 0, totCreditiEvFormParticolariObbligatori.Length)
                            Array.Clear(totCreditiEvFormParticolariComputabili, 0, totCreditiEvFormParticolariComputabili.Length)
                        End If
                        ' The detail entry is added before the row's credits are summed, and the
                        ' type description is looked up by id through the engine.
                        dettaglioCreditiCertificatiEvParticolari.DataEvento = CDate(tmpDataTebellaRow("DataEvento"))
                        dettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CInt(tmpDataTebellaRow("IDEvFormParticolare")))
                        dettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = CInt(tmpDataTebellaRow("IDEvFormParticolare"))
                        dettaglioCreditiCertificatiEvParticolari.Descrizione = NullToString(tmpDataTebellaRow("TitoloEdizione"), "")
                        dettaglioCreditiCertificatiEvParticolari.Crediti = CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        dettaglioCreditiCertificatiEvParticolari.flgCreditiObbligatori = tmpDataTebellaRow("flgCreditiSpecifici")
                        dettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = 0
                        dettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = 0
                        dettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = 0
                        dettaglioCreditiCertificatiEvParticolari.flgTotali = False
                        p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(dettaglioCreditiCertificatiEvParticolari)
                        dettaglioCreditiCertificatiEvParticolari.CleanData()

                        totCreditiEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'somma al conteggio dei crediti computabiloi nella tabella "principale" (evento particolare specifico)
                        totCreditiEvFormParticolariComputabili(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'somma al valore dei crediti obbligatori se il credito corrente fa parte dei crediti obbligatori
                        If CBool(tmpDataTebellaRow("flgCreditiSpecifici")) Then
                            totCreditiEvFormParticolariObbligatori(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If

                        iYearWork = CDate(tmpDataTebellaRow("DataEvento")).Year
                    End If

                End If
            Next

            'completo il conteggio dell'ultimo anno
            For iR = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                ' The last open year is capped and folded in the same way, since the loop only
                ' folds a year when a later year appears.
                If totCreditiEvFormParticolariComputabili(iR) > cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1) Then
                    totCreditiEvFormParticolariComputabili(iR) = cComputeCredits.GetLimiteCreditiEvFormParticolari(iR, -1)
                End If
            Next

            For iR = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                totNoLimitCreditiEvFormParticolariComputabili(iR) += totCreditiEvFormParticolariComputabili(iR)
            Next
            For iR = 1 To totCreditiEvFormParticolariObbligatori.Length - 1
                totNoLimitCreditiEvFormParticolariObbligatori(iR) += totCreditiEvFormParticolariObbligatori(iR)
            Next
            For iR = 1 To totCreditiEvFormParticolari.Length - 1
                totNoLimitCreditiEvFormParticolari(iR) += totCreditiEvFormParticolari(iR)
            Next
            Array.Clear(totCreditiEvFormParticolari, 0, totCreditiEvFormParticolari.Length)
            Array.Clear(totCreditiEvFormParticolariObbligatori, 0, totCreditiEvFormParticolariObbligatori.Length)
            Array.Clear(totCreditiEvFormParticolariComputabili, 0, totCreditiEvFormParticolariComputabili.Length)

            ' Adds one totals entry per type whose all-years credits are above zero, in type-id
            ' order and after all detail entries. Each entry carries the type id, its description
            ' and the all-years sum, with computable and mandatory totals reported as 0.
            For iR = 1 To totNoLimitCreditiEvFormParticolari.Length - 1
                'is are summarizing only events with at least a credit
                If totNoLimitCreditiEvFormParticolari(iR) > 0 Then
                    dettaglioCreditiCertificatiEvParticolari.CleanData()
                    dettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = iR
                    dettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(iR)
                    dettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = totNoLimitCreditiEvFormParticolari(iR)
                    'non computabili per definizione
                    dettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = 0
                    dettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = 0
                    dettaglioCreditiCertificatiEvParticolari.flgTotali = True
                    p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(dettaglioCreditiCertificatiEvParticolari)
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like DettaglioCreditiCertificatiInternal but for self-certified ordinary credits.
    ''' flgAutocertificato must be True, IDEvFormParticolare null or 0, and flgMaster null or False.
    ''' The method adds one entry per qualifying row, then a totals entry with the summed credits
    ''' when at least one row was listed.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiInternal()
        Try
            'cerco di crearmi la data table contenente i crediti Autocertificato da stampare nel report di output
            Dim DettaglioCreditiAutocertificati As modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct
            Dim tmpDataTebellaRow As DataRow
            Dim totCreditiTotali As Double
            Dim totCreditiComputabili As Double
            Dim totCreditiObbligatori As Double

            p_DatiEcDettaglioCreditiAutocertificati = Nothing
            p_DatiEcDettaglioCreditiAutocertificati = New Collection

            DettaglioCreditiAutocertificati = New modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct
            DettaglioCreditiAutocertificati.CleanData()
            totCreditiTotali = 0
            totCreditiComputabili = 0
            totCreditiObbligatori = 0

            For Each tmpDataTebellaRow In cComputeCredits.TabellaAccrediti.Rows
                ' As in the certified list, flgAutocertificato is read only after every And test
                ' passed, because the final AndAlso takes the result of the whole And chain as its
                ' left operand.
                If Not IsDBNull(tmpDataTebellaRow("DataEvento")) And
                    (Not IsDBNull(tmpDataTebellaRow("flgAnnullato")) AndAlso Not CBool(tmpDataTebellaRow("flgAnnullato"))) And
                    (Not IsDBNull(tmpDataTebellaRow("flgDisabilitato")) AndAlso Not CBool(tmpDataTebellaRow("flgDisabilitato"))) And
                    Not IsDBNull(tmpDataTebellaRow("NumCrediti")) And
                    (IsDBNull(tmpDataTebellaRow("flgMaster")) OrElse CBool(tmpDataTebellaRow("flgMaster")) = False) And
                    Not IsDBNull(tmpDataTebellaRow("DataApprovazione")) AndAlso
                    (CBool(tmpDataTebellaRow("flgAutocertificato"))) Then

                    '20120706 tmpDataTebellaRow("IDEvFormParticolare")=0 aggiunto il motivo per cui questo AndAlso not IsDBNull non era esistito il campo in tabella
                    If (IsDBNull(tmpDataTebellaRow("IDEvFormParticolare")) OrElse CInt(tmpDataTebellaRow("IDEvFormParticolare")) = 0) Then
                        DettaglioCreditiAutocertificati.DataEvento = tmpDataTebellaRow("DataEvento")
                        DettaglioCreditiAutocertificati.TipoEvento = NullToString(tmpDataTebellaRow("TipoEdizione"), "")
                        DettaglioCreditiAutocertificati.Descrizione = NullToString(tmpDataTebellaRow("TitoloEdizione"), "")
                        DettaglioCreditiAutocertificati.Crediti = CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        ' The raw flag is stored here, and CBool is applied to the same column
                        ' below, so it must be non-null on listed rows.
                        DettaglioCreditiAutocertificati.flgCreditiObbligatori = tmpDataTebellaRow("flgCreditiSpecifici")

                        DettaglioCreditiAutocertificati.TotCreditiTotali = 0
                        DettaglioCreditiAutocertificati.TotCreditiComputabili = 0
                        DettaglioCreditiAutocertificati.TotCreditiObbligatori = 0
                        DettaglioCreditiAutocertificati.flgTotali = False

                        p_DatiEcDettaglioCreditiAutocertificati.Add(DettaglioCreditiAutocertificati)

                        DettaglioCreditiAutocertificati.CleanData()

                        ' Credits are in tenths, so a stored 5 adds 0.5 to the totals.
                        totCreditiTotali += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        totCreditiComputabili += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        'aggiungo ai totali dei crediti obbligatori
                        If CBool(tmpDataTebellaRow("flgCreditiSpecifici")) Then
                            totCreditiObbligatori += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If

                    End If
                End If
            Next

            ' No totals entry is added when nothing was listed.
            If totCreditiTotali > 0 Then
                DettaglioCreditiAutocertificati.CleanData()
                DettaglioCreditiAutocertificati.TotCreditiTotali = totCreditiTotali
                DettaglioCreditiAutocertificati.TotCreditiComputabili = 0
                DettaglioCreditiAutocertificati.TotCreditiObbligatori = 0
                DettaglioCreditiAutocertificati.flgTotali = True
                p_DatiEcDettaglioCreditiAutocertificati.Add(DettaglioCreditiAutocertificati)
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Lists self-certified credits tied to special-event types with a composed description, then
    ''' one totals entry per type. Filtering and the year-by-year folding match
    ''' DettaglioCreditiCertificatiEvParticolariInternal, with two differences. flgAutocertificato
    ''' must be True. A row adds to the computable sum only when the engine reports the person as
    ''' not exempted for the event year.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiEvParticolariInternal()
        Try
            Dim tmpDataTebellaRow As DataRow
            Dim knumber As Integer
            Dim iYearWork As Integer
            Dim dettaglioCreditiAutocertificatiEvParticolari As modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
            Dim totCreditiEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim totCreditiEvFormParticolariComputabili(cComputeCredits.numEvFormParticolari) As Double
            Dim totCreditiEvFormParticolariObbligatori(cComputeCredits.numEvFormParticolari) As Double
            Dim totNoLimitCreditiEvFormParticolari(cComputeCredits.numEvFormParticolari) As Double
            Dim totNoLimitCreditiEvFormParticolariComputabili(cComputeCredits.numEvFormParticolari) As Double
            Dim totNoLimitCreditiEvFormParticolariObbligatori(cComputeCredits.numEvFormParticolari) As Double
            Dim descrizione As String

            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection

            dettaglioCreditiAutocertificatiEvParticolari = New modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
            dettaglioCreditiAutocertificatiEvParticolari.CleanData()
            ' -1 means no year seen yet; as in the certified variant, any row passing the outer
            ' filter sets the first working year.
            iYearWork = -1
            Array.Clear(totCreditiEvFormParticolari, 0, totCreditiEvFormParticolari.Length)
            Array.Clear(totCreditiEvFormParticolariComputabili, 0, totCreditiEvFormParticolariComputabili.Length)
            Array.Clear(totCreditiEvFormParticolariObbligatori, 0, totCreditiEvFormParticolariObbligatori.Length)
            Array.Clear(totNoLimitCreditiEvFormParticolari, 0, totNoLimitCreditiEvFormParticolari.Length)
            Array.Clear(totNoLimitCreditiEvFormParticolariComputabili, 0, totNoLimitCreditiEvFormParticolariComputabili.Length)
            Array.Clear(totNoLimitCreditiEvFormParticolariObbligatori, 0, totNoLimitCreditiEvFormParticolariObbligatori.Length)

            For Each tmpDataTebellaRow In cComputeCredits.TabellaAccrediti.Rows
                If Not IsDBNull(tmpDataTebellaRow("DataEvento")) And
                    (Not IsDBNull(tmpDataTebellaRow("flgAnnullato")) AndAlso Not CBool(tmpDataTebellaRow("flgAnnullato"))) And
                    (Not IsDBNull(tmpDataTebellaRow("flgDisabilitato")) AndAlso Not CBool(tmpDataTebellaRow("flgDisabilitato"))) And
                    Not IsDBNull(tmpDataTebellaRow("NumCrediti")) And
                    Not IsDBNull(tmpDataTebellaRow("DataApprovazione")) Then

                    If iYearWork = -1 Then
                        iYearWork = CDate(tmpDataTebellaRow("DataEvento")).Year
                    End If

                    ' Year-change handling matches the certified variant: cap the computable sums
                    ' per type, fold all three year arrays into the NoLimit arrays, then clear
                    ' them.
                    If CBool(tmpDataTebellaRow("flgAutocertificato")) AndAlso Not IsDBNull(tmpDataTebellaRow("IDEvFormParticolare")) AndAlso CInt(tmpDataTebellaRow("IDEvFormParticolare")) > 0 Then
                        If CDate(tmpDataTebellaRow("DataEvento")).Year <> iYearWork Then
                            For knumber = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                                If totCreditiEvFormParticolariComputabili(knumber) > cComputeCredits.GetLimiteCreditiEvFormParticolari(knumber, -1) Then
                                    totCreditiEvFormParticolariComputabili(knumber) = cComputeCredits.GetLimiteCreditiEvFormParticolari(knumber, -1)
                                End If
                            Next

                            For knumber = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                                totNoLimitCreditiEvFormParticolariComputabili(knumber) += totCreditiEvFormParticolariComputabili(knumber)
                            Next
                            For knumber = 1 To totCreditiEvFormParticolariObbligatori.Length - 1
                                totNoLimitCreditiEvFormParticolariObbligatori(knumber) += totCreditiEvFormParticolariObbligatori(knumber)
                            Next
                            For knumber = 1 To totCreditiEvFormParticolari.Length - 1
                                totNoLimitCreditiEvFormParticolari(knumber) += totCreditiEvFormParticolari(knumber)
                            Next
                            Array.Clear(totCreditiEvFormParticolari, 0, totCreditiEvFormParticolari.Length)
                            Array.Clear(totCreditiEvFormParticolariObbligatori, 0, totCreditiEvFormParticolariObbligatori.Length)
                            Array.Clear(totCreditiEvFormParticolariComputabili, 0, totCreditiEvFormParticolariComputabili.Length)

                        End If

                        dettaglioCreditiAutocertificatiEvParticolari.DataEvento = CDate(tmpDataTebellaRow("DataEvento"))
                        dettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CInt(tmpDataTebellaRow("IDEvFormParticolare")))
                        dettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = CInt(tmpDataTebellaRow("IDEvFormParticolare"))

                        'Compile the descrizione attribute

                        descrizione = IIf(Not NullToString(tmpDataTebellaRow("TitoloEdizione"), "").Equals(""), NullToString(tmpDataTebellaRow("TitoloEdizione"), ""), "").ToString &
                                IIf(Not NullToString(tmpDataTebellaRow("AttPartCitta"), "").Equals(""), " -  Città: " & NullToString(tmpDataTebellaRow("AttPartCitta"), ""), "").ToString &
                                IIf(Not NullToString(tmpDataTebellaRow("AttPartSedeUnivIstTecnico"), "").Equals(""), " -  Sede Universitaria/Istituto Tecnico: " & NullToString(tmpDataTebellaRow("AttPartSedeUnivIstTecnico"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartCorsoUniversitario"), "").Equals(""), " -  Corso Universitario: " & NullToString(tmpDataTebellaRow("AttPartCorsoUniversitario"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartTipoIncaricoContratto"), "").Equals(""), " -  Tipo Incarico/Contratto: " & NullToString(tmpDataTebellaRow("AttPartTipoIncaricoContratto"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartEsameSostenuto"), "").Equals(""), " -  Esame Sostenuto: " & NullToString(tmpDataTebellaRow("AttPartEsameSostenuto"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartCFUConseguiti"), "").Equals(""), " -  CFU Conseguiti: " & NullToString(tmpDataTebellaRow("AttPartCFUConseguiti"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartCommissioneOrganismo"), "").Equals(""), " -  Commissione/Organismo: " & NullToString(tmpDataTebellaRow("AttPartCommissioneOrganismo"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartDataRiunione"), "").Equals(""), " -  Data Riunione: " & NullToString(tmpDataTebellaRow("AttPartDataRiunione"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartNomeRivista"), "").Equals(""), " -  Nome Rivista: " & NullToString(tmpDataTebellaRow("AttPartNomeRivista"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartTitoloPubblicazione"), "").Equals(""), " -  Titolo Pubblicazione: " & NullToString(tmpDataTebellaRow("AttPartTitoloPubblicazione"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartNomeCuratore"), "").Equals(""), " -  Nome Curatore: " & NullToString(tmpDataTebellaRow("AttPartNomeCuratore"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartEditore"), "").Equals(""), " -  Editore: " & NullToString(tmpDataTebellaRow("AttPartEditore"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartAnnoPubblicazione"), "").Equals(""), " -  Anno Pubblicazione: " & NullToString(tmpDataTebellaRow("AttPartAnnoPubblicazione"), ""), "").ToString &
                                         IIf(Not NullToString(tmpDataTebellaRow("AttPartNumCart1500Battute"), "").Equals(""), " -  Numero Cartelle da 1500 Battute: " & NullToString(tmpDataTebellaRow("AttPartNumCart1500Battute"), ""), "").ToString

                        ' The description starts with the edition title and appends each non-empty
                        ' extra field as " -  Label: value", in the fixed order above; empty or
                        ' null fields add nothing. Example: title "T" and city "C" with everything
                        ' else empty give "T -  Città: C". Without a title, the text starts
                        ' directly with " -  ".
                        dettaglioCreditiAutocertificatiEvParticolari.Descrizione = descrizione

                        dettaglioCreditiAutocertificatiEvParticolari.Crediti = CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        ' The raw flgCreditiSpecifici value is stored, and CBool is applied to it
                        ' a few lines below, so it must be non-null here too.
                        dettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatori = tmpDataTebellaRow("flgCreditiSpecifici")
                        dettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = 0
                        dettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = 0
                        dettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = 0
                        dettaglioCreditiAutocertificatiEvParticolari.flgTotali = False

                        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(dettaglioCreditiAutocertificatiEvParticolari)

                        dettaglioCreditiAutocertificatiEvParticolari.CleanData()

                        totCreditiEvFormParticolari(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10

                        ' Exemption is checked per row against the event year. An exempted year's
                        ' credits still count in the type total but not in the computable sum.
                        If Not cComputeCredits.IsPersonExemptedForYear(CDate(tmpDataTebellaRow("DataEvento")).Year) Then
                            'somma al conteggio dei crediti computabiloi nella tabella "principale" (evento particolare specifico)
                            totCreditiEvFormParticolariComputabili(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If

                        'somma al valore dei crediti obbligatori se il credito corrente fa parte dei crediti obbligatori
                        If CBool(tmpDataTebellaRow("flgCreditiSpecifici")) Then
                            totCreditiEvFormParticolariObbligatori(CInt(tmpDataTebellaRow("IDEvFormParticolare"))) += CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                        End If

                        iYearWork = CDate(tmpDataTebellaRow("DataEvento")).Year
                    End If

                End If
            Next

            'completo il conteggio dell'ultimo anno
            For knumber = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                ' The last open year is capped and folded exactly as at a year change inside the
                ' loop.
                If totCreditiEvFormParticolariComputabili(knumber) > cComputeCredits.GetLimiteCreditiEvFormParticolari(knumber, -1) Then
                    totCreditiEvFormParticolariComputabili(knumber) = cComputeCredits.GetLimiteCreditiEvFormParticolari(knumber, -1)
                End If
            Next

            For knumber = 1 To totCreditiEvFormParticolariComputabili.Length - 1
                totNoLimitCreditiEvFormParticolariComputabili(knumber) += totCreditiEvFormParticolariComputabili(knumber)
            Next
            For knumber = 1 To totCreditiEvFormParticolariObbligatori.Length - 1
                totNoLimitCreditiEvFormParticolariObbligatori(knumber) += totCreditiEvFormParticolariObbligatori(knumber)
            Next
            For knumber = 1 To totCreditiEvFormParticolari.Length - 1
                totNoLimitCreditiEvFormParticolari(knumber) += totCreditiEvFormParticolari(knumber)
            Next
            Array.Clear(totCreditiEvFormParticolari, 0, totCreditiEvFormParticolari.Length)
            Array.Clear(totCreditiEvFormParticolariObbligatori, 0, totCreditiEvFormParticolariObbligatori.Length)
            Array.Clear(totCreditiEvFormParticolariComputabili, 0, totCreditiEvFormParticolariComputabili.Length)

            ' Adds one totals entry per type whose all-years credits are above zero, ordered by
            ' type id, with computable and mandatory totals reported as 0.
            For knumber = 1 To totCreditiEvFormParticolari.Length - 1
                If totNoLimitCreditiEvFormParticolari(knumber) > 0 Then
                    dettaglioCreditiAutocertificatiEvParticolari.CleanData()
                    dettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = knumber

                    dettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(knumber)
                    dettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = totNoLimitCreditiEvFormParticolari(knumber)
                    'non computabili per definizione
                    dettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = 0
                    dettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = 0
                    dettaglioCreditiAutocertificatiEvParticolari.flgTotali = True

                    p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(dettaglioCreditiAutocertificatiEvParticolari)
                End If
            Next


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists every annulled credit, one entry per row in TabellaAccrediti order, with no grouping,
    ''' totals or caps. A row qualifies when flgAnnullato is True and flgDisabilitato is False, with
    ''' a null flag excluding it, and when its event date, credits and approval date are present.
    ''' Self-certified and special-event rows are included alike.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAnnullatiInternal()
        Try
            'cerco di crearmi la data table contenente i crediti Annullato da stampare nel report di output
            Dim dettaglioCreditiAnnullati As modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct
            Dim tmpDataTebellaRow As DataRow

            p_DatiEcDettaglioCreditiAnnullati = Nothing
            p_DatiEcDettaglioCreditiAnnullati = New Collection

            dettaglioCreditiAnnullati = New modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct
            dettaglioCreditiAnnullati.CleanData()

            For Each tmpDataTebellaRow In cComputeCredits.TabellaAccrediti.Rows
                If Not IsDBNull(tmpDataTebellaRow("DataEvento")) And
                    (Not IsDBNull(tmpDataTebellaRow("flgAnnullato")) AndAlso CBool(tmpDataTebellaRow("flgAnnullato"))) And
                    (Not IsDBNull(tmpDataTebellaRow("flgDisabilitato")) AndAlso Not CBool(tmpDataTebellaRow("flgDisabilitato"))) And
                    Not IsDBNull(tmpDataTebellaRow("NumCrediti")) And
                    Not IsDBNull(tmpDataTebellaRow("DataApprovazione")) Then

                    dettaglioCreditiAnnullati.DataEvento = tmpDataTebellaRow("DataEvento")
                    dettaglioCreditiAnnullati.TipoEvento = NullToString(tmpDataTebellaRow("TipoEdizione"), "")
                    ' NomeAnnullamento supplies the cancellation type text. Text columns fall back
                    ' to "" through NullToString, and credits are in tenths, so a stored 30 is
                    ' listed as 3.0.
                    dettaglioCreditiAnnullati.TipoAnnullamento = NullToString(tmpDataTebellaRow("NomeAnnullamento"), "")
                    dettaglioCreditiAnnullati.Descrizione = NullToString(tmpDataTebellaRow("TitoloEdizione"), "")
                    dettaglioCreditiAnnullati.Crediti = CDbl(tmpDataTebellaRow("NumCrediti")) / 10
                    ' flgCreditiSpecifici is copied as is, and this method applies no CBool to it,
                    ' so a null value passes through without an error.
                    dettaglioCreditiAnnullati.flgCreditiObbligatori = tmpDataTebellaRow("flgCreditiSpecifici")

                    p_DatiEcDettaglioCreditiAnnullati.Add(dettaglioCreditiAnnullati)

                    dettaglioCreditiAnnullati.CleanData()
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Builds one exemption entry per calendar year from dateFrom.Year through dateTo.Year
    ''' inclusive, keyed by the year text. Exempted credits and mandatory exempted credits come from
    ''' the engine for each year, and the reasons text is taken from causaliEsenzione after the
    ''' call. Example: a period running from one year into the next gives two entries.
    ''' </summary>
    Protected Overrides Sub ConteggiEsenzioniInternal()
        Try
            Dim iYear As Integer
            '------------------------------
            'calcolo il periodo di esenzione
            '------------------------------
            'carico collection
            p_DatiEsenzioni = Nothing
            p_DatiEsenzioni = New Collection

            Dim datiEsenzioneRow As modDataStructures.DatiEcEsenzioniStruct
            Dim causaliEsenzione As String

            datiEsenzioneRow = New modDataStructures.DatiEcEsenzioniStruct
            datiEsenzioneRow.CleanData()

            'Calcolo i crediti esentati annualmente
            For iYear = cComputeCredits.dateFrom.Year To cComputeCredits.dateTo.Year
                ' Reset for each year so that one year's reasons text cannot carry into the next
                ' year's Descrizione.
                causaliEsenzione = Nothing
                datiEsenzioneRow.Periodo = iYear.ToString
                datiEsenzioneRow.CreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(iYear, causaliEsenzione)
                'i crediti esentati specifici vengono calcolati sul periodo di parziale durata
                datiEsenzioneRow.CreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(iYear)
                datiEsenzioneRow.Descrizione = causaliEsenzione
                'Carico riga sulla tabella esenzioni
                p_DatiEsenzioni.Add(datiEsenzioneRow, datiEsenzioneRow.Periodo, Nothing, Nothing)
                ' Years are unique within the loop, so the keyed Add cannot hit a duplicate. If
                ' dateTo's year is before dateFrom's year, the loop runs zero times and the
                ' collection stays empty.
                datiEsenzioneRow.CleanData()
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
