Option Compare Text

Imports System.Data.OleDb

''' <summary>
''' Statement output for the GEM order type. It wraps the cComputeCredits instance built for the
''' order's type code. It turns that instance's TabellaAccrediti and DatiVerifiche into the
''' p_DatiEc* collections, then into rows of dsReportOut, one section per table.
''' </summary>
Public Class clsComputeCreditsOut_GEM
    Inherits clsComputeCreditsOut


    ''' <summary>
    ''' Start of the period as passed in. Its year feeds ConteggiVerifiche and the calendar year in
    ''' each yearly "Periodo" label.
    ''' </summary>
    Private localDataStart As Date
    Private localDataStop As Date

    ''' <summary>
    ''' pIDVincoloGruppoAnni = -1 skips every enrolment check and always allows output. With 0,
    ''' output is allowed only when the years of enrolment up to dateStop's year end a five-year
    ''' period. Any other value allows output whenever an enrolment date is found. A person with no
    ''' enrolment date never gets output unless -1 is passed.
    ''' </summary>
    Public Sub New(ByVal conn As OleDbConnection, _
                       ByVal connTempDB As OleDbConnection, _
                       ByVal IDPersona As Integer, _
                       ByVal dateStart As Date, _
                       ByVal dateStop As Date, _
                       ByVal pIDVincoloGruppoAnni As Integer, _
                       Optional ByVal askingForm As Form = Nothing, _
                       Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, _
                       Optional ByVal parIDRegolamento As Integer = 0)


        connection = conn
        p_connTempDB = connTempDB
        cacheCredits = parCacheCreditsData
        IDRegolamento = parIDRegolamento

        localDataStart = dateStart
        Dim dateFrom As Date = dateStart
        localDataStop = dateStop
        Dim dateTo As Date = dateStop

        'Vincolo per verifica crediti
        'Ver 1.6.2 - 06/12/2011
        'Aggiunto controllo professionista e di aver passato gli anni minimi
        'Ver 2.2.5 Controllo Anni di Iscrizione/Isc con continuità con FineQuinquennioContinuazioneAnni_GEM
        'Se p_ContinueToOuting = post-conteggio analisi anni iscrizione, poi lo setta a False
        Dim dataPrimaIscrizione As Object
        ' Stays 0 unless output is allowed and an enrolment date exists. That 0 is what
        ' cComputeCredits receives in those cases, including the -1 path.
        Dim pIDVincoloVerificaCrediti As Integer
        ' pIDVincoloGruppoAnni  As Integer avra' 4 valori, vedere *VincoliCreditiGemPage*
        '       Con 0 (Zero) dai controlli di preliminari del conteggio,
        If pIDVincoloGruppoAnni <> -1 Then
            ' "PI" and "TI" are the only states that can yield an enrolment date. Any other state
            ' leaves DBNull and blocks output.
            If DataUtils.GetPersonState(IDPersona, connection) = "PI" Then
                ' Fallback chain: the seniority date first, then the first enrolment with True,
                ' then with False. Each step runs only if the previous one gave DBNull or Nothing.
                dataPrimaIscrizione = DataUtils.GetDataAnzianitaProfessionista(IDPersona, connection, Nothing)
                If IsDBNull(dataPrimaIscrizione) Or IsNothing(dataPrimaIscrizione) Then
                    dataPrimaIscrizione = DataUtils.GetDataPrimaIscrizioneProfessionista(IDPersona, connection, True, Nothing)
                End If
                If IsDBNull(dataPrimaIscrizione) Or IsNothing(dataPrimaIscrizione) Then
                    dataPrimaIscrizione = DataUtils.GetDataPrimaIscrizioneProfessionista(IDPersona, connection, False, Nothing)
                End If
            ElseIf DataUtils.GetPersonState(IDPersona, connection) = "TI" Then
                ' Same two-step fallback: True first, then False.
                dataPrimaIscrizione = DataUtils.GetDataPrimaIscrizionePraticante(IDPersona, connection, True, Nothing)
                If IsDBNull(dataPrimaIscrizione) Or IsNothing(dataPrimaIscrizione) Then
                    dataPrimaIscrizione = DataUtils.GetDataPrimaIscrizionePraticante(IDPersona, connection, False, Nothing)
                End If
            Else
                dataPrimaIscrizione = DBNull.Value
            End If

            'Stato per pre-controllo calcolo anni iscrizione
            If IsDBNull(dataPrimaIscrizione) Or IsNothing(dataPrimaIscrizione) Then
                'Se non vi erano iscrizioni, ad es. psicislogo non iscritto, allora nessun conteggio
                p_ContinueToOuting = False
            Else
                'Analisi Regola 4.0.2 Ver. 2.0
                'Verificare il primo anno o i 5 quinquenni seguenti.
                'v tbOrdiniBilancioCrediti ag ord_bil_A
                If pIDVincoloGruppoAnni = 0 Then
                    'sottoregola 4.0.2 base - conteggio, primo, 2^, 3^, 4^, 5^ quinquennio
                    'Dai dati post-conteggio, in base /all'ultimo/ anno iscrizione/isc con continuità,
                    'al calcolo anniIscrizione (datefine conteggio - dataPrimaIscrizione),
                    'se si può fare il conteggio o meno
                    If Utils_GEM.IsAFineQuinquennio(Utils_GEM.GetAnniIscrizione_GEM(CDate(dataPrimaIscrizione).Year, dateTo.Year)) Then
                        ' Only the year parts of the first enrolment date and dateTo are used;
                        ' months and days play no part.
                        p_ContinueToOuting = True
                    Else
                        p_ContinueToOuting = False
                    End If
                Else
                    'Per gli altri quinquenni non faccio alcun controllo
                    p_ContinueToOuting = True
                End If

                ' The verification ID is derived from the number of five-year periods of
                ' enrolment, and only when output is allowed.
                If p_ContinueToOuting Then
                    'vincolo verifica crediti fine Quinquennio
                    pIDVincoloVerificaCrediti = Utils_GEM.GetIDVincoloVerificaCrediti_GEM(Utils_GEM.GetQuinquenniIscrizione_GEM(Utils_GEM.GetAnniIscrizione_GEM(CDate(dataPrimaIscrizione).Year, dateTo.Year)))
                End If
            End If
        Else
            ' On the -1 path there is no enrolment lookup at all.
            p_ContinueToOuting = True
        End If

        ' The concrete calculator comes from the factory, keyed by the order's type code. It gets
        ' the same dates as this object, so cComputeCredits.dateFrom and dateTo match dateStart
        ' and dateStop.
        cComputeCredits = clsComputeCreditsCreator.Instance.CreateComputeCredits(FpcConfig.GetCodTipoOrdine(conn, False, Nothing), conn, _
            IDPersona, dateFrom, dateTo, askingForm, cacheCredits, IDRegolamento)
        ' The caller's pIDVincoloGruppoAnni is not passed on as such. cComputeCredits gets the
        ' derived verification ID instead, and FillVerificheInternal later uses it to load the
        ' yearly constraints.
        cComputeCredits.IDVingoloGruppoAnni = pIDVincoloVerificaCrediti

        ' Every result collection starts empty, so a section skipped by the ECSection overload
        ' holds an empty collection rather than Nothing.
        p_DatiEcConteggiAnnuali = New Collection
        p_DatiEcConteggiListaRiassuntiva = New Collection
        p_DatiEcDettaglioCreditiAnnullati = New Collection
        p_DatiEcDettaglioCreditiAutocertificati = New Collection
        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiCertificati = New Collection
        p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
        p_DatiEsenzioni = New Collection

        InitSystemDataManagement()

    End Sub


#Region "Method"

    ''' <summary>
    ''' Runs every section in a fixed order. ConteggioComplessivoPeriodo comes first because every
    ''' later step reads data from cComputeCredits. ConteggiVerifiche runs last.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal()

        Try
            'Eseguo il conteggio generale 
            cComputeCredits.ConteggioComplessivoPeriodo()

            'Eseguo il conteggio dei crediti anno per anno
            ConteggiAnnuali()

            'Effettuo il conteggio delle partecipazioni ad eventi
            'riassuntive
            ConteggiListaRiassuntiva()

            'Dettaglio dei crediti certificati senza le partecipaizoni
            'a eventi con formativo particolare
            DettaglioCreditiCertificati()

            'Dettaglio dei crediti certificati per le partecipazioni ad
            'eventi con formativo particolare
            DettaglioCreditiCeritifcatiEvParticolari()

            'Dettaglio dei crediti autocertificati senza le partecipaizoni
            'a eventi con formativo particolare
            DettaglioCreditiAutocertificati()

            'Dettaglio dei crediti autocertificati per le partecipazioni ad
            'eventi con formativo particolare
            DettaglioCreditiAutocertificatiEvParticolari()

            'Dettaglio delle partecipazioni a eventi annullate
            DettaglioCreditiAnnullati()

            'Dettaglio delle esenzioni
            ConteggiEsenzioni()

            ' Verification uses the year of dateStart, not dateTo.
            cComputeCredits.ConteggiVerifiche(localDataStart.Year)

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace intact.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs only the sections whose ECSection key holds True; the overall count always runs. A
    ''' missing key gives Nothing, which CType turns into False, so that section is skipped. A value
    ''' that cannot convert to Boolean throws.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal(ByVal ECSection As Hashtable)
        Try
            'Eseguo il conteggio generale 
            cComputeCredits.ConteggioComplessivoPeriodo()

            'Effettuo il conteggio delle attività per lista riassuntiva
            If CType(ECSection("DatiEcConteggiListaRiassuntiva"), Boolean) Then
                ConteggiListaRiassuntiva()
            End If

            'Eseguo il conteggio dei crediti anno per anno
            If CType(ECSection("DatiEcConteggiAnnuali"), Boolean) Then
                ConteggiAnnuali()
            End If

            'Dettaglio delle esenzioni
            If CType(ECSection("DatiEcEsenzioni"), Boolean) Then
                ConteggiEsenzioni()
            End If

            'Dettaglio delle verifiche
            If CType(ECSection("DatiEcVerifiche"), Boolean) Then
                cComputeCredits.ConteggiVerifiche(localDataStart.Year)
            End If

            'Dettaglio dei crediti certificati senza le partecipaizoni
            'a eventi con formativo particolare
            If CType(ECSection("DatiEcDettaglioCreditiCertificati"), Boolean) Then
                DettaglioCreditiCertificati()
            End If

            'Dettaglio dei crediti certificati per le partecipazioni ad
            'eventi con formativo particolare
            If CType(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari"), Boolean) Then
                DettaglioCreditiCeritifcatiEvParticolari()
            End If

            'Dettaglio dei crediti autocertificati senza le partecipaizoni
            'a eventi con formativo particolare
            If CType(ECSection("DatiEcDettaglioCreditiAutocertificati"), Boolean) Then
                DettaglioCreditiAutocertificati()
            End If

            'Dettaglio dei crediti autocertificati per le partecipazioni ad
            'eventi con formativo particolare
            If CType(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari"), Boolean) Then
                DettaglioCreditiAutocertificatiEvParticolari()
            End If

            'Dettaglio delle partecipazioni a eventi annullate
            If CType(ECSection("DatiEcDettaglioCreditiAnnullati"), Boolean) Then
                DettaglioCreditiAnnullati()
            End If


        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Person data and overall period totals come first. FillVerifiche prints from
    ''' cComputeCredits.DatiVerifiche as the compute step left it.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal()
        Try
            'Per ogni sezione dell'estratto conto bisogna fare
            'una FillAllDataDtable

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
    ''' Person data and overall period totals are always filled. The other sections follow the same
    ''' ECSection keys as ComputeCreditsInternal, so the same table should be passed to both.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal(ByVal ECSection As Hashtable)
        Try

            FillPersonDataDTable()
            FillConteggioComplessivoPeriodoDataDtable()

            If CType(ECSection("DatiEcConteggiListaRiassuntiva"), Boolean) Then
                FillConteggiListaRiassuntivaDataDTable()
            End If

            If CType(ECSection("DatiEcConteggiAnnuali"), Boolean) Then
                FillConteggiAnnualiDataDTable()
            End If

            If CType(ECSection("DatiEcEsenzioni"), Boolean) Then
                FillConteggiEsenzioniDataDTable()
            End If

            If CType(ECSection("DatiEcVerifiche"), Boolean) Then
                FillVerifiche()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiCertificati"), Boolean) Then
                FillDettaglioCreditiCertificatiDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari"), Boolean) Then
                FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiAutocertificati"), Boolean) Then
                FillDettaglioCreditiAutocertificatiDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari"), Boolean) Then
                FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiAnnullati"), Boolean) Then
                FillDettaglioCreditiAnnullatiDataDTable()
            End If


        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Writes one "DatiEcVerifiche" row per single-year constraint of the group loaded by
    ''' cComputeCredits.IDVingoloGruppoAnni. It adds one more row for the whole group when
    ''' VerificaFineGruppoPeriodi is set.
    ''' </summary>
    Protected Overrides Sub FillVerificheInternal()
        '----------------------------------
        'Per ogni anno si fa una Verifica
        '----------------------------------

        Dim dr As System.Data.DataRow
        Dim rowNumber As Integer

        Dim listaVincoliSingoliAnni As clsVincoliGruppoPeriodi
        Dim verifica As DatiEcVerificheStruct
        Dim vincoloAnno As clsVincoliPeriodo

        Try

            'carico i vincoli
            listaVincoliSingoliAnni = New clsVincoliGruppoPeriodi(connection, cComputeCredits.IDVingoloGruppoAnni)

            ' rowNumber both indexes ISIConstants.nomiAnniVerificheCFP_GEM and offsets the
            ' calendar year. That array needs at least as many names as there are single-year
            ' constraints, or the lookup throws IndexOutOfRangeException.
            rowNumber = 0
            For Each vincoloAnno In listaVincoliSingoliAnni.vincoliSingoloAnno
                ' Cleared first, so a year with no entry in DatiVerifiche prints empty values
                ' instead of the previous year's.
                verifica.CleanData()

                If cComputeCredits.DatiVerifiche.ContainsKey(ISIConstants.nomiAnniVerificheCFP_GEM(rowNumber)) Then
                    verifica = cComputeCredits.DatiVerifiche(ISIConstants.nomiAnniVerificheCFP_GEM(rowNumber))
                End If

                dr = dsReportOut.Tables("DatiEcVerifiche").NewRow()

                dr.Item("IDEC") = IDEC
                dr.Item("IDPersona") = cComputeCredits.IDPersonaReport
                ' The ordinal comes from vincoloAnno.Anno; the calendar year comes from the row
                ' position. Example: Anno 1 on the first row with start year Y gives "1° anno -
                ' (Y)", and the third row shows Y+2.
                dr.Item("Periodo") = vincoloAnno.Anno.ToString & "° anno - (" & (localDataStart.Year + rowNumber).ToString & ")"
                dr.Item("DescEsentato") = verifica.DescEsentato
                dr.Item("ConteggioCreditiTotali") = verifica.ConteggioCreditiTotali
                dr.Item("ConteggioCreditiComputabili") = verifica.ConteggioCreditiComputabili
                dr.Item("ConteggioCreditiCertificati") = verifica.ConteggioCreditiCertificati
                dr.Item("ConteggioCreditiAutocertificati") = verifica.ConteggioCreditiAutocertificati
                dr.Item("ConteggioCreditiEsentati") = verifica.ConteggioCreditiEsentati
                dr.Item("flgCreditiComputabiliOk") = verifica.flgCreditiComputabiliOk
                dr.Item("flgPeriodoOk") = verifica.flgPeriodoOk
                dr.Item("flgVerificaComplessivaOk") = verifica.flgVerificaComplessivaOk

                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(dr)

                rowNumber += 1
                dr = Nothing
            Next

            ' Cleared again, so the group row is empty when DatiVerifiche holds no entry keyed by
            ' the group description.
            verifica.CleanData()
            If VerificaFineGruppoPeriodi Then

                'Costruisco la riga con il quinquennio:
                'i dati da stampare li prendo da "DatiVerifiche" della classe computeCredits, precedentemente calcolati
                If cComputeCredits.DatiVerifiche.ContainsKey(listaVincoliSingoliAnni.Descrizione) Then
                    verifica = cComputeCredits.DatiVerifiche(listaVincoliSingoliAnni.Descrizione)
                End If

                dr = Nothing

                dr = dsReportOut.Tables("DatiEcVerifiche").NewRow()

                dr.Item("IDEC") = IDEC
                dr.Item("IDPersona") = cComputeCredits.IDPersonaReport
                ' The group description serves both as the DatiVerifiche key and as the printed
                ' period.
                dr.Item("Periodo") = listaVincoliSingoliAnni.Descrizione
                dr.Item("DescEsentato") = verifica.DescEsentato
                dr.Item("ConteggioCreditiTotali") = verifica.ConteggioCreditiTotali
                dr.Item("ConteggioCreditiComputabili") = verifica.ConteggioCreditiComputabili
                dr.Item("ConteggioCreditiCertificati") = verifica.ConteggioCreditiCertificati
                dr.Item("ConteggioCreditiAutocertificati") = verifica.ConteggioCreditiAutocertificati
                dr.Item("ConteggioCreditiEsentati") = verifica.ConteggioCreditiEsentati
                dr.Item("flgCreditiComputabiliOk") = verifica.flgCreditiComputabiliOk
                dr.Item("flgPeriodoOk") = verifica.flgPeriodoOk
                dr.Item("flgVerificaComplessivaOk") = verifica.flgVerificaComplessivaOk

                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(dr)
                dr = Nothing

            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Writes each section table through its own adapter, in this order. If one Update throws, the
    ''' tables before it have already been written by this method.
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
    ''' IDProcess = -1 asks for a new "ProcessiEC" row. Any other value reuses that process and only
    ''' records it in p_IDOutputProcess.
    ''' </summary>
    Protected Overrides Sub CreateProcessForPrintInternal(ByVal description As String, _
                                                          ByVal processType As Integer, _
                                                          ByRef IDProcess As Integer)
        Try
            If IDProcess = -1 Then
                Dim dr As DataRow

                dr = dsReportOut.Tables("ProcessiEC").NewRow()
                dr.Item("Descrizione") = description
                dr.Item("TipoProcesso") = processType
                dr.Item("flgTerminato") = False
                dr.Item("DataIns") = Date.Now
                dr.Item("ECperiodoDataDa") = cComputeCredits.dateFrom
                dr.Item("ECperiodoDataA") = cComputeCredits.dateTo
                ' Double quotes in the municipality name are doubled, so a"b becomes a""b. The
                ' date uses the current culture: day without a leading zero, full month name,
                ' four-digit year.
                dr.Item("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & Now.ToString("d MMMM yyyy")
                dr.Item("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                dr.Item("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                dsReportOut.Tables("ProcessiEC").Rows.Add(dr)
                ' The new row is written before GetPrintProcessID is called, and GetPrintProcessID
                ' then supplies the ID stored back into IDProcess.
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                IDProcess = GetPrintProcessID()
                dr = Nothing
            End If

            ' Set in both branches, so later output goes under either the process just created or
            ' the one passed in.
            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same as CreateProcessForPrintInternal, but also stores the publication period. The defaults
    ''' -1 and Nothing are written as given.
    ''' </summary>
    Protected Overrides Sub CreateProcessForExportToWebInternal(ByVal description As String, _
                                                                ByVal processType As Integer, _
                                                                ByRef IDProcess As Integer, _
                                                                Optional ByVal IDPeriodoPubblicazione As Integer = -1, _
                                                                Optional ByVal NomePeriodoPubblicazione As String = Nothing)
        Try
            If IDProcess = -1 Then
                Dim dr As DataRow

                dr = dsReportOut.Tables("ProcessiEC").NewRow()
                dr.Item("Descrizione") = description
                dr.Item("TipoProcesso") = processType
                dr.Item("flgTerminato") = False
                dr.Item("DataIns") = Date.Now
                dr.Item("ECperiodoDataDa") = cComputeCredits.dateFrom
                dr.Item("ECperiodoDataA") = cComputeCredits.dateTo
                dr.Item("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & Now.ToString("d MMMM yyyy")
                dr.Item("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                dr.Item("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                dr.Item("ECIDPeriodoPubblicazione") = IDPeriodoPubblicazione
                dr.Item("ECNomePeriodoPubblicazione") = NomePeriodoPubblicazione
                dsReportOut.Tables("ProcessiEC").Rows.Add(dr)
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                IDProcess = GetPrintProcessID()
                dr = Nothing
            End If

            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one DatiEcConteggiAnnualiStruct per year, keyed by its Anno. It relies on
    ''' TabellaAccrediti being ordered by DataEvento. A year that turns up again after another year
    ''' is added a second time under the same key, and Collection.Add throws on a duplicate key.
    ''' </summary>
    Protected Overrides Sub ConteggiAnnualiInternal()

        Dim theCycle As DataRow
        Dim actYear As Integer
        Dim ecConteggiAnnuali As DatiEcConteggiAnnualiStruct

        Try
            '--------------------------------------------
            'Inizializzo le strtture dati utilizzare
            'per caricare la tabella DatiEcConteggiAnnuali
            '--------------------------------------------
            p_DatiEcConteggiAnnuali = Nothing
            p_DatiEcConteggiAnnuali = New Collection
            ecConteggiAnnuali = New DatiEcConteggiAnnualiStruct
            ecConteggiAnnuali.CleanData()

            '----------------------------------------
            'Effettuo il conteggio anno per anno
            '----------------------------------------
            actYear = cComputeCredits.yearFrom

            ' Only approved, not cancelled, not disabled rows with positive credits are counted.
            ' flgAnnullato, flgDisabilitato, NumCrediti and DataEvento are cast without a DBNull
            ' check, and And evaluates every operand. So a null in any of the first three throws
            ' InvalidCastException, even when DataApprovazione is null; a null DataEvento throws
            ' on a counted row.
            For Each theCycle In cComputeCredits.TabellaAccrediti.Rows

                '--------------------------------------------
                'Dalla stampa deve essere eliminato tutto 
                'cio' che e' annullato crediti <=0 e/o 
                'disabilitato 
                '--------------------------------------------
                If Not CType(theCycle.Item("flgAnnullato"), Boolean) And _
                    Not CType(theCycle.Item("flgDisabilitato"), Boolean) And _
                    CType(theCycle.Item("NumCrediti"), Integer) > 0 And _
                    Not IsDBNull(theCycle.Item("DataApprovazione")) Then


                    '-----------------------------------------------
                    'Se il ciclo relativo ad un anno e' concluso
                    'Non e' detto che l'anno relativo alla tupla 
                    'precedente sia lo stesso. Puo' anche darsi
                    'che degli anni non vi siano stati conteggi
                    'ma che in ogni modo debbono entrare nel
                    'conteggio complessivo del periodo.
                    'Per quanto detto e' complesso inserire 
                    'il record nella Data Table
                    'Il problema viene risolto nella maniera seguente
                    '-----------------------------------------------
                    If CType(theCycle.Item("DataEvento"), DateTime).Year <> actYear Then
                        'Inserisco il record relativo all'anno concluso
                        ecConteggiAnnuali.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(actYear)
                        'Questo permette un caricamento condizionale
                        p_DatiEcConteggiAnnuali.Add(ecConteggiAnnuali, ecConteggiAnnuali.Anno)
                        ' The closed year's exemptions are read for actYear, the year just ended,
                        ' before the record is added. Clearing afterwards gives the next year zero
                        ' totals and an empty Anno.
                        ecConteggiAnnuali.CleanData()

                    End If


                    ''Se sto esaminando un ciclo relativo ad un anno nuovo
                    ''Inizialuzzo la tripletta del conteggioANNO PER ANNO  
                    If ecConteggiAnnuali.Anno = Nothing Then
                        ' Anno is a String, so "= Nothing" is True for both Nothing and "". The
                        ' first counted row of each year therefore sets it.
                        ecConteggiAnnuali.Anno = CType(theCycle.Item("DataEvento"), DateTime).Year.ToString
                    End If

                    '--------------------------------------
                    'A questo punto si procede alla scrittura
                    'di quelle grandezze che non sono sommate
                    'o comunque calcolate per i crediti 
                    'annullati e/o disabilitati
                    '--------------------------------------

                    ecConteggiAnnuali.ConteggioCreditiTotali += CType(theCycle.Item("NumCrediti"), Integer) / 10

                    'Crediti specifici
                    If CType(theCycle.Item("flgCreditiSpecifici"), Boolean) Then
                        ' NumCrediti is stored in tenths of a credit: 15 becomes 1.5 credits.
                        ' Specific credits are a subset of the total, not a separate share.
                        ecConteggiAnnuali.ConteggioCreditiObbligatori += CType(theCycle.Item("NumCrediti"), Integer) / 10
                    End If
                    'ConteggioCreditiCertificati: corrisponde alla somma di tutti i crediti certificati

                    If Not CType(theCycle.Item("flgAutocertificato"), Boolean) Then
                        ' Certified and self-certified are split on flgAutocertificato alone, so
                        ' for each year they add up to ConteggioCreditiTotali.
                        ecConteggiAnnuali.ConteggioCreditiCertificati += CType(theCycle.Item("NumCrediti"), Integer) / 10
                    End If

                    'ConteggioCreditiAutocertificati: corrisponde alla somma di tutti i crediti autocertificati

                    If CType(theCycle.Item("flgAutocertificato"), Boolean) Then
                        ecConteggiAnnuali.ConteggioCreditiAutocertificati += CType(theCycle.Item("NumCrediti"), Integer) / 10
                    End If

                    ' actYear follows every counted row.
                    actYear = CType(theCycle.Item("DataEvento"), DateTime).Year
                End If

            Next

            '    'Il for each termina scrivendo l'informazione sull'ultimo anno da esaminare
            '    'Inserisco il record relativo all'anno concluso
            '    '"ConteggioCreditiEsentati": conteggio crediti esentati per l'anno
            ecConteggiAnnuali.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(actYear)
            'Questo permette un caricamento condizionale
            p_DatiEcConteggiAnnuali.Add(ecConteggiAnnuali, ecConteggiAnnuali.Anno)
            ' The last open year is added after the loop. With no counted rows at all, this still
            ' adds one record, carrying yearFrom's exemptions.
            ecConteggiAnnuali.CleanData()

            ecConteggiAnnuali = New DatiEcConteggiAnnualiStruct

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one summary row per year for event participation without a particular type, then one
    ''' row per particular type with positive credits. Each row is split into certified and
    ''' self-certified credits. Rows are added without a key, so one year may appear in several
    ''' rows.
    ''' </summary>
    Protected Overrides Sub ConteggiListaRiassuntivaInternal()

        '---------------------------------------------------------------
        'Visualizzazione e conteggio
        '  dei crediti totali delle attività senza tipologie particolari (campo flgCreditiSPecifici = true)
        '  dei crediti totali delle attività senza tipologie particolari che sono certificati (campo flgAutocertificato = false)
        '  dei crediti totali delle attività senza tipologie particolari che sono autocertificati (campo flgAutocertificato = true)
        '  dei crediti totali di ogni attività come sopra ma con la tipologia particolare (campo flgCreditiSpecifici=true e IDEvFormParticolari > 0)
        'I crediti Annullati vengono prelevati con la stessa regola,  e nel caso cinque siano annullati per più volte 
        'vengono utilizzati gli ultimi annullamenti. (NON FUNZIONA!!)
        'I crediti Disabilitati NON VERRANNO MAI conteggiati, in quanto vengono utilizzati gli ultimi annullamenti
        '---------------------------------------------------------------

        Dim theCycle As DataRow
        Dim actYear As Integer
        Dim idEvFormParticolare As Integer
        Dim totCreditiSenPart As Double
        Dim totCreditiCertSenPart As Double
        Dim totCreditiAutocertSenPart As Double
        ' These arrays hold indices 0 to numEvFormParticolari. IDEvFormParticolare must fall
        ' in that range, or the += below throws IndexOutOfRangeException. Index 0 is never filled
        ' or printed, since only IDs above 0 are summed and the output loops start at 1. With
        ' numEvFormParticolari = 0 the arrays hold only the unused index 0.
        Dim totCreditiPerTipologie(cComputeCredits.numEvFormParticolari) As Double
        Dim totCreditiCertPerTipologie(cComputeCredits.numEvFormParticolari) As Double
        Dim totCreditiAutocertPerTipologie(cComputeCredits.numEvFormParticolari) As Double
        Dim ecConteggiListaRiassuntiva As DatiEcConteggiListaRiassuntivaStruct

        Try
            'Inizializzo le strtture dati utilizzare per caricare la tabella DatiEcConteggiListaRiassuntiva
            p_DatiEcConteggiListaRiassuntiva = Nothing
            p_DatiEcConteggiListaRiassuntiva = New Collection
            ecConteggiListaRiassuntiva = New DatiEcConteggiListaRiassuntivaStruct
            ecConteggiListaRiassuntiva.CleanData()


            ' Starting at yearFrom means the first counted row of that year does not close an
            ' empty year.
            actYear = cComputeCredits.yearFrom

            totCreditiSenPart = 0
            totCreditiCertSenPart = 0
            totCreditiAutocertSenPart = 0

            Array.Clear(totCreditiPerTipologie, 0, totCreditiPerTipologie.Length)
            Array.Clear(totCreditiCertPerTipologie, 0, totCreditiCertPerTipologie.Length)
            Array.Clear(totCreditiAutocertPerTipologie, 0, totCreditiAutocertPerTipologie.Length)

            For Each theCycle In cComputeCredits.TabellaAccrediti.Rows

                '--------------------------------------------
                'Dalla stampa deve essere eliminato tutto 
                'cio' che e' annullato crediti <=0 e/o 
                'disabilitato 
                '--------------------------------------------
                If Not CType(theCycle.Item("flgAnnullato"), Boolean) And _
                    Not CType(theCycle.Item("flgDisabilitato"), Boolean) And _
                    CType(theCycle.Item("NumCrediti"), Integer) > 0 And _
                    Not IsDBNull(theCycle.Item("DataApprovazione")) Then


                    '-----------------------------------------------
                    'Se il ciclo relativo ad un anno e' concluso
                    '-----------------------------------------------
                    If CType(theCycle.Item("DataEvento"), DateTime).Year <> actYear Then

                        'Stampo le righe 
                        '  Partecipazione a eventi
                        '  Partecipazione a eventi e altre tipologie
                        If totCreditiSenPart > 0 Then

                            'Partecipazione a eventi  
                            ecConteggiListaRiassuntiva.Anno = actYear.ToString
                            ' Written only when the closed year has positive non-particular
                            ' credits; a year change with nothing accumulated writes no rows. The
                            ' row carries actYear, the year just closed. Example: 2.0 certified
                            ' and 1.5 self-certified credits give totals of 3.5, 2.0 and 1.5.
                            ecConteggiListaRiassuntiva.Descrizione = "Partecipazione ad Eventi"
                            ecConteggiListaRiassuntiva.ConteggioCreditiTotali = totCreditiSenPart
                            ecConteggiListaRiassuntiva.ConteggioCreditiCertificati = totCreditiCertSenPart
                            ecConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = totCreditiAutocertSenPart

                            'Questo permette un caricamento condizionale
                            p_DatiEcConteggiListaRiassuntiva.Add(ecConteggiListaRiassuntiva)

                            ecConteggiListaRiassuntiva.CleanData()

                            totCreditiSenPart = 0
                            totCreditiCertSenPart = 0
                            totCreditiAutocertSenPart = 0

                        End If


                        'La riga relativa all'evento per formazione 
                        'e' scritta solo se e solo se il valore e' gia' stato calcolato
                        For idEvFormParticolare = 1 To totCreditiPerTipologie.Length - 1

                            If totCreditiPerTipologie(idEvFormParticolare) > 0 Then

                                ' Cleared before each type row, so fields from the previous row do
                                ' not carry over.
                                ecConteggiListaRiassuntiva.CleanData()

                                '--------------------------------------
                                'A questo punto si procede alla scrittura
                                'della riga relativa alla tipologia particolare
                                '--------------------------------------

                                ecConteggiListaRiassuntiva.Anno = actYear.ToString
                                ecConteggiListaRiassuntiva.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(idEvFormParticolare)
                                ecConteggiListaRiassuntiva.ConteggioCreditiTotali = totCreditiPerTipologie(idEvFormParticolare)
                                ecConteggiListaRiassuntiva.ConteggioCreditiCertificati = totCreditiCertPerTipologie(idEvFormParticolare)
                                ecConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = totCreditiAutocertPerTipologie(idEvFormParticolare)

                                p_DatiEcConteggiListaRiassuntiva.Add(ecConteggiListaRiassuntiva)

                            End If

                        Next

                        ' Per-type totals restart at zero for the next year.
                        Array.Clear(totCreditiPerTipologie, 0, totCreditiPerTipologie.Length)
                        Array.Clear(totCreditiCertPerTipologie, 0, totCreditiCertPerTipologie.Length)
                        Array.Clear(totCreditiAutocertPerTipologie, 0, totCreditiAutocertPerTipologie.Length)

                    End If

                    ' A null or zero IDEvFormParticolare counts as non-particular.
                    If Not IsDBNull(theCycle.Item("IDEvFormParticolare")) AndAlso (CType(theCycle.Item("IDEvFormParticolare"), Integer) > 0) Then

                        'crediti solo per tipologie particolari
                        totCreditiPerTipologie(CType(theCycle.Item("IDEvFormParticolare"), Integer)) += CType(theCycle.Item("NumCrediti"), Double) / 10
                        If CType(theCycle.Item("flgAutocertificato"), Boolean) Then
                            totCreditiAutocertPerTipologie(CType(theCycle.Item("IDEvFormParticolare"), Integer)) += CType(theCycle.Item("NumCrediti"), Double) / 10
                        Else
                            totCreditiCertPerTipologie(CType(theCycle.Item("IDEvFormParticolare"), Integer)) += CType(theCycle.Item("NumCrediti"), Double) / 10
                        End If

                    Else
                        'crediti non per tipologie particolari
                        totCreditiSenPart += CType(theCycle.Item("NumCrediti"), Double) / 10
                        If CType(theCycle.Item("flgAutocertificato"), Boolean) Then
                            totCreditiAutocertSenPart += CType(theCycle.Item("NumCrediti"), Double) / 10
                        Else
                            totCreditiCertSenPart += CType(theCycle.Item("NumCrediti"), Double) / 10
                        End If

                    End If

                    ' actYear follows every counted row.
                    actYear = CType(theCycle.Item("DataEvento"), DateTime).Year
                End If

            Next


            '******************************
            'Duplico il codice all'uscita per l'ultimo anno

            If totCreditiSenPart > 0 Then
                'ho' le partecipazioni ad eventi senza tipologie specifiche
                ecConteggiListaRiassuntiva.Anno = actYear.ToString
                ecConteggiListaRiassuntiva.Descrizione = "Partecipazione ad Eventi"
                ecConteggiListaRiassuntiva.ConteggioCreditiTotali = totCreditiSenPart
                ecConteggiListaRiassuntiva.ConteggioCreditiCertificati = totCreditiCertSenPart
                ecConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = totCreditiAutocertSenPart

                'Questo permette un caricamento condizionale
                p_DatiEcConteggiListaRiassuntiva.Add(ecConteggiListaRiassuntiva)

                ecConteggiListaRiassuntiva.CleanData()

                totCreditiSenPart = 0
                totCreditiCertSenPart = 0
                totCreditiAutocertSenPart = 0

            End If


            'La riga relativa alla tipologia particolare
            'e' scritta solo se e solo se il valore e' gia' stato calcolato
            For idEvFormParticolare = 1 To totCreditiPerTipologie.Length - 1

                If totCreditiPerTipologie(idEvFormParticolare) > 0 Then

                    ecConteggiListaRiassuntiva.CleanData()

                    '--------------------------------------
                    'A questo punto si procede alla scrittura
                    'della riga relativa alla tipologia particolare
                    '--------------------------------------

                    ecConteggiListaRiassuntiva.Anno = actYear.ToString
                    ecConteggiListaRiassuntiva.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(idEvFormParticolare)
                    ecConteggiListaRiassuntiva.ConteggioCreditiTotali = totCreditiPerTipologie(idEvFormParticolare)
                    ecConteggiListaRiassuntiva.ConteggioCreditiCertificati = totCreditiCertPerTipologie(idEvFormParticolare)
                    ecConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = totCreditiAutocertPerTipologie(idEvFormParticolare)

                    p_DatiEcConteggiListaRiassuntiva.Add(ecConteggiListaRiassuntiva)

                End If

            Next

            Array.Clear(totCreditiPerTipologie, 0, totCreditiPerTipologie.Length)
            Array.Clear(totCreditiCertPerTipologie, 0, totCreditiCertPerTipologie.Length)
            Array.Clear(totCreditiAutocertPerTipologie, 0, totCreditiAutocertPerTipologie.Length)

            ecConteggiListaRiassuntiva = New DatiEcConteggiListaRiassuntivaStruct

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists approved, not cancelled, not disabled, certified rows with positive credits and no
    ''' particular type, one row each. Master rows are left out, and a null flgMaster counts as not
    ''' master. A final total row follows when any row was listed.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiInternal()

        '--------------------------------------------------------------
        'Dettaglio dei crediti certificati senza le partecipaizoni
        'a eventi con formativo particolare
        '---------------------------------------------------------------
        '      Si visualizzano tutti gli eventi conconteggio positivo, esclusi gli annullati e disabilitati 
        '       che hanno crediti certificati, senza le partecipazioni ad
        '       eventi  con formativo particolare.
        '---------------------------------------------------------------
        Dim theCycle As DataRow
        Dim totalCreditiCert As Double
        Dim ecDettaglioCreditiCertificati As DatiEcDettaglioCreditiCertificatiStruct

        Try

            'Inizializzo le strtture dati utilizzare per caricare la tabella DatiEcDettaglioCreditiCertificati
            p_DatiEcDettaglioCreditiCertificati = Nothing
            p_DatiEcDettaglioCreditiCertificati = New Collection
            ecDettaglioCreditiCertificati = New DatiEcDettaglioCreditiCertificatiStruct
            ecDettaglioCreditiCertificati.CleanData()

            totalCreditiCert = 0

            ' AndAlso binds looser than And, so flgAutocertificato is read only when every other
            ' condition holds. A null there then throws InvalidCastException.
            For Each theCycle In cComputeCredits.TabellaAccrediti.Rows

                '--------------------------------------------
                'Vado a fare la selezione
                '--------------------------------------------
                If Not IsDBNull(theCycle.Item("DataEvento")) And _
                    (Not IsDBNull(theCycle.Item("flgAnnullato")) AndAlso Not CType(theCycle.Item("flgAnnullato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("flgDisabilitato")) AndAlso Not CType(theCycle.Item("flgDisabilitato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("NumCrediti")) AndAlso CType(theCycle.Item("NumCrediti"), Integer) > 0) And _
                    (IsDBNull(theCycle.Item("flgMaster")) OrElse Not CType(theCycle.Item("flgMaster"), Boolean)) And _
                     Not IsDBNull(theCycle.Item("DataApprovazione")) AndAlso _
                     Not CType(theCycle.Item("flgAutocertificato"), Boolean) Then


                    If (IsDBNull(theCycle.Item("IDEvFormParticolare")) OrElse CType(theCycle.Item("IDEvFormParticolare"), Integer) = 0) Then

                        ecDettaglioCreditiCertificati.DataEvento = CType(theCycle.Item("DataEvento"), Date)

                        ecDettaglioCreditiCertificati.Descrizione = NullToString(theCycle.Item("TitoloEdizione"), "")

                        ecDettaglioCreditiCertificati.TipoEvento = NullToString(theCycle.Item("TipoEdizione"), "")

                        ecDettaglioCreditiCertificati.Crediti = CType(theCycle.Item("NumCrediti"), Double) / 10

                        ecDettaglioCreditiCertificati.flgCreditiObbligatori = CType(theCycle.Item("flgCreditiSpecifici"), Boolean)

                        ' Detail rows carry zero totals and flgTotali False; only the closing row
                        ' sets flgTotali True.
                        ecDettaglioCreditiCertificati.TotCreditiTotali = 0
                        ecDettaglioCreditiCertificati.TotCreditiComputabili = 0
                        ecDettaglioCreditiCertificati.TotCreditiObbligatori = 0

                        ecDettaglioCreditiCertificati.flgTotali = False


                        '--------------------------------------
                        'A questo punto si procede alla scrittura
                        '--------------------------------------

                        p_DatiEcDettaglioCreditiCertificati.Add(ecDettaglioCreditiCertificati)

                        ecDettaglioCreditiCertificati.CleanData()
                        'Aggiungo il totale complessivo
                        totalCreditiCert += CType(theCycle.Item("NumCrediti"), Double) / 10

                    End If

                End If

            Next

            'scrivo una riga per il totale complessivo se c'è
            'almeno un rigo di dettaglio di crediti certificati

            If totalCreditiCert > 0 Then
                '--------------------------------------
                'Scrivo il totale interno
                '--------------------------------------
                ecDettaglioCreditiCertificati.CleanData()
                ' Every listed row has positive credits, so a positive sum means at least one
                ' detail row exists. This row has no date or description.
                ecDettaglioCreditiCertificati.TotCreditiTotali = totalCreditiCert
                ecDettaglioCreditiCertificati.TotCreditiComputabili = 0
                ecDettaglioCreditiCertificati.TotCreditiObbligatori = 0

                ecDettaglioCreditiCertificati.flgTotali = True

                p_DatiEcDettaglioCreditiCertificati.Add(ecDettaglioCreditiCertificati)

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists certified credits with a particular type, one row each, followed by one total row per
    ''' type with a positive sum. Unlike the non-particular detail, master rows are included.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiEvParticolariInternal()

        '--------------------------------------------------------------
        'Dettaglio dei crediti certificati per le partecipazioni ad eventi
        'con formativo particolare
        '---------------------------------------------------------------
        '      Si visualizzano tutti gli eventi con conteggio positivo, esclusi gli annullati e disabilitati 
        '       che hanno crediti certificati e partecipazioni ad
        '       eventi con formativo particolare, raggruppati per tipo formativo
        '---------------------------------------------------------------
        Dim theCycle As DataRow
        Dim actYear As Integer
        ' These arrays hold indices 0 to numEvFormParticolari. IDEvFormParticolare must not exceed
        ' numEvFormParticolari, or the += below throws IndexOutOfRangeException. Index 0 stays
        ' unused.
        Dim creditiCertificatiEvParticolari(cComputeCredits.numEvFormParticolari) As Double 'array in cui inserisco i totali dei crediti certificati per IDEvFormParticolaree e anno
        Dim totaleComplessivoCreditiCertificatiEvParticolari(cComputeCredits.numEvFormParticolari) As Double 'array in cui inserisco i crediti certificati totali annuali
        Dim i As Integer
        Dim ecDettaglioCreditiCertificatiEvParticolari As DatiEcDettaglioCreditiCertificatiEvParticolariStruct

        Try
            'Inizializzo le strtture dati utilizzare per caricare la tabella DatiEcDettaglioCreditiCertificatiEvParticolari
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
            ecDettaglioCreditiCertificatiEvParticolari = New DatiEcDettaglioCreditiCertificatiEvParticolariStruct
            ecDettaglioCreditiCertificatiEvParticolari.CleanData()

            actYear = -1

            Array.Clear(creditiCertificatiEvParticolari, 0, creditiCertificatiEvParticolari.Length)
            Array.Clear(totaleComplessivoCreditiCertificatiEvParticolari, 0, totaleComplessivoCreditiCertificatiEvParticolari.Length)

            For Each theCycle In cComputeCredits.TabellaAccrediti.Rows

                '--------------------------------------------
                'Vado a fare la selezione
                '--------------------------------------------
                If Not IsDBNull(theCycle.Item("DataEvento")) And _
                    (Not IsDBNull(theCycle.Item("flgAnnullato")) AndAlso Not CType(theCycle.Item("flgAnnullato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("flgDisabilitato")) AndAlso Not CType(theCycle.Item("flgDisabilitato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("NumCrediti")) AndAlso CType(theCycle.Item("NumCrediti"), Integer) > 0) And _
                     Not IsDBNull(theCycle.Item("DataApprovazione")) Then

                    ' actYear is set from the first row that passes the general filter, whatever
                    ' its certification or type.
                    If actYear = -1 Then actYear = CType(theCycle.Item("DataEvento"), Date).Year

                    If (Not CType(theCycle.Item("flgAutocertificato"), Boolean) AndAlso _
                        (Not IsDBNull(theCycle.Item("IDEvFormParticolare")) AndAlso CType(theCycle.Item("IDEvFormParticolare"), Integer) > 0)) Then

                        'mi segno l'anno del record attuale
                        If CType(theCycle.Item("DataEvento"), Date).Year <> actYear Then

                            'cambia l'anno: inserisco nei totali complessivi
                            'tutti gli eventi formativi particolari dell'anno precedente
                            For i = 1 To creditiCertificatiEvParticolari.Length - 1
                                ' The per-year array is folded into the overall totals at each
                                ' year change and once more after the loop. So each type's final
                                ' total equals the plain sum of its credits over the whole period.
                                ' Example: 1.0 in one year and 2.5 in the next give 3.5.
                                totaleComplessivoCreditiCertificatiEvParticolari(i) += creditiCertificatiEvParticolari(i)
                            Next

                            Array.Clear(creditiCertificatiEvParticolari, 0, creditiCertificatiEvParticolari.Length)

                        End If

                        ecDettaglioCreditiCertificatiEvParticolari.DataEvento = CType(theCycle.Item("DataEvento"), Date)

                        ecDettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CType(theCycle.Item("IDEvFormParticolare"), Integer))
                        ecDettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = CType(theCycle.Item("IDEvFormParticolare"), Integer)

                        ecDettaglioCreditiCertificatiEvParticolari.Descrizione = NullToString(theCycle.Item("TitoloEdizione"), "")

                        ecDettaglioCreditiCertificatiEvParticolari.Crediti = CType(theCycle.Item("NumCrediti"), Double) / 10

                        ecDettaglioCreditiCertificatiEvParticolari.flgCreditiObbligatori = CType(theCycle.Item("flgCreditiSpecifici"), Boolean)

                        ecDettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = 0
                        ecDettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = 0
                        ecDettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = 0


                        ecDettaglioCreditiCertificatiEvParticolari.flgTotali = False

                        '--------------------------------------
                        'A questo punto si procede alla scrittura della riga
                        'relativa alla tipologia particolare
                        '--------------------------------------

                        p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(ecDettaglioCreditiCertificatiEvParticolari)
                        ' Cleared after each add, so the next row starts empty.
                        ecDettaglioCreditiCertificatiEvParticolari.CleanData()

                        'In ogni caso incremento per calcolare il totale complessivo
                        creditiCertificatiEvParticolari(CType(theCycle.Item("IDEvFormParticolare"), Integer)) += CType(theCycle.Item("NumCrediti"), Double) / 10

                        actYear = CType(theCycle.Item("DataEvento"), Date).Year

                    End If

                End If

            Next

            '----------------------------------------------------------
            'Adesso aggiungo il totale complessivo con i cosiddetti totali
            'da visualizzare prima delle note in calce
            '----------------------------------------------------------

            'scrivo gli eventi formativi particolari dell'ultimo anno trattato
            'nel vettore del totale complessivo
            For i = 1 To creditiCertificatiEvParticolari.Length - 1
                totaleComplessivoCreditiCertificatiEvParticolari(i) += creditiCertificatiEvParticolari(i)
            Next

            Array.Clear(creditiCertificatiEvParticolari, 0, creditiCertificatiEvParticolari.Length)

            'scorro il vettore del totale complessivo per trovare i crediti non nulli
            'e li inserisco nella descrittiva
            For i = 1 To totaleComplessivoCreditiCertificatiEvParticolari.Length - 1
                ' Total rows come after all detail rows, carry no date and appear in type-ID
                ' order.
                If totaleComplessivoCreditiCertificatiEvParticolari(i) > 0 Then
                    ecDettaglioCreditiCertificatiEvParticolari.CleanData()

                    ecDettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = i
                    ecDettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    ecDettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = totaleComplessivoCreditiCertificatiEvParticolari(i)
                    ecDettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = 0
                    ecDettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = 0

                    ecDettaglioCreditiCertificatiEvParticolari.flgTotali = True

                    p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(ecDettaglioCreditiCertificatiEvParticolari)
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same selection as the certified detail, for self-certified rows instead.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiInternal()

        '--------------------------------------------------------------
        'Dettaglio dei crediti autocertificati senza le partecipaizoni
        'a eventi con formativo particolare
        '---------------------------------------------------------------
        '      Si visualizzano tutti gli eventi conconteggio positivo, esclusi gli annullati e disabilitati che hanno crediti 
        ' autocertificati, senza le partecipazioni ad eventi  con formativo particolare.
        '---------------------------------------------------------------
        Dim theCycle As DataRow
        Dim totalCreditiAutocert As Double
        Dim ecDettaglioCreditiAutocertificati As DatiEcDettaglioCreditiAutocertificatiStruct

        Try
            'Inizializzo le strtture dati utilizzare
            'per caricare la tabella DatiEcDettaglioCreditiAutocertificati
            p_DatiEcDettaglioCreditiAutocertificati = Nothing
            p_DatiEcDettaglioCreditiAutocertificati = New Collection
            ecDettaglioCreditiAutocertificati = New DatiEcDettaglioCreditiAutocertificatiStruct
            ecDettaglioCreditiAutocertificati.CleanData()


            totalCreditiAutocert = 0


            For Each theCycle In cComputeCredits.TabellaAccrediti.Rows

                '--------------------------------------------
                'Dalla stampa deve essere eliminato tutto 
                'cio' che e' annullato crediti <=0 e/o 
                'disabilitato 
                '--------------------------------------------
                If Not IsDBNull(theCycle.Item("DataEvento")) And _
                    (Not IsDBNull(theCycle.Item("flgAnnullato")) AndAlso Not CType(theCycle.Item("flgAnnullato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("flgDisabilitato")) AndAlso Not CType(theCycle.Item("flgDisabilitato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("NumCrediti")) AndAlso CType(theCycle.Item("NumCrediti"), Integer) > 0) And _
                    (IsDBNull(theCycle.Item("flgMaster")) OrElse Not CType(theCycle.Item("flgMaster"), Boolean)) And _
                     Not IsDBNull(theCycle.Item("DataApprovazione")) AndAlso _
                     CType(theCycle.Item("flgAutocertificato"), Boolean) Then


                    ' Only rows with a null or zero IDEvFormParticolare are listed here; the
                    ' others belong to the particular-type section.
                    If (IsDBNull(theCycle.Item("IDEvFormParticolare")) OrElse CType(theCycle.Item("IDEvFormParticolare"), Integer) = 0) Then
                        ecDettaglioCreditiAutocertificati.DataEvento = CType(theCycle.Item("DataEvento"), Date)

                        ecDettaglioCreditiAutocertificati.TipoEvento = NullToString(theCycle.Item("TipoEdizione"), "")

                        ecDettaglioCreditiAutocertificati.Descrizione = NullToString(theCycle.Item("TitoloEdizione"), "")

                        ecDettaglioCreditiAutocertificati.Crediti = CType(theCycle.Item("NumCrediti"), Double) / 10

                        ecDettaglioCreditiAutocertificati.flgCreditiObbligatori = CType(theCycle.Item("flgCreditiSpecifici"), Boolean)

                        ecDettaglioCreditiAutocertificati.TotCreditiTotali = 0
                        ecDettaglioCreditiAutocertificati.TotCreditiComputabili = 0
                        ecDettaglioCreditiAutocertificati.TotCreditiObbligatori = 0
                        ecDettaglioCreditiAutocertificati.flgTotali = False

                        '--------------------------------------
                        'A questo punto si procede alla scrittura
                        '--------------------------------------

                        p_DatiEcDettaglioCreditiAutocertificati.Add(ecDettaglioCreditiAutocertificati)

                        ecDettaglioCreditiAutocertificati.CleanData()

                        'Aggiungo il totale complessivo
                        totalCreditiAutocert += CType(theCycle.Item("NumCrediti"), Double) / 10

                    End If
                End If

            Next

            'scrivo una riga per il totale complessivo se c'è
            'almeno un rigo di dettaglio di crediti autocertificati

            If totalCreditiAutocert > 0 Then
                '--------------------------------------
                'Scrivo il totale interno
                '--------------------------------------
                ecDettaglioCreditiAutocertificati.CleanData()
                ecDettaglioCreditiAutocertificati.TotCreditiTotali = totalCreditiAutocert
                ecDettaglioCreditiAutocertificati.TotCreditiComputabili = 0
                ecDettaglioCreditiAutocertificati.TotCreditiObbligatori = 0
                ecDettaglioCreditiAutocertificati.flgTotali = True

                p_DatiEcDettaglioCreditiAutocertificati.Add(ecDettaglioCreditiAutocertificati)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same as the certified particular detail, but for self-certified rows. The description is
    ''' built from the title and any filled AttPart* field.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiEvParticolariInternal()

        '--------------------------------------------------------------
        'Dettaglio dei crediti autocertificati per le partecipazioni ad eventi
        'con formativo particolare
        '---------------------------------------------------------------
        '      Si visualizzano tutti gli eventi con conteggio positivo, esclusi gli annullati e disabilitati che hanno crediti autocertificati e 
        '       particaipazione ad eventi con formativo particolare, raggruppati per tipo formativo.
        '---------------------------------------------------------------
        Dim theCycle As DataRow
        Dim actYear As Integer
        ' Same index range as the certified version: 0 to numEvFormParticolari, with index 0
        ' unused.
        Dim creditiAutocertificatiEvParticolari(cComputeCredits.numEvFormParticolari) As Double 'array in cui inserisco i totali dei crediti autocertificati per IDEvFormParticolaree e anno
        Dim totaleComplessivoCreditiAutocertificatiEvParticolari(cComputeCredits.numEvFormParticolari) As Double 'array in cui inserisco i crediti autocertificati totali annuali
        Dim i As Integer
        Dim ecDettaglioCreditiAutocertificatiEvParticolari As DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct

        Try
            'Inizializzo le strtture dati utilizzare
            'per caricare la tabella DatiEcDettaglioCreditiAutocertificatiEvParticolari
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection
            ecDettaglioCreditiAutocertificatiEvParticolari = New DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
            ecDettaglioCreditiAutocertificatiEvParticolari.CleanData()

            actYear = -1

            Array.Clear(creditiAutocertificatiEvParticolari, 0, creditiAutocertificatiEvParticolari.Length)
            Array.Clear(totaleComplessivoCreditiAutocertificatiEvParticolari, 0, totaleComplessivoCreditiAutocertificatiEvParticolari.Length)

            For Each theCycle In cComputeCredits.TabellaAccrediti.Rows

                '--------------------------------------------
                'Vado a fare la selezione
                '--------------------------------------------
                If Not IsDBNull(theCycle.Item("DataEvento")) And _
                    (Not IsDBNull(theCycle.Item("flgAnnullato")) AndAlso Not CType(theCycle.Item("flgAnnullato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("flgDisabilitato")) AndAlso Not CType(theCycle.Item("flgDisabilitato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("NumCrediti")) AndAlso CType(theCycle.Item("NumCrediti"), Integer) > 0) And _
                     Not IsDBNull(theCycle.Item("DataApprovazione")) Then

                    If actYear = -1 Then actYear = CType(theCycle.Item("DataEvento"), Date).Year

                    If (CType(theCycle.Item("flgAutocertificato"), Boolean) AndAlso _
                        (Not IsDBNull(theCycle.Item("IDEvFormParticolare")) AndAlso CType(theCycle.Item("IDEvFormParticolare"), Integer) > 0)) Then

                        'mi segno l'anno del record attuale
                        If CType(theCycle.Item("DataEvento"), Date).Year <> actYear Then

                            'cambia l'anno: inserisco nei totali complessivi
                            'tutti gli eventi formativi particolari dell'anno precedente
                            For i = 1 To creditiAutocertificatiEvParticolari.Length - 1
                                ' Folding per year leaves each type's final total equal to its
                                ' plain sum over the period.
                                totaleComplessivoCreditiAutocertificatiEvParticolari(i) += creditiAutocertificatiEvParticolari(i)
                            Next

                            Array.Clear(creditiAutocertificatiEvParticolari, 0, creditiAutocertificatiEvParticolari.Length)

                        End If

                        ecDettaglioCreditiAutocertificatiEvParticolari.DataEvento = CType(theCycle.Item("DataEvento"), Date)

                        ecDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CType(theCycle.Item("IDEvFormParticolare"), Integer))
                        ecDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = CType(theCycle.Item("IDEvFormParticolare"), Integer)

                        ' The title comes first, then each non-empty AttPart* value with its
                        ' label, in this fixed order. Example: title T and AttPartCitta C give "T
                        ' -  Città: C". An empty title leaves the text starting with " -  ". IIf
                        ' evaluates both branches, so every AttPart* column is read and must exist
                        ' in TabellaAccrediti, or Item throws ArgumentException.
                        ecDettaglioCreditiAutocertificatiEvParticolari.Descrizione = IIf(Not NullToString(theCycle.Item("TitoloEdizione"), "").Equals(""), NullToString(theCycle.Item("TitoloEdizione"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartCitta"), "").Equals(""), " -  Città: " + NullToString(theCycle.Item("AttPartCitta"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartSedeUnivIstTecnico"), "").Equals(""), " -  Sede Universitaria/Istituto Tecnico: " + NullToString(theCycle.Item("AttPartSedeUnivIstTecnico"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartCorsoUniversitario"), "").Equals(""), " -  Corso Universitario: " + NullToString(theCycle.Item("AttPartCorsoUniversitario"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartTipoIncaricoContratto"), "").Equals(""), " -  Tipo Incarico/Contratto: " + NullToString(theCycle.Item("AttPartTipoIncaricoContratto"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartEsameSostenuto"), "").Equals(""), " -  Esame Sostenuto: " + NullToString(theCycle.Item("AttPartEsameSostenuto"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartCFUConseguiti"), "").Equals(""), " -  CFU Conseguiti: " + NullToString(theCycle.Item("AttPartCFUConseguiti"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartCommissioneOrganismo"), "").Equals(""), " -  Commissione/Organismo: " + NullToString(theCycle.Item("AttPartCommissioneOrganismo"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartDataRiunione"), "").Equals(""), " -  Data Riunione: " + NullToString(theCycle.Item("AttPartDataRiunione"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartNomeRivista"), "").Equals(""), " -  Nome Rivista: " + NullToString(theCycle.Item("AttPartNomeRivista"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartTitoloPubblicazione"), "").Equals(""), " -  Titolo Pubblicazione: " + NullToString(theCycle.Item("AttPartTitoloPubblicazione"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartNomeCuratore"), "").Equals(""), " -  Nome Curatore: " + NullToString(theCycle.Item("AttPartNomeCuratore"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartEditore"), "").Equals(""), " -  Editore: " + NullToString(theCycle.Item("AttPartEditore"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartAnnoPubblicazione"), "").Equals(""), " -  Anno Pubblicazione: " + NullToString(theCycle.Item("AttPartAnnoPubblicazione"), ""), "").ToString & _
                                                                                     IIf(Not NullToString(theCycle.Item("AttPartNumCart1500Battute"), "").Equals(""), " -  Numero Cartelle da 1500 Battute: " + NullToString(theCycle.Item("AttPartNumCart1500Battute"), ""), "").ToString


                        ecDettaglioCreditiAutocertificatiEvParticolari.Crediti = CType(theCycle.Item("NumCrediti"), Double) / 10

                        ecDettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatori = CType(theCycle.Item("flgCreditiSpecifici"), Boolean)

                        ecDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = 0
                        ecDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = 0
                        ecDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = 0
                        ecDettaglioCreditiAutocertificatiEvParticolari.flgTotali = False

                        '--------------------------------------
                        'A questo punto si procede alla scrittura della riga
                        'relativa alla tipologia particolare
                        '--------------------------------------

                        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(ecDettaglioCreditiAutocertificatiEvParticolari)

                        ecDettaglioCreditiAutocertificatiEvParticolari.CleanData()

                        'In ogni caso incremento per calcolare il totale complessivo
                        creditiAutocertificatiEvParticolari(CType(theCycle.Item("IDEvFormParticolare"), Integer)) += CType(theCycle.Item("NumCrediti"), Double) / 10

                        actYear = CType(theCycle.Item("DataEvento"), Date).Year

                    End If

                End If

            Next

            '----------------------------------------------------------
            'Adesso aggiungo il totale complessivo con i cosiddetti totali
            'da visualizzare prima delle note in calce
            '----------------------------------------------------------

            'scrivo gli eventi formativi particolari dell'ultimo anno trattato
            'nel vettore del totale complessivo
            For i = 1 To creditiAutocertificatiEvParticolari.Length - 1
                totaleComplessivoCreditiAutocertificatiEvParticolari(i) += creditiAutocertificatiEvParticolari(i)
            Next

            Array.Clear(creditiAutocertificatiEvParticolari, 0, creditiAutocertificatiEvParticolari.Length)

            'scorro il vettore del totale complessivo per trovare i crediti non nulli
            'e li inserisco nella descrittiva
            For i = 1 To creditiAutocertificatiEvParticolari.Length - 1
                ' The loop bound comes from the per-year array, which has the same length as the
                ' totals array, so every type is visited.
                If totaleComplessivoCreditiAutocertificatiEvParticolari(i) > 0 Then
                    ecDettaglioCreditiAutocertificatiEvParticolari.CleanData()

                    ecDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = i
                    ecDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    ecDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = totaleComplessivoCreditiAutocertificatiEvParticolari(i)
                    ecDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = 0
                    ecDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = 0

                    ecDettaglioCreditiAutocertificatiEvParticolari.flgTotali = True

                    p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(ecDettaglioCreditiAutocertificatiEvParticolari)
                End If
            Next


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists approved, cancelled, not disabled rows with positive credits. Certified and
    ''' self-certified rows are both included, with or without a particular type. No total row is
    ''' written.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAnnullatiInternal()

        '--------------------------------------------------------------
        'Dettaglio delle partecipazioni a eventi annullate
        '---------------------------------------------------------------
        '      5)	Si visualizzano tutti gli eventi con conteggio positivo annullati. NON Devono vedersi i disabilitati.
        '			Per il dettaglio degli eventi a "credito zero" o comunque annullati, non si visualizzano le ore effettive, 
        '            ma il numero massimo di crediti attribuibili all'attivita'.
        '---------------------------------------------------------------
        Dim theCycle As DataRow
        Dim ecDettaglioCreditiAnnullati As DatiEcDettaglioCreditiAnnullatiStruct

        Try
            'Inizializzo le strtture dati utilizzare per caricare la tabella DatiEcDettaglioCreditiAnnullati
            p_DatiEcDettaglioCreditiAnnullati = Nothing
            p_DatiEcDettaglioCreditiAnnullati = New Collection
            ecDettaglioCreditiAnnullati = New DatiEcDettaglioCreditiAnnullatiStruct
            ecDettaglioCreditiAnnullati.CleanData()

            For Each theCycle In cComputeCredits.TabellaAccrediti.Rows

                '--------------------------------------------
                'Vado a fare la selezione
                '--------------------------------------------
                If Not IsDBNull(theCycle.Item("DataEvento")) And _
                    (Not IsDBNull(theCycle.Item("flgAnnullato")) AndAlso CType(theCycle.Item("flgAnnullato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("flgDisabilitato")) AndAlso Not CType(theCycle.Item("flgDisabilitato"), Boolean)) And _
                    (Not IsDBNull(theCycle.Item("NumCrediti")) AndAlso CType(theCycle.Item("NumCrediti"), Integer) > 0) And _
                     Not IsDBNull(theCycle.Item("DataApprovazione")) Then

                    ecDettaglioCreditiAnnullati.DataEvento = CType(theCycle.Item("DataEvento"), Date)

                    ecDettaglioCreditiAnnullati.TipoEvento = NullToString(theCycle.Item("TipoEdizione"), "")

                    ecDettaglioCreditiAnnullati.TipoAnnullamento = NullToString(theCycle.Item("NomeAnnullamento"), "")

                    ' A null TitoloEdizione gives an empty description.
                    ecDettaglioCreditiAnnullati.Descrizione = NullToString(theCycle.Item("TitoloEdizione"), "")

                    ecDettaglioCreditiAnnullati.Crediti = CType(theCycle.Item("NumCrediti"), Double) / 10

                    ecDettaglioCreditiAnnullati.flgCreditiObbligatori = CType(theCycle.Item("flgCreditiSpecifici"), Boolean)

                    '--------------------------------------
                    'A questo punto si procede alla scrittura
                    '--------------------------------------

                    p_DatiEcDettaglioCreditiAnnullati.Add(ecDettaglioCreditiAnnullati)

                    ecDettaglioCreditiAnnullati.CleanData()

                End If

            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Writes one entry per calendar year from dateFrom to dateTo inclusive, keyed by the year,
    ''' also for years with no exemption. Example: a period that touches five calendar years gives
    ''' five entries. Distinct years keep the keys unique.
    ''' </summary>
    Protected Overrides Sub ConteggiEsenzioniInternal()

        Dim year As Integer
        Dim causale As String
        Dim ecConteggiEsenzioni As DatiEcEsenzioniStruct

        Try

            'inizializzo la struttura di supporto al caricamento
            p_DatiEsenzioni = Nothing
            p_DatiEsenzioni = New Collection
            ecConteggiEsenzioni = New DatiEcEsenzioniStruct
            ecConteggiEsenzioni.CleanData()

            'conteggio delle esenzioni
            For year = cComputeCredits.dateFrom.Year To cComputeCredits.dateTo.Year
                ' Reset each year before being passed to GetCreditiEsentatiPerAnno; its value
                ' after the call becomes Descrizione.
                causale = Nothing
                ecConteggiEsenzioni.Periodo = year.ToString
                ecConteggiEsenzioni.CreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(year, causale)
                ecConteggiEsenzioni.CreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(year)
                ecConteggiEsenzioni.Descrizione = causale

                p_DatiEsenzioni.Add(ecConteggiEsenzioni, ecConteggiEsenzioni.Periodo)

                ecConteggiEsenzioni.CleanData()
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

End Class
