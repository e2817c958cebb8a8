' Computes continuing-education credit totals and per-year checks for one person over a date
' range, reading tables loaded into dsLoadData. Two thin subclasses pass their arguments unchanged
' to clsComputeCreditsOut_ING. clsComputeCredits_ING stores the connection, person id, dates and
' optional cache, then calls Init. Its load overrides fill the L_EvFormParticolari and
' PersoneEsenzioni tables either through OleDb queries or from a clsCreditsCache.
' ConteggioComplessivoPeriodo and ConteggiVerifiche then read the Accrediti and PersoneEsenzioni
' tables, so those tables must be loaded before either count runs.
Option Compare Text

Imports System.Data.OleDb

''' <summary>
''' Adds no behaviour: its constructor forwards every argument, in the same order, to
''' clsComputeCreditsOut_ING.
''' </summary>
Public Class clsComputeCreditsToPrint_ING
    Inherits clsComputeCreditsOut_ING

    Public Sub New(ByVal conn As OleDbConnection, ByVal connTempDB As OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date, ByVal pIDVincoloGruppoAnni As Integer, Optional ByVal askingForm As Form = Nothing, Optional parCacheCreditsData As clsCreditsCache = Nothing)
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData)
    End Sub
End Class

''' <summary>
''' Same pattern as clsComputeCreditsToPrint_ING: a constructor that only forwards to
''' clsComputeCreditsOut_ING.
''' </summary>
Public Class clsComputeCreditsToWeb_ING
    Inherits clsComputeCreditsOut_ING

    Public Sub New(ByVal conn As OleDbConnection, ByVal connTempDB As OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date, ByVal pIDVincoloGruppoAnni As Integer, Optional ByVal askingForm As Form = Nothing, Optional parCacheCreditsData As clsCreditsCache = Nothing)
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData)
    End Sub
End Class

Public Class clsComputeCredits_ING
    Inherits clsComputeCredits
    ''' <summary>
    ''' Fields are assigned before Init so that Init sees the connection, person id, dates and
    ''' cache. Any exception is logged and swallowed, so the object can come back only partly set
    ''' up. A Nothing cache makes each load override query the database instead.
    ''' </summary>
    Public Sub New(cTipoOrd As String, conn As OleDbConnection, IDPersona As Integer, dateStart As Date, dateStop As Date, Optional askingForm As Form = Nothing, Optional parCacheCreditsData As clsCreditsCache = Nothing)
        Try


            Category = cTipoOrd
            connection = conn
            Me.askingForm = askingForm
            IDPersonaReport = IDPersona
            p_dateFrom = dateStart
            ' Years are taken from the dates, e.g. a dateStart in March 2014 gives p_yearFrom =
            ' 2014.
            p_yearFrom = p_dateFrom.Year
            p_dateTo = dateStop
            p_yearTo = p_dateTo.Year
            p_DatiVerifiche = New System.Collections.Hashtable
            p_CreditsCache = parCacheCreditsData
            Init()
        Catch ex As Exception
            ErrorLog.Log(ex)
        End Try


    End Sub

#Region "Override del Load"

    ''' <summary>
    ''' With no cache, the event-type rows (id, description, credits, maximum credits,
    ''' internal-event flag) are read through an OleDb adapter into dsLoadData. With a cache, an
    ''' empty table of the same name is added and the cache fills it.
    ''' </summary>
    Public Overrides Sub LoadDataEvFormParticolari()
        Try

            If IsNothing(p_CreditsCache) Then

                Dim select_command_LoadDataEv As String

                select_command_LoadDataEv = "SELECT " &
                                    "L_EvFormParticolari.IDEvFormParticolare, " &
                                    "L_EvFormParticolari.Descrizione, " &
                                    "L_EvFormParticolari.NumCrediti, " &
                                    "L_EvFormParticolari.MaxCrediti, " &
                                    "L_EvFormParticolari.flgValidoPerEventiInterni " &
                                "FROM L_EvFormParticolari "

                IXVEBEX.DataUtils.LoadSchemaAndData(connection, dsLoadData, "L_EvFormParticolari", daLoadData, select_command_LoadDataEv)

            Else

                ' The table must exist in dsLoadData before the cache call, because the cache
                ' receives the table object to fill.
                dsLoadData.Tables.Add(New DataTable("L_EvFormParticolari"))
                p_CreditsCache.GetEvFormParticolariData(dsLoadData.Tables("L_EvFormParticolari"))


            End If


        Catch ex As Exception
            ErrorLog.Log(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads this person's exemptions, either by querying PersoneEsenzioni ordered by start and
    ''' then end date or by asking the cache. Either way, the result lands in the dsLoadData table
    ''' "PersoneEsenzioni". Errors are logged and not rethrown.
    ''' </summary>
    Public Overrides Sub LoadExemptions()
        Try
            Dim DtEsenzioni As DataTable

            If IsNothing(p_CreditsCache) Then
                DtEsenzioni = New DataTable
                Dim strQuery As String

                strQuery = "SELECT " &
                                    "PersoneEsenzioni.IDPersona, " &
                                    "PersoneEsenzioni.IDEsenzione, " &
                                    "PersoneEsenzioni.DataInizioEsenzione, " &
                                    "PersoneEsenzioni.DataFineEsenzione, " &
                                    "PersoneEsenzioni.AnnoEsenzione, " &
                                    "PersoneEsenzioni.NumCreditiEsentati, " &
                                    "PersoneEsenzioni.NumCreditiEsentatiMatObl, " &
                                    "PersoneEsenzioni.NoteEsenzione, " &
                                    "PersoneEsenzioni.DescrizioneEsenzione " &
                                    "FROM PersoneEsenzioni WHERE (PersoneEsenzioni.IDPersona = " & IDPersonaReport.ToString & ") " &
                                    "ORDER BY PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione"

                IXVEBEX.DataUtils.LoadSchemaAndData(connection, DtEsenzioni, strQuery)

                ' An existing table is cleared instead of added again, because adding a second
                ' table with the same name raises DuplicateNameException. This lets the method be
                ' called more than once.
                If Not (IsNothing(dsLoadData.Tables("PersoneEsenzioni"))) Then
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If

                ' The raw rows go through GetExemptionsCreditsData into the dataset table.
                ' ConteggioComplessivoPeriodo later reads FlgCalc, CFPCalc and CFPOblCalc from
                ' that table, and the query above does not select those columns.
                GetExemptionsCreditsData(IDPersonaReport, DtEsenzioni, dsLoadData.Tables("PersoneEsenzioni"))

            Else
                If Not (IsNothing(dsLoadData.Tables("PersoneEsenzioni"))) Then
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If
                p_CreditsCache.GetExemptionsCreditsData(IDPersonaReport, dsLoadData.Tables("PersoneEsenzioni"))
            End If

        Catch ex As Exception
            ReallyCommonCommand.Log(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empty override, so this load step adds nothing to dsLoadData for this class.
    ''' </summary>
    Public Overrides Sub LoadCreditsMaster()
        ' non ci sono crediti a master per l'ingegneria
    End Sub

#End Region
#Region "Calcoli"

    ''' <summary>
    ''' Sums the whole period from the Accrediti rows that have an event date and an approval date,
    ''' are neither cancelled nor disabled, and have credits. Particular-event credits are grouped
    ''' per type and per year and capped per type. The running computable total is clamped at the
    ''' end. Year grouping works only if the rows come ordered by DataEvento.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()

        Try
            Dim oldYear As Integer = -1
            Dim sumOfEvFormParticolari As Double = 0 'somma dei crediti ev. form. part. non oltre la soglia massima prevista
            Dim sumOfOtherCredits As Double = 0 ' somma degli altri crediti
            ' Sized numEvFormParticolari + 1 so that the array can be indexed directly by
            ' IDEvFormParticolare. Slot 0 is never read, because id 0 counts as ordinary credits.
            ' An id above numEvFormParticolari raises IndexOutOfRangeException, which is rethrown.
            Dim lCrediti(numEvFormParticolari) As Double
            Array.Clear(lCrediti, 0, lCrediti.Length)
            Dim sumCreditiAnnullati As Double = 0 'somma crediti
            Dim sumAccrediti As Double = 0 'somma crediti
            For Each dr As DataRow In dsLoadData.Tables("Accrediti").Rows

                ' Each CBool sits behind its own AndAlso null check, so the non-short-circuit And
                ' never converts a DBNull.
                If Not IsDBNull(dr("DataEvento")) And (Not IsDBNull(dr("flgAnnullato")) AndAlso Not CBool(dr("flgAnnullato"))) And (Not IsDBNull(dr("flgDisabilitato")) AndAlso Not CBool(dr("flgDisabilitato"))) And
                    Not IsDBNull(dr("NumCrediti")) And Not IsDBNull(dr("DataApprovazione")) Then

                    If oldYear = -1 Then
                        oldYear = CType(dr("DataEvento"), Date).Year
                    End If

                    ' NumCrediti is stored in tenths, and / is floating division here, so 25
                    ' becomes 2.5 credits.
                    p_TotCreditiPeriodo += CInt(dr("NumCrediti")) / 10

                    If Not IsDBNull(dr("IDEvFormParticolare")) AndAlso CInt(dr("IDEvFormParticolare")) > 0 Then

                        ' The year break is tested only on particular-event rows. When the year
                        ' changes, the previous year's per-type sums are capped and folded into
                        ' p_TotCreditiComputabili, and the accumulators are reset.
                        If CType(dr("DataEvento"), Date).Year <> oldYear Then
                            For k As Integer = 1 To lCrediti.Length - 1
                                ' Per-type cap: if lCrediti(2) = 7.5 and
                                ' GetLimiteCreditiEvFormParticolari(2) = 5, only 5 is added.
                                sumOfEvFormParticolari += CDbl(IIf(lCrediti(k) > GetLimiteCreditiEvFormParticolari(k), GetLimiteCreditiEvFormParticolari(k), lCrediti(k)))
                            Next
                            p_TotCreditiComputabili += sumOfEvFormParticolari + sumOfOtherCredits
                            ' The clamp applies to the whole running total, not just the flushed
                            ' year, and only when that year equals annoZeroVerificheCFP_ING.
                            If oldYear = ISIConstants.annoZeroVerificheCFP_ING Then
                                If (p_TotCreditiComputabili > ISIConstants.maxCFP2013Nr_ING) Then
                                    p_TotCreditiComputabili = ISIConstants.maxCFP2013Nr_ING
                                End If
                            End If
                            sumOfEvFormParticolari = 0
                            sumOfOtherCredits = 0
                            Array.Clear(lCrediti, 0, lCrediti.Length)
                            oldYear = CType(dr("DataEvento"), Date).Year
                        End If
                        ' Added after any flush, so the row counts toward its own year.
                        lCrediti(CInt(dr("IDEvFormParticolare"))) += CInt(dr("NumCrediti")) / 10

                    End If

                    If (IsDBNull(dr("IDEvFormParticolare")) OrElse CInt(dr("IDEvFormParticolare")) = 0) Then
                        sumOfOtherCredits += CInt(dr("NumCrediti")) / 10
                    End If

                    ' flgAutocertificato has no null check. A DBNull here raises
                    ' InvalidCastException, which reaches the caller through the rethrow.
                    If Not CBool(dr("flgAutocertificato")) Then
                        p_TotCreditiCertificati += CInt(dr("NumCrediti")) / 10
                    End If

                    If CBool(dr("flgAutocertificato")) Then
                        p_TotCreditiAutocertificati += CInt(dr("NumCrediti")) / 10
                    End If

                    ' Counts events from ContEventi, not credits.
                    sumAccrediti += CInt(dr("ContEventi"))

                End If
            Next

            ' Final flush for the last year seen, since no later row triggers the year break.
            For k As Integer = 1 To lCrediti.Length - 1
                sumOfEvFormParticolari += CDbl(IIf(lCrediti(k) > GetLimiteCreditiEvFormParticolari(k), GetLimiteCreditiEvFormParticolari(k), lCrediti(k)))
            Next
            p_TotCreditiComputabili += sumOfEvFormParticolari + sumOfOtherCredits 'Incremento sommatoria generale di tale somma
            ' If the last year seen is the zero year, the total gets the smaller maxCFP2013Nr_ING
            ' cap. Otherwise the whole running total is capped at maxCFPNr_ING.
            If oldYear = ISIConstants.annoZeroVerificheCFP_ING Then
                If (p_TotCreditiComputabili > ISIConstants.maxCFP2013Nr_ING) Then
                    p_TotCreditiComputabili = ISIConstants.maxCFP2013Nr_ING
                End If
            Else
                If (p_TotCreditiComputabili > ISIConstants.maxCFPNr_ING) Then
                    p_TotCreditiComputabili = ISIConstants.maxCFPNr_ING
                End If
            End If

            ' FlgCalc picks the computed values CFPCalc and CFPOblCalc over the stored
            ' NumCreditiEsentati and NumCreditiEsentatiMatObl. NullToDouble is applied to the
            ' stored and computed values before they are summed.
            For Each dr As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                If Not CBool(dr("FlgCalc")) Then
                    p_TotCreditiEsentati += NullToDouble(dr("NumCreditiEsentati"))
                    p_TotCreditiEsentatiObbl += NullToDouble(NullToDouble(dr("NumCreditiEsentatiMatObl")))
                Else
                    p_TotCreditiEsentati += NullToDouble(dr("CFPCalc"))
                    p_TotCreditiEsentatiObbl += NullToDouble(NullToDouble(dr("CFPOblCalc")))
                End If
            Next

            'crediti annullati
            For Each dr As DataRow In dsLoadData.Tables("Accrediti").Rows
                ' Same validity filter as above, but keeps only cancelled rows with a positive
                ' NumCrediti.
                If Not IsDBNull(dr("DataEvento")) And (Not IsDBNull(dr("flgAnnullato")) AndAlso CBool(dr("flgAnnullato"))) And (Not IsDBNull(dr("flgDisabilitato")) AndAlso Not CBool(dr("flgDisabilitato"))) And
                    (Not IsDBNull(dr("NumCrediti")) AndAlso CInt(dr("NumCrediti")) > 0) And Not IsDBNull(dr("DataApprovazione")) Then
                    sumCreditiAnnullati += CDbl(dr("NumCrediti")) / 10
                End If
            Next
            ' These two totals are overwritten. The other p_Tot fields use +=, so whatever values
            ' they start with carry into the result.
            p_TotCreditiAnnullati = sumCreditiAnnullati
            p_TotAccrediti = sumAccrediti

        Catch ex As Exception
            ' Rethrows with the original stack, so the caller decides how to handle a failed
            ' count.
            Throw
        End Try
    End Sub

    'Ingegneri = Uno ed un solo periodo
    Public Overrides Sub ConteggiVerifiche(Optional myFirstYear As Integer = -1)
        ' Rebuilds p_DatiVerifiche with one entry per year, from myFirstYear to the current year,
        ' plus one total entry. Each year's valid Accrediti rows are summed, particular-event
        ' credits are capped per type, and the year's exemptions are added. Only the total entry
        ' is judged against maxCFPNr_ING. With the default myFirstYear of -1, the loop starts at
        ' year -1.
        Try
            Dim tmpElement As modDataStructures.DatiEcVerificheStruct
            Dim lCrediti(numEvFormParticolari) As Double
            Dim flgPeriodOk As Boolean

            flgPeriodOk = True

            ' A new Hashtable drops any results from a previous call. Without it, Add would throw
            ' on keys that already exist.
            p_DatiVerifiche = Nothing
            p_DatiVerifiche = New System.Collections.Hashtable
            ' A single tmpElement is reused for every entry and cleaned after each Add.
            tmpElement = New modDataStructures.DatiEcVerificheStruct
            tmpElement.CleanData()

            ' inizializzo a zero le variabili utilizzate

            Dim sumCreditiAccrediti As Double = 0 'somma crediti dell'anno
            Dim sumCreditiCFP As Double = 0 'somma dei crediti CFP dell'anno
            Array.Clear(lCrediti, 0, numEvFormParticolari + 1)
            Dim sumOfEvForPar As Double = 0 'somme singole
            Dim sumCreditiCertificatiAccrediti As Double = 0 'somma crediti certificati dell'anno
            Dim sumCreditiNonCertificatiAccrediti As Double = 0 'somma crediti autocertificati dell'anno
            Dim sumCreditiObbligatori As Double = 0 ' somme singole
            Dim sumCreditiEsentati As Double = 0 'somma dei crediti esentati dell'anno
            Dim sumCreditiEsentatiObblPeriodo As Double = 0 ' somma dei crediti esentati del periodo corrente
            Dim sumCreditiMancanti As Double = 0 ' somma crediti mancanti dell'anno
            Dim sumObbligatoriMancanti As Double = 0 ' somma crediti obbligatori mancanti dell'anno
            Dim sumCreditiAccreditatiObbl As Double = 0 ' somma dei crediti accreditati di tutti gli anni
            Dim sumCreditiComputabili As Double = 0 'somma dei crediti computabili fra tutti i periodi
            Dim sumCreditiCertificati As Double = 0 'somma dei crediti certificati fra tutti i periodi
            Dim sumCreditiAutocertificati As Double = 0 'somma dei crediti autocertificati fra tutti i periodi
            Dim sumTotalCreditiObbligatori As Double = 0 'somma dei crediti obbligatori fra tutti i periodi
            Dim sumCreditiEsentatiObbl As Double = 0 ' somma dei crediti esentati di tutti gli anni
            Dim sumCreditiEsentatiSpecifici As Double = 0 ' somma dei crediti esentati specifici di tutti gli anni
            Dim sumTotalCreditiMancanti As Double = 0
            Dim sumTotalObbligatoriMancanti As Double = 0

            ' inizio ciclo elenco per anno
            For yy As Integer = myFirstYear To Now.Year

                ' Periodo becomes the year text, e.g. "2015", which is the Hashtable key for this
                ' entry. In VB, comparing a String to Nothing is also true for "".
                If tmpElement.Periodo = Nothing Then tmpElement.Periodo = yy.ToString

                ' somma crediti Esenzioni
                sumCreditiEsentati += Me.GetCreditiEsentatiPerAnno(yy)
                sumCreditiEsentatiObblPeriodo += GetCreditiEsentatiPerAnnoSpecifici(yy)
                For Each dr As DataRow In dsLoadData.Tables("Accrediti").Rows
                    ' Only rows whose event falls in year yy are considered, and the same
                    ' cancelled, disabled, credit and approval filter is then applied.
                    If Not IsDBNull(dr("DataEvento")) AndAlso CType(dr("DataEvento"), Date).Year = yy Then
                        'compute sum of credits
                        If Not IsDBNull(dr("DataEvento")) And (Not IsDBNull(dr("flgAnnullato")) AndAlso Not CBool(dr("flgAnnullato"))) And (Not IsDBNull(dr("flgDisabilitato")) AndAlso Not CBool(dr("flgDisabilitato"))) And
                            Not IsDBNull(dr("NumCrediti")) And Not IsDBNull(dr("DataApprovazione")) Then
                            sumCreditiAccrediti += CInt(dr("NumCrediti")) / 10
                            ' Rows flagged as specific credits also count toward the year's
                            ' mandatory credits. The flag is converted without a null check.
                            If CBool(dr("flgCreditiSpecifici")) Then
                                sumCreditiObbligatori += CInt(dr("NumCrediti")) / 10
                            End If


                            If Not IsDBNull(dr("IDEvFormParticolare")) AndAlso CInt(dr("IDEvFormParticolare")) > 0 Then
                                ' Particular-event credits are collected per type so that the
                                ' per-type limit can be applied after all of the year's rows are
                                ' read.
                                lCrediti(CInt(dr("IDEvFormParticolare"))) += CInt(dr("NumCrediti")) / 10
                            End If

                            If (IsDBNull(dr("IDEvFormParticolare")) OrElse CInt(dr("IDEvFormParticolare")) = 0) Then
                                sumCreditiCFP += CInt(dr("NumCrediti")) / 10
                            End If

                            If Not CBool(dr("flgAutocertificato")) Then
                                sumCreditiCertificatiAccrediti += CInt(dr("NumCrediti")) / 10
                            End If

                            If CBool(dr("flgAutocertificato")) Then
                                sumCreditiNonCertificatiAccrediti += CInt(dr("NumCrediti")) / 10
                            End If

                        End If
                    End If
                Next

                ' compute credit with max possible value
                For k As Integer = 1 To lCrediti.Length - 1
                    ' Per-type cap for the year: a type with 7.5 credits and a limit of 5
                    ' contributes 5.
                    sumOfEvForPar += CDbl(IIf(lCrediti(k) > GetLimiteCreditiEvFormParticolari(k), GetLimiteCreditiEvFormParticolari(k), lCrediti(k)))
                Next

                ' accumulate the totals of all years
                sumCreditiAccreditatiObbl += sumCreditiAccrediti
                sumCreditiEsentatiObbl += sumCreditiEsentati
                sumCreditiEsentatiSpecifici += sumCreditiEsentatiObblPeriodo
                ' Unlike ConteggioComplessivoPeriodo, the zero-year cap is applied here to that
                ' year's own amount before it is added to the period total.
                If yy = ISIConstants.annoZeroVerificheCFP_ING Then
                    If sumOfEvForPar + sumCreditiCFP > ISIConstants.maxCFP2013Nr_ING Then
                        sumCreditiComputabili += ISIConstants.maxCFP2013Nr_ING
                    Else
                        sumCreditiComputabili += sumOfEvForPar + sumCreditiCFP
                    End If
                Else
                    sumCreditiComputabili += sumOfEvForPar + sumCreditiCFP
                End If
                sumCreditiCertificati += sumCreditiCertificatiAccrediti
                sumCreditiAutocertificati += sumCreditiNonCertificatiAccrediti
                sumTotalCreditiObbligatori += sumCreditiObbligatori
                tmpElement.ConteggioCreditiTotali = sumCreditiAccrediti
                If sumCreditiEsentati > 0 Or sumCreditiEsentatiObblPeriodo > 0 Then
                    tmpElement.DescEsentato = "Si"
                    tmpElement.ConteggioCreditiEsentati = sumCreditiEsentati
                    tmpElement.ConteggioCreditiEsentatiObbligatori = sumCreditiEsentatiObblPeriodo
                End If
                ' The per-year entry shows the uncapped year amount, even in the zero year, while
                ' sumCreditiComputabili holds the capped one.
                tmpElement.ConteggioCreditiComputabili = sumOfEvForPar + sumCreditiCFP
                tmpElement.ConteggioCreditiCertificati = sumCreditiCertificatiAccrediti
                tmpElement.ConteggioCreditiAutocertificati = sumCreditiNonCertificatiAccrediti
                tmpElement.ConteggioCreditiObbligatori = sumCreditiObbligatori
                ' Per-year flags are always True and the missing counts stay 0, because the
                ' shortfall is judged only on the total entry.
                tmpElement.flgCreditiComputabiliOk = True
                tmpElement.flgCreditiObbligatoriOk = True
                tmpElement.flgPeriodoOk = True

                flgPeriodOk = True

                tmpElement.ConteggioCreditiMancanti = sumCreditiMancanti
                tmpElement.ConteggioCreditiMancantiSpecifici = sumObbligatoriMancanti
                ' Hashtable.Add raises ArgumentException if this year's key is already present.
                p_DatiVerifiche.Add(tmpElement.Periodo, tmpElement)
                tmpElement.CleanData()
                ' Per-year accumulators are reset so that the next year starts from zero, while
                ' the cross-year sums keep their values.
                sumCreditiAccrediti = 0
                sumCreditiCFP = 0
                Array.Clear(lCrediti, 0, numEvFormParticolari + 1)
                sumOfEvForPar = 0
                sumCreditiCertificatiAccrediti = 0
                sumCreditiNonCertificatiAccrediti = 0
                sumCreditiObbligatori = 0
                sumCreditiEsentati = 0
                sumCreditiEsentatiObblPeriodo = 0
                sumCreditiMancanti = 0
                sumObbligatoriMancanti = 0

            Next 'per ogni anno

            tmpElement.CleanData()
            ' The total entry uses the fixed key namePeriodoVerifiche_ING, so a year entry with
            ' that same text would make this Add fail.
            tmpElement.Periodo = ISIConstants.namePeriodoVerifiche_ING
            tmpElement.ConteggioCreditiTotali = sumCreditiAccreditatiObbl
            tmpElement.ConteggioCreditiEsentati = sumCreditiEsentatiObbl
            tmpElement.ConteggioCreditiEsentatiObbligatori = sumCreditiEsentatiSpecifici
            tmpElement.ConteggioCreditiComputabili = sumCreditiComputabili
            tmpElement.ConteggioCreditiCertificati = sumCreditiCertificati
            tmpElement.ConteggioCreditiAutocertificati = sumCreditiAutocertificati
            tmpElement.ConteggioCreditiObbligatori = sumTotalCreditiObbligatori
            ' Exemptions count toward the requirement. With 40 computable and 10 exempt credits,
            ' the shortfall is maxCFPNr_ING minus 50, provided that is positive.
            If sumCreditiComputabili + sumCreditiEsentatiObbl < ISIConstants.maxCFPNr_ING Then
                tmpElement.flgCreditiComputabiliOk = False
                sumTotalCreditiMancanti += ISIConstants.maxCFPNr_ING - (sumCreditiComputabili + sumCreditiEsentatiObbl)
            Else
                tmpElement.flgCreditiComputabiliOk = True
            End If

            ' flgVerificaComplessivaOk is set only on success. Otherwise it keeps whatever
            ' CleanData left.
            If tmpElement.flgCreditiComputabiliOk Then
                tmpElement.flgPeriodoOk = True
            Else
                flgPeriodOk = False
            End If
            If flgPeriodOk Then
                tmpElement.flgVerificaComplessivaOk = True
            End If
            tmpElement.ConteggioCreditiMancanti = sumTotalCreditiMancanti
            tmpElement.ConteggioCreditiMancantiSpecifici = sumTotalObbligatoriMancanti
            p_DatiVerifiche.Add(ISIConstants.namePeriodoVerifiche_ING, tmpElement)
            tmpElement.CleanData()

        Catch ex As Exception
            ' Rethrows unchanged. A failure can leave p_DatiVerifiche holding only the years added
            ' so far.
            Throw
        End Try

    End Sub

#End Region


End Class
