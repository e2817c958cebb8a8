' Computes continuing-education credit totals and compliance checks for one person over a date
' range, on top of the base credit-computation class. The constructor stores the connection, the
' person, the date range and an optional shared cache. The load overrides then fill dsLoadData
' either from SQL or from that cache, and the two counting routines read the Accrediti,
' PersoneEsenzioni and L_EvFormParticolari tables from it. ConteggioComplessivoPeriodo fills the
' period totals held in p_ fields, while ConteggiVerifiche rebuilds p_DatiVerifiche with one entry
' per year of the constraint group plus one for the whole group. Credits are stored as tenths and
' are divided by 10 wherever they are summed, and special-event credits are capped per year and
' again over the group.
Option Compare Text
Imports System.Data.OleDb
Public Class clsComputeCredits_AVV
    Inherits clsComputeCredits

    ''' <summary>
    ''' Every argument is stored in inherited state before Init is called, so Init runs with
    ''' category, connection, person, range and cache already set. Passing parCacheCreditsData as
    ''' Nothing makes the load overrides query the database instead of the cache.
    ''' </summary>
    Public Sub New(ByVal cTipoOrd As String, _
                   ByVal conn As OleDbConnection, _
                   ByVal IDPersona As Integer, _
                   ByVal dateStart As Date, _
                   ByVal dateStop As Date, _
                   Optional ByVal askingForm As Windows.Forms.Form = Nothing, _
                   Optional ByVal parCacheCreditsData As IXVEBEX.clsCreditsCache = Nothing)
        Try
            Category = cTipoOrd
            connection = conn
            Me.askingForm = askingForm
            IDPersonaReport = IDPersona
            p_dateFrom = dateStart
            ' The start and end years are derived once here from the dates passed in, so later
            ' code can compare plain years.
            p_yearFrom = p_dateFrom.Year
            p_dateTo = dateStop
            p_yearTo = p_dateTo.Year
            ' p_DatiVerifiche starts empty; ConteggiVerifiche replaces it on each run.
            p_DatiVerifiche = New Hashtable
            p_CreditsCache = parCacheCreditsData
            Init()

        Catch ex As System.Exception
            ' Any failure in the constructor is logged and not rethrown, so the caller still
            ' receives an instance whose fields may be only partly set.
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    Public Overrides Sub LoadDataEvFormParticolari()
        Try

            ' Without a cache the table of special event types is read straight from
            ' L_EvFormParticolari. With a cache, an empty table of the same name is added and the
            ' cache fills it, so later code finds the same table name either way.
            If IsNothing(p_CreditsCache) Then

                Dim mySQL As String

                ' The query has no filter, so every special event type is loaded;
                ' MaxCreditiGruppoAnni read here is the group cap later used by
                ' GetLimiteCreditiEvFormParticolariGruppoPeriodi.
                mySQL = "SELECT L_EvFormParticolari.IDEvFormParticolare, L_EvFormParticolari.Descrizione, L_EvFormParticolari.NumCrediti, " & _
                        "L_EvFormParticolari.MaxCrediti, L_EvFormParticolari.MaxCreditiGruppoAnni, L_EvFormParticolari.flgValidoPerEventiInterni " & _
                        "FROM L_EvFormParticolari "

                DataUtils.LoadSchemaAndData(connection, dsLoadData, "L_EvFormParticolari", daLoadData, mySQL, "", False, CommandType.Text, Nothing)
            Else
                dsLoadData.Tables.Add(New DataTable("L_EvFormParticolari"))

                p_CreditsCache.GetEvFormParticolariData(dsLoadData.Tables("L_EvFormParticolari"))

            End If
        Catch ex As System.Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    Public Overrides Sub LoadExemptions()
        Try
            ' Both branches end with a PersoneEsenzioni table in dsLoadData filled by a
            ' GetExemptionsCreditsData call: either the inherited one fed with raw rows, or the
            ' cache's own.
            If IsNothing(p_CreditsCache) Then
                Dim MyPreloadDT As New DataTable

                ' Raw exemptions are restricted to the report person and ordered by start date,
                ' then end date; the person id is an Integer, so its text form is digits only.
                Dim mySQL As String = "SELECT PersoneEsenzioni.IDPersona, PersoneEsenzioni.IDEsenzione, PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione, " & _
                              "PersoneEsenzioni.AnnoEsenzione, PersoneEsenzioni.NumCreditiEsentati, PersoneEsenzioni.NumCreditiEsentatiMatObl, PersoneEsenzioni.NoteEsenzione, " & _
                              "PersoneEsenzioni.DescrizioneEsenzione " & _
                              "FROM PersoneEsenzioni " & _
                                "WHERE (PersoneEsenzioni.IDPersona = " & IDPersonaReport.ToString & ") ORDER BY PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione"

                DataUtils.LoadSchemaAndData(connection, MyPreloadDT, mySQL, "", False, CommandType.Text, Nothing)
                ' An existing PersoneEsenzioni table is cleared and reused, because adding a
                ' second table with the same name to a DataTableCollection raises an exception.
                If Not IsNothing(dsLoadData.Tables("PersoneEsenzioni")) Then
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If
                ' ConteggioComplessivoPeriodo later reads FlgCalc, CFPCalc and CFPOblCalc from the
                ' table written here, so those columns have to come out of this step.
                GetExemptionsCreditsData(IDPersonaReport, MyPreloadDT, dsLoadData.Tables("PersoneEsenzioni"))
            Else
                ' usiamo la struttura della cache centralizzata
                dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))

                p_CreditsCache.GetExemptionsCreditsData(IDPersonaReport, dsLoadData.Tables("PersoneEsenzioni"))

            End If
        Catch ex As System.Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try

    End Sub

    Public Overrides Sub LoadCreditsMaster()
        ' loadCreditsMaster viene sovrascritta in quanto non prevede alcuna logica, ed elimina quella dei vincoli 2014
    End Sub

    ''' <summary>
    ''' Walks Accrediti once to build the period totals, capping special-event credits per calendar
    ''' year and then per group. It then adds exemptions and counts cancelled credits in a second
    ''' pass, and any exception is rethrown. Most totals are added to the p_ fields with +=, so they
    ''' grow if the method runs twice without a reset.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()
        Try
            Dim mem_current_year As Integer = -1
            Dim accum_currentform_credits As Double = 0.0
            Dim mem_current_year_tot_credits_nonformal As Double = 0.0
            ' Both arrays are declared with upper bound numEvFormParticolari, so their length is
            ' numEvFormParticolari + 1 and they are indexed directly by IDEvFormParticolare. Slot
            ' 0 is never used, which is why every loop starts at 1, and an id above
            ' numEvFormParticolari would fall outside the array.
            Dim arrEvFormParticolariPeriodo(numEvFormParticolari) As Double
            Dim accum_currentform_credits_FAD As Double = 0.0
            Dim accum_currentform_credits_FAD_Obbl As Double = 0.0
            ' arrEvFormParticolariCivva collects the current year's special-event credits per
            ' type, while arrEvFormParticolariPeriodo receives the per-year capped amounts summed
            ' over the whole period.
            Dim arrEvFormParticolariCivva(numEvFormParticolari) As Double
            Dim accum_cancelled_credits As Double = 0
            Dim countEventi As Integer = 0
            Dim i As Integer
            Dim row_CivvA As DataRow
            Dim irow As DataRow

            For Each row_CivvA In dsLoadData.Tables("Accrediti").Rows
                ' A row counts only if it has an event date, an approval date and a credit value,
                ' and both its cancelled and disabled flags are present and false; a null flag
                ' excludes the row. And evaluates every operand, but each flag cast sits behind an
                ' AndAlso null check, so a null never reaches a cast.
                If Not IsDBNull(row_CivvA.Item("DataEvento")) And _
                    (IsDBNull(row_CivvA.Item("flgAnnullato")) = False AndAlso _
                    Not CType(row_CivvA.Item("flgAnnullato"), Boolean)) And _
                    (IsDBNull(row_CivvA.Item("flgDisabilitato")) = False AndAlso _
                    Not CType(row_CivvA.Item("flgDisabilitato"), Boolean)) And _
                    Not IsDBNull(row_CivvA.Item("NumCrediti")) And _
                    Not IsDBNull(row_CivvA.Item("DataApprovazione")) Then
                    If mem_current_year = -1 Then
                        ' si tratta del primo record che abbia passato tutti i test sopra, e che conta; è quindi quello il primo anno del report
                        mem_current_year = CDate(row_CivvA.Item("DataEvento")).Year
                    End If
                    ' NumCrediti is stored in tenths, so a stored 15 adds 1.5 credits. Every
                    ' qualifying row, of any type, goes into the period total, and rows flagged
                    ' flgCreditiSpecifici also go into the mandatory total.
                    p_TotCreditiPeriodo += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                    If CType(row_CivvA.Item("flgCreditiSpecifici"), Boolean) = True Then
                        p_TotCreditiObbl += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                    End If
                    ' evento particolare
                    If Not IsDBNull(row_CivvA.Item("IDEvFormParticolare")) AndAlso _
                        CInt(row_CivvA.Item("IDEvFormParticolare")) > 0 Then
                        'pd: qui facciamo il conto dei Form Particolari, basati sull'anno di competenza del record
                        If CDate(row_CivvA.Item("DataEvento")).Year <> mem_current_year Then
                            ' A year change is detected only on special-event rows, so same-year
                            ' rows must be adjacent for each year to form one bucket. On a change,
                            ' each type's credits for the year just ended are clipped to
                            ' GetLimiteCreditiEvFormParticolari before being added to the period
                            ' array; with a yearly limit of 5, 7 credits in one year count as 5
                            ' and 4 in the next count as 4.
                            For i = 1 To arrEvFormParticolariCivva.Length - 1
                                arrEvFormParticolariPeriodo(i) += CDbl(IIf(arrEvFormParticolariCivva(i) > _
                                                       GetLimiteCreditiEvFormParticolari(i), _
                                                       GetLimiteCreditiEvFormParticolari(i), arrEvFormParticolariCivva(i)))
                            Next
                            ' Internal-event credits collected so far move into the computable
                            ' total at the same point; they are uncapped, so the flush changes
                            ' only when they are added, not how much.
                            p_TotCreditiComputabili += accum_currentform_credits
                            accum_currentform_credits = 0
                            ' Clearing the year array is needed; without it the next year's
                            ' credits would be capped together with the previous year's.
                            Array.Clear(arrEvFormParticolariCivva, 0, arrEvFormParticolariCivva.Length)
                            mem_current_year = CDate(row_CivvA.Item("DataEvento")).Year
                        End If
                        ' The current row is added only after any flush, so its credits land in
                        ' the bucket of its own year.
                        arrEvFormParticolariCivva(CInt(row_CivvA.Item("IDEvFormParticolare"))) += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                        ' qui facciamo il conto del FAD di tutti gli anni del periodo
                        ' il conto è fatto con il numero di crediti per i corsi FAD, di cui quelli specifici sotto
                        If CInt(row_CivvA.Item("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFAD_AVV And _
                            Not CType(row_CivvA.Item("flgCreditiSpecifici"), Boolean) = True Then
                            accum_currentform_credits_FAD += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                        End If
                        If CInt(row_CivvA.Item("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFAD_AVV And _
                            CType(row_CivvA.Item("flgCreditiSpecifici"), Boolean) = True Then
                            accum_currentform_credits_FAD_Obbl += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                        End If
                    End If
                    ' evento interno
                    If IsDBNull(row_CivvA.Item("IDEvFormParticolare")) OrElse _
                        CInt(row_CivvA.Item("IDEvFormParticolare")) = 0 Then
                        accum_currentform_credits += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                    End If
                    ' Certified and self-certified totals split the qualifying rows by
                    ' flgAutocertificato, so together they add the same amount as
                    ' p_TotCreditiPeriodo does in this pass.
                    If Not CType(row_CivvA.Item("flgAutocertificato"), Boolean) Then
                        p_TotCreditiCertificati += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                    End If
                    If CType(row_CivvA.Item("flgAutocertificato"), Boolean) = True Then
                        p_TotCreditiAutocertificati += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                    End If
                    ' ContEventi is summed rather than counting rows, so one row can stand for
                    ' several events.
                    countEventi += CInt(row_CivvA.Item("ContEventi"))     'effettuiamo il conteggio più dettagliato del numero di eventi
                End If
            Next
            ' facciamo il conto finale anche per l'ultimo anno
            For i = 1 To arrEvFormParticolariCivva.Length - 1
                ' The last year never meets a following year change, so its per-type credits are
                ' clipped and added here; the same holds for the remaining internal credits on the
                ' next line.
                arrEvFormParticolariPeriodo(i) += CDbl(IIf(arrEvFormParticolariCivva(i) > _
                                 GetLimiteCreditiEvFormParticolari(i), _
                                 GetLimiteCreditiEvFormParticolari(i), arrEvFormParticolariCivva(i)))
            Next
            p_TotCreditiComputabili += accum_currentform_credits

            ' applichiamo i limiti dei Form Particolari sul gruppo di anni
            For i = 1 To arrEvFormParticolariPeriodo.Length - 1
                ' Each type's summed per-year capped credits are clipped again to
                ' MaxCreditiGruppoAnni from L_EvFormParticolari. For example, yearly amounts of 5
                ' and 4 give 9, and a group limit of 8 leaves 8 computable.
                mem_current_year_tot_credits_nonformal += CDbl(IIf(arrEvFormParticolariPeriodo(i) > _
                                 GetLimiteCreditiEvFormParticolariGruppoPeriodi(dsLoadData.Tables("L_EvFormParticolari"), i), _
                                 GetLimiteCreditiEvFormParticolariGruppoPeriodi(dsLoadData.Tables("L_EvFormParticolari"), i), arrEvFormParticolariPeriodo(i)))
            Next
            p_TotCreditiComputabili += mem_current_year_tot_credits_nonformal

            ' FAD totals are assigned, not added, so they reflect only this pass;
            ' ConteggiVerifiche assigns the same fields again.
            p_totCreditiFAD = accum_currentform_credits_FAD
            p_totCreditiFADObbl = accum_currentform_credits_FAD_Obbl

            For Each irow In dsLoadData.Tables("PersoneEsenzioni").Rows
                ' FlgCalc decides which pair of columns is used: the stored exemption amounts when
                ' it is false, the computed CFPCalc and CFPOblCalc when it is true. Null amounts
                ' count as 0 through NullToDouble, but a null FlgCalc would fail CBool.
                If Not CBool(irow("FlgCalc")) Then
                    'se l'esenzione non deriva dall'avere una cessazione,
                    ' nessun tipo di calcolo è stato fatto
                    p_TotCreditiEsentati += ISIVarie.NullToDouble(irow("NumCreditiEsentati"), 0)
                    p_TotCreditiEsentatiObbl += ISIVarie.NullToDouble(irow("NumCreditiEsentatiMatObl"), 0)

                Else
                    'altrimenti, si sommi ciò che è stato calcolato
                    p_TotCreditiEsentati += ISIVarie.NullToDouble(irow("CFPCalc"), 0)
                    p_TotCreditiEsentatiObbl += ISIVarie.NullToDouble(irow("CFPOblCalc"), 0)
                End If
            Next

            ' calcola i crediti annullati
            For Each row_CivvA In dsLoadData.Tables("Accrediti").Rows
                ' The cancelled pass mirrors the main filter but requires flgAnnullato true and
                ' NumCrediti above 0, so a cancelled row with 0 credits is ignored and disabled
                ' rows are still excluded.
                If Not IsDBNull(row_CivvA.Item("DataEvento")) And _
                        (IsDBNull(row_CivvA.Item("flgAnnullato")) = False AndAlso _
                        CType(row_CivvA.Item("flgAnnullato"), Boolean)) And _
                        (IsDBNull(row_CivvA.Item("flgDisabilitato")) = False AndAlso _
                        Not CType(row_CivvA.Item("flgDisabilitato"), Boolean)) And _
                        (IsDBNull(row_CivvA.Item("NumCrediti")) = False AndAlso _
                        CType(row_CivvA.Item("NumCrediti"), Integer) > 0) And _
                        Not IsDBNull(row_CivvA.Item("DataApprovazione")) Then
                    accum_cancelled_credits += CType(row_CivvA.Item("NumCrediti"), Double) / 10
                End If
            Next
            ' Cancelled credits and the event count are assigned rather than added, unlike most
            ' other p_ totals.
            p_TotCreditiAnnullati = accum_cancelled_credits
            p_TotAccrediti = countEventi     'numero totale Eventi
        Catch ex As System.Exception
            ' Throw without an argument keeps the original stack trace for the caller.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs the year-by-year and whole-group checks for constraint group IDVingoloGruppoAnni. It
    ''' stores one DatiEcVerificheStruct per year plus one for the group in p_DatiVerifiche, and
    ''' errors inside the body are rethrown.
    ''' </summary>
    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)
        ' A negative year, including the default -1, is refused before any work, so callers have
        ' to pass a year explicitly.
        If myFirstYear < 0 Then
            Throw New Exception("ConteggiVerifiche_AVV: Il parametro myFirstYear deve contenere il valore di un anno valido.")
        End If

        Try
            Dim numCrediti10 As Double = 0.0
            Dim mem_current_period_tot_credits_nonformal As Double = 0.0
            ' arrEvFormParticolariCurrentPeriod holds one year's special-event credits by type and
            ' is cleared after every year. AccumFormCredits keeps the per-year capped amounts
            ' across all years for the group cap at the end. Both have length numEvFormParticolari
            ' + 1, with slot 0 unused.
            Dim arrEvFormParticolariCurrentPeriod(numEvFormParticolari) As Double
            Dim accum_currentform_credits As Double = 0.0
            Dim AccumFormCredits(numEvFormParticolari) As Double
            Dim accum_currentform_credits_FAD As Double = 0.0
            Dim accum_currentform_credits_FAD_Obbl As Double = 0.0
            Dim cv As clsVincoliGruppoPeriodi
            Dim vp As clsVincoliPeriodo
            Dim i As Integer = 0
            Dim x As Integer
            Dim creditiEsentati As Double = 0.0
            Dim creditiCertificati As Double = 0.0
            Dim creditiAutocertificati As Double = 0.0
            Dim creditiObbligatori As Double = 0.0
            Dim creditiEsentatiObbl As Double = 0.0
            Dim creditiMancanti As Double = 0.0
            Dim creditiMancantiSpec As Double = 0.0

            Dim ConteggioCreditiTotali As Double = 0.0
            Dim ConteggioCreditiEsentatiTot As Double = 0.0
            Dim ConteggioCreditiEsentatiMatOblTot As Double = 0.0
            Dim creditiMancantiTot As Double = 0.0
            Dim creditiMancantiSpecTot As Double = 0.0
            Dim ContCreditiComputabiliTot As Double = 0.0
            ' acc_want_a_damn starts true and is set false when any checked year or the group
            ' fails; it alone decides flgVerificaComplessivaOk.
            Dim acc_want_a_damn As Boolean = True
            Dim ConteggioCreditiCertificatiTot As Double = 0.0
            Dim ConteggioCreditiObbligatoriTot As Double = 0.0
            Dim ConteggioCreditiAutocertificatiTot As Double = 0.0
            Dim accum_FrstGroupPeriodYear As Object = Nothing
            Dim isPrimaIscrizioneA20 As Boolean = False

            ' istanza del vincolo del periodo corrente
            cv = New clsVincoliGruppoPeriodi(connection, IDVingoloGruppoAnni)

            ' inizializiamo la cache delle verifiche
            p_DatiVerifiche = Nothing
            ' p_DatiVerifiche is rebuilt from scratch, so results of an earlier run never mix with
            ' this one.
            p_DatiVerifiche = New Hashtable
            ' inizializiamo i dati da memorizzare nella cache delle verifiche
            Dim DatiVerificheCorrenti As New modDataStructures.DatiEcVerificheStruct
            DatiVerificheCorrenti.CleanData()

            ' The first registration date is looked up only for group 1. When that date is present
            ' and DateDiff in years from it to the fixed date is at least 40, the group check
            ' later uses a flat threshold of 20 instead of cv.NumMinCrediti.
            If IDVingoloGruppoAnni = 1 Then
                ' questa routine legge la data di prima iscrizione del professionista
                accum_FrstGroupPeriodYear = _
                        DataUtils.GetDataPrimaIscrizioneProfessionista(IDPersonaReport, connection, True, Nothing)
                If Not IsNothing(accum_FrstGroupPeriodYear) AndAlso _
                        DateDiff(DateInterval.Year, CDate(accum_FrstGroupPeriodYear), #10/1/2008#) >= 40 Then
                    isPrimaIscrizioneA20 = True
                End If
            End If
            ' esamina i Requisiti per il singolo anno del Vincolo della Verifica corrente
            For Each vp In cv.vincoliSingoloAnno

                i = 0

                ' Exemptions are fetched per constraint year through inherited helpers, so a
                ' year's exemption depends only on vp.Anno, not on the Accrediti rows.
                creditiEsentati += GetCreditiEsentatiPerAnno(vp.Anno)
                creditiEsentatiObbl += GetCreditiEsentatiPerAnnoSpecifici(vp.Anno)

                ' Every Accrediti row is scanned for each constraint year, and only rows whose
                ' event year equals vp.Anno are counted; the qualifying filter is the same as in
                ' ConteggioComplessivoPeriodo.
                For i = 0 To dsLoadData.Tables("Accrediti").Rows.Count - 1

                    If CType(dsLoadData.Tables("Accrediti").Rows.Item(i).Item("DataEvento"), Date).Year = vp.Anno Then
                        ' Periodo takes the year text on the first row of that year, so a year
                        ' with no rows keeps an empty Periodo; comparing a String with Nothing
                        ' also matches an empty string.
                        If DatiVerificheCorrenti.Periodo = Nothing Then
                            DatiVerificheCorrenti.Periodo = vp.Anno.ToString
                        End If
                        If Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("DataEvento")) And _
                            (IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAnnullato")) = False AndAlso _
                            CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAnnullato"), Boolean) = False) And _
                            (IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("flgDisabilitato")) = False AndAlso _
                            CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgDisabilitato"), Boolean) = False) And _
                            Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti")) And _
                            Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("DataApprovazione")) Then

                            ' Credits are in tenths here as well, so a stored 30 gives 3.0.
                            numCrediti10 += CDbl(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti")) / 10
                            If CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgCreditiSpecifici"), Boolean) = True Then
                                creditiObbligatori += CDbl(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti")) / 10
                            End If
                            ' IDEvFormParticolare > 0: eventi formativi particolari
                            If Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare")) AndAlso _
                                CInt(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare")) > 0 Then
                                ' No year-change detection is needed here, because this array only
                                ' ever holds rows of vp.Anno.
                                arrEvFormParticolariCurrentPeriod(CType(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare"), Integer)) += _
                                    CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Double) / 10
                                ' FAD credits are summed across all years of the group without a
                                ' cap and feed the FAD percentage after the loop.
                                If CType(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare"), Integer) = ISIConstants.IDEvFormParticolareFAD_AVV And _
                                    CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgCreditiSpecifici"), Boolean) = False Then
                                    accum_currentform_credits_FAD += CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Double) / 10
                                End If
                                If CType(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare"), Integer) = ISIConstants.IDEvFormParticolareFAD_AVV And _
                                    CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgCreditiSpecifici"), Boolean) = True Then
                                    accum_currentform_credits_FAD_Obbl += CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Double) / 10
                                End If
                            End If

                            ' Se il Corso e' un evento interno
                            If IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare")) OrElse _
                                CInt(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare")) = 0 Then
                                ' Internal-event credits of the year are kept uncapped and go into
                                ' both the yearly computable figure and the group total.
                                accum_currentform_credits += CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Double) / 10
                            End If
                            If Not CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAutocertificato"), Boolean) Then
                                creditiCertificati += CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Double) / 10
                            End If
                            If CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAutocertificato"), Boolean) = True Then
                                creditiAutocertificati += CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Double) / 10
                            End If
                        End If
                    End If
                Next i

                ' Each type's credits for the year are clipped to
                ' GetLimiteCreditiEvFormParticolari, and the clipped value goes into this year's
                ' computable figure and into AccumFormCredits. For example, 7 credits against a
                ' limit of 5 adds 5 to each.
                For x = 1 To arrEvFormParticolariCurrentPeriod.Length - 1
                    mem_current_period_tot_credits_nonformal += CDbl(IIf(arrEvFormParticolariCurrentPeriod(x) > _
                                     GetLimiteCreditiEvFormParticolari(x), _
                                     GetLimiteCreditiEvFormParticolari(x), arrEvFormParticolariCurrentPeriod(x)))
                    AccumFormCredits(x) += CDbl(IIf(arrEvFormParticolariCurrentPeriod(x) > _
                                     GetLimiteCreditiEvFormParticolari(x), _
                                     GetLimiteCreditiEvFormParticolari(x), arrEvFormParticolariCurrentPeriod(x)))
                Next

                ' Group totals take the raw yearly figures. Internal credits go straight into
                ' ContCreditiComputabiliTot, while special-event credits join it only after the
                ' group cap below.
                ConteggioCreditiTotali += numCrediti10
                ConteggioCreditiEsentatiTot += creditiEsentati
                ConteggioCreditiEsentatiMatOblTot += creditiEsentatiObbl
                ContCreditiComputabiliTot += accum_currentform_credits
                ConteggioCreditiCertificatiTot += creditiCertificati
                ConteggioCreditiAutocertificatiTot += creditiAutocertificati
                ConteggioCreditiObbligatoriTot += creditiObbligatori

                DatiVerificheCorrenti.ConteggioCreditiTotali = numCrediti10

                If creditiEsentati > 0 Or creditiEsentatiObbl > 0 Then
                    'ci sono esenzioni nel corrente anno
                    DatiVerificheCorrenti.DescEsentato = "Si"
                    DatiVerificheCorrenti.ConteggioCreditiEsentati = creditiEsentati
                    DatiVerificheCorrenti.ConteggioCreditiEsentatiObbligatori = creditiEsentatiObbl
                End If

                DatiVerificheCorrenti.ConteggioCreditiComputabili = mem_current_period_tot_credits_nonformal + accum_currentform_credits
                DatiVerificheCorrenti.ConteggioCreditiCertificati = creditiCertificati
                DatiVerificheCorrenti.ConteggioCreditiAutocertificati = creditiAutocertificati
                DatiVerificheCorrenti.ConteggioCreditiObbligatori = creditiObbligatori

                ' When exemptions alone reach the year's NumMinCrediti, every flag is set true and
                ' the mandatory minimum is not checked; missing counts stay 0 and acc_want_a_damn
                ' is left unchanged.
                If creditiEsentati >= CType(cv.vincoliSingoloAnno(vp.Anno.ToString), clsVincoliPeriodo).NumMinCrediti Then
                    ' l'esenzione copre l'intero anno
                    DatiVerificheCorrenti.flgCreditiComputabiliOk = True
                    DatiVerificheCorrenti.flgCreditiObbligatoriOk = True
                    DatiVerificheCorrenti.flgPeriodoOk = True
                Else
                    ' Otherwise exemptions plus capped special credits plus internal credits are
                    ' compared with the minimum. For example, with a minimum of 15, 3 exempt, 4
                    ' capped special and 6 internal give 13, so 2 are recorded as missing.
                    If creditiEsentati + mem_current_period_tot_credits_nonformal + accum_currentform_credits >= _
                        CType(cv.vincoliSingoloAnno(vp.Anno.ToString), clsVincoliPeriodo).NumMinCrediti Then
                        DatiVerificheCorrenti.flgCreditiComputabiliOk = True
                    Else
                        creditiMancanti += CType(cv.vincoliSingoloAnno(vp.Anno.ToString), clsVincoliPeriodo).NumMinCrediti - _
                            (creditiEsentati + mem_current_period_tot_credits_nonformal + accum_currentform_credits)
                    End If

                    ' The mandatory check compares NunMinCreditiObl with mandatory exemptions plus
                    ' flgCreditiSpecifici credits, independently of the general check.
                    If creditiEsentatiObbl + creditiObbligatori >= CType(cv.vincoliSingoloAnno(vp.Anno.ToString), clsVincoliPeriodo).NunMinCreditiObl Then
                        DatiVerificheCorrenti.flgCreditiObbligatoriOk = True
                    Else
                        creditiMancantiSpec += CType(cv.vincoliSingoloAnno(vp.Anno.ToString), clsVincoliPeriodo).NunMinCreditiObl - _
                            (creditiEsentatiObbl + creditiObbligatori)
                    End If

                    ' A year passes only if both checks pass; a failure also marks the whole
                    ' verification as failed through acc_want_a_damn.
                    If DatiVerificheCorrenti.flgCreditiComputabiliOk And DatiVerificheCorrenti.flgCreditiObbligatoriOk Then
                        DatiVerificheCorrenti.flgPeriodoOk = True
                    Else
                        acc_want_a_damn = False
                        DatiVerificheCorrenti.flgPeriodoOk = False
                    End If
                End If

                DatiVerificheCorrenti.ConteggioCreditiMancanti = creditiMancanti
                DatiVerificheCorrenti.ConteggioCreditiMancantiSpecifici = creditiMancantiSpec

                ' reinizializza le variabili di accumulo crediti
                numCrediti10 = 0
                accum_currentform_credits = 0

                ' Every per-year accumulator is reset before the next vp, otherwise one year's
                ' credits would be counted in the next year's check. The FAD sums,
                ' AccumFormCredits and group totals are not reset, since they span the group.
                Array.Clear(arrEvFormParticolariCurrentPeriod, 0, numEvFormParticolari + 1)

                mem_current_period_tot_credits_nonformal = 0
                creditiCertificati = 0
                creditiAutocertificati = 0
                creditiObbligatori = 0
                creditiEsentati = 0
                creditiEsentatiObbl = 0
                creditiMancanti = 0
                creditiMancantiSpec = 0
                ' Entries are keyed by the year text, and Hashtable.Add throws on a repeated key.
                ' So each year may appear only once in vincoliSingoloAnno, and cv.Descrizione must
                ' differ from every year text.
                p_DatiVerifiche.Add(vp.Anno.ToString(), DatiVerificheCorrenti)
                DatiVerificheCorrenti.CleanData()

            Next vp


            ' applichiamo i limiti dei Form Particolari sul gruppo di anni
            For x = 1 To AccumFormCredits.Length - 1
                ' Group cap: each type's summed per-year capped credits are clipped to
                ' MaxCreditiGruppoAnni and added to the group's computable total, which already
                ' holds the internal credits.
                ContCreditiComputabiliTot += CDbl(IIf(AccumFormCredits(x) > GetLimiteCreditiEvFormParticolariGruppoPeriodi(dsLoadData.Tables("L_EvFormParticolari"), x), _
                                     GetLimiteCreditiEvFormParticolariGruppoPeriodi(dsLoadData.Tables("L_EvFormParticolari"), x), AccumFormCredits(x)))
            Next

            ' qui compiliamo i dati relativi all'insieme del periodo (in altre parole la somma dei crediti del triennio)

            ' reinizializza DatiVerificheCorrenti
            DatiVerificheCorrenti.CleanData()

            DatiVerificheCorrenti.Periodo = cv.Descrizione
            DatiVerificheCorrenti.ConteggioCreditiTotali = ConteggioCreditiTotali
            DatiVerificheCorrenti.ConteggioCreditiEsentati = ConteggioCreditiEsentatiTot
            DatiVerificheCorrenti.ConteggioCreditiEsentatiObbligatori = ConteggioCreditiEsentatiMatOblTot
            DatiVerificheCorrenti.ConteggioCreditiComputabili = ContCreditiComputabiliTot
            DatiVerificheCorrenti.ConteggioCreditiCertificati = ConteggioCreditiCertificatiTot
            DatiVerificheCorrenti.ConteggioCreditiAutocertificati = ConteggioCreditiAutocertificatiTot
            DatiVerificheCorrenti.ConteggioCreditiObbligatori = ConteggioCreditiObbligatoriTot

            p_totCreditiFAD = accum_currentform_credits_FAD
            p_totCreditiFADObbl = accum_currentform_credits_FAD_Obbl
            ' The FAD share of the group minimum is derived here; for example, 9 non-mandatory
            ' plus 3 mandatory FAD credits against a minimum of 60 give 20.
            p_PercentualeCreditiFADTriennio = CDbl(100 * (accum_currentform_credits_FAD + accum_currentform_credits_FAD_Obbl) / cv.NumMinCrediti)

            'per le prime iscrizioni vige una soglia particolare
            If IDVingoloGruppoAnni = 1 Then
                ' For group 1 with isPrimaIscrizioneA20, the computable check uses 20 instead of
                ' cv.NumMinCrediti; for example, 12 exempt plus 5 computable leaves 3 missing.
                If isPrimaIscrizioneA20 Then
                    If ConteggioCreditiEsentatiTot + ContCreditiComputabiliTot >= 20 Then
                        DatiVerificheCorrenti.flgCreditiComputabiliOk = True
                    Else
                        creditiMancantiTot += 20 - (ConteggioCreditiEsentatiTot + ContCreditiComputabiliTot)
                    End If
                ElseIf ConteggioCreditiEsentatiTot + ContCreditiComputabiliTot >= cv.NumMinCrediti Then
                    DatiVerificheCorrenti.flgCreditiComputabiliOk = True
                Else
                    creditiMancantiTot += cv.NumMinCrediti - (ConteggioCreditiEsentatiTot + ContCreditiComputabiliTot)
                End If
            Else
                'caso ordinario
                If ConteggioCreditiEsentatiTot + ContCreditiComputabiliTot >= cv.NumMinCrediti Then
                    DatiVerificheCorrenti.flgCreditiComputabiliOk = True
                Else
                    creditiMancantiTot += cv.NumMinCrediti - (ConteggioCreditiEsentatiTot + ContCreditiComputabiliTot)
                End If
            End If

            ' The group mandatory check mirrors the yearly one, using the summed mandatory
            ' exemptions and credits against cv.NunMinCreditiObl.
            If ConteggioCreditiEsentatiMatOblTot + ConteggioCreditiObbligatoriTot >= cv.NunMinCreditiObl Then
                DatiVerificheCorrenti.flgCreditiObbligatoriOk = True
            Else
                creditiMancantiSpecTot += cv.NunMinCreditiObl - (ConteggioCreditiEsentatiMatOblTot + ConteggioCreditiObbligatoriTot)
            End If

            ' flgPeriodoOk for the group is only ever set to true here; on failure it is not
            ' assigned in this method.
            If DatiVerificheCorrenti.flgCreditiComputabiliOk And DatiVerificheCorrenti.flgCreditiObbligatoriOk Then
                DatiVerificheCorrenti.flgPeriodoOk = True
            Else
                acc_want_a_damn = False
            End If

            ' The overall flag becomes true only when every year that was not fully covered by
            ' exemptions, and the group itself, passed both checks.
            If acc_want_a_damn Then
                DatiVerificheCorrenti.flgVerificaComplessivaOk = True
            End If

            ' completa la memorizzazione dei totali della verifica periodo (tutto il triennio) in cache
            DatiVerificheCorrenti.ConteggioCreditiMancanti = creditiMancantiTot
            DatiVerificheCorrenti.ConteggioCreditiMancantiSpecifici = creditiMancantiSpecTot

            p_DatiVerifiche.Add(cv.Descrizione, DatiVerificheCorrenti)
            DatiVerificheCorrenti.CleanData()


        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns MaxCreditiGruppoAnni from the first row in parDT whose IDEvFormParticolare matches.
    ''' If no row matches, indexing the empty Select result fails; any error is logged and then
    ''' rethrown. It is Shared and takes the table as an argument, so it uses no instance state.
    ''' </summary>
    Public Shared Function GetLimiteCreditiEvFormParticolariGruppoPeriodi(ByVal parDT As DataTable, ByVal idEvFormPart As Integer) As Double
        Try
            Return CType(parDT.Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0).Item("MaxCreditiGruppoAnni"), Double)
        Catch ex As System.Exception
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Function

End Class
