' Builds a per-year summary of a person's training credits from the accreditation table held by
' the 2023 credit calculator. It reuses the base class constructor and its `cComputeCredits`
' instance, and overrides only the yearly tally. Qualifying rows are walked in table order, and
' totals are flushed each time the event year changes. The finished `DatiEcConteggiAnnualiStruct`
' values go into `p_DatiEcConteggiAnnuali`, keyed by year string, so the year-break logic expects
' rows grouped by event year. Caps and classifications all come from `clsComputeCredits2023`:
' limits for special event types, exempted credits, MEF subject caps, SAF carry-over detection and
' the group tests.
Option Compare Text

Imports RestSharp
Imports System.Web.Script.Serialization
Imports System.Runtime.CompilerServices

''' <summary>
''' Specialises the 2016 yearly output for the 2023 rules, replacing only `ConteggiAnnualiInternal`
''' and taking the calculator the base class already built.
''' </summary>
Public Class clsComputeCreditsOut_COM_2023
    Inherits clsComputeCreditsOut_COM_2016

    ''' <summary>
    ''' Typed view of the base `cComputeCredits`, assigned in the constructor, so the 2023-only
    ''' members (limits, MEF map, group checks) can be called without a cast on each use.
    ''' </summary>
    Private clsComputeCredits2023 As clsComputeCredits_COM_2023


    ''' <summary>
    ''' All arguments go straight to the base constructor, which must create `cComputeCredits` as a
    ''' `clsComputeCredits_COM_2023` before the cast below runs.
    ''' </summary>
    Public Sub New(conn As System.Data.OleDb.OleDbConnection, connTempDB As System.Data.OleDb.OleDbConnection, IDPersona As Integer, dateStart As Date, dateStop As Date, pIDVincoloGruppoAnni As Integer, Optional askingForm As Form = Nothing, Optional parCacheCreditsData As clsCreditsCache = Nothing, Optional parIDRegolamento As Integer = 0)
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData, parIDRegolamento)

        ' `CType` throws `InvalidCastException` if the base built a different calculator type, so
        ' the object cannot exist without a usable 2023 calculator.
        clsComputeCredits2023 = CType(cComputeCredits, clsComputeCredits_COM_2023)
    End Sub

    ''' <summary>
    ''' Rebuilds `p_DatiEcConteggiAnnuali` from scratch. It sums each qualifying row into running
    ''' totals for the current year, applies the per-type and per-MEF-code caps at each year change,
    ''' and stores one struct per year, with a final flush after the loop for the last year.
    ''' </summary>
    Protected Overrides Sub ConteggiAnnualiInternal()
        ' VB sizes the array with `numEvFormParticolari` as upper bound, giving
        ' numEvFormParticolari+1 slots. Each slot is indexed directly by `IDEvFormParticolare`,
        ' and slot 0 is never summed because both cap loops start at 1.
        Dim crediti_dcv_evformsp(clsComputeCredits2023.numEvFormParticolari) As Double
        Try
            Dim DCV_constructor As Integer
            ' variabili per memorizzare il riepilogo dei crediti annuali
            Dim sumComputableCFPMinusExcessEvForm As Double
            Dim sumComputableCFPMinusExcessEvForm_Temp As Double
            Dim sumCFPComRev As Double
            Dim sumCFPComRLCar As Double

            p_DatiEcConteggiAnnuali = Nothing
            ' A fresh collection on each call keeps repeated runs from stacking years or failing
            ' on an already used year key.
            p_DatiEcConteggiAnnuali = New Collection

            Dim DatiEcConteggiAnnuali As New modDataStructures.DatiEcConteggiAnnualiStruct
            DatiEcConteggiAnnuali.CleanData()

            ' -1 means no qualifying row seen yet. The first row sets the real year, and the final
            ' block checks it before asking for exempted credits.
            Dim CurrentYear As Integer = -1

            sumComputableCFPMinusExcessEvForm = 0
            sumComputableCFPMinusExcessEvForm_Temp = 0
            Array.Clear(crediti_dcv_evformsp, 0, crediti_dcv_evformsp.Length)
            sumCFPComRev = 0
            sumCFPComRLCar = 0
            ' Collects non-characterising credits per MEF subject code for the current year, so
            ' each code's cap is applied to its yearly total rather than to single rows.
            Dim r_evform_non_car_mef_temp_buffer As New Dictionary(Of String, dataForMEFSubjStruct)
            Dim sumCFPPassatoOsserv As Double = 0
            Dim sumCFPPresenteRelatore As Double = 0

            Dim sumCFPGruppoD As Double = 0

            Dim sumCFPNonCaratterizzantiPerIlMiglioramento As Double = 0

            Dim mef_code As String

            Dim sumCfpCorsiSAF As Double = 0
            Dim sumCfpCorsiOCC As Double = 0

            For Each rEvento As DataRow In clsComputeCredits2023.TabellaAccrediti.Rows
                ' A row counts only with a date, a number of credits and an approval date, and
                ' with cancellation and disabled flags present and false. A null flag excludes the
                ' row just as a true one does.
                If Not IsDBNull(rEvento("DataEvento")) And (Not IsDBNull(rEvento("flgAnnullato")) _
                        AndAlso Not CBool(rEvento("flgAnnullato"))) _
                        And (Not IsDBNull(rEvento("flgDisabilitato")) _
                        AndAlso Not CBool(rEvento("flgDisabilitato"))) _
                        And Not IsDBNull(rEvento("NumCrediti")) _
                        And Not IsDBNull(rEvento("DataApprovazione")) Then
                    If CurrentYear = -1 Then
                        CurrentYear = CDate(rEvento("DataEvento")).Year
                    End If

                    ' Il cambio di anno agisce col cambio di evento
                    If CDate(rEvento("DataEvento")).Year <> CurrentYear Then
                        ' Caps each special event type at its yearly limit for the year being
                        ' closed. For example, 12 credits gathered on type 3 with a limit of 10
                        ' contribute 10.
                        For DCV_constructor = 1 To crediti_dcv_evformsp.Length - 1
                            sumComputableCFPMinusExcessEvForm_Temp += CDbl(IIf(crediti_dcv_evformsp(DCV_constructor) > clsComputeCredits2023.GetLimiteCreditiEvFormParticolari(DCV_constructor, CurrentYear), clsComputeCredits2023.GetLimiteCreditiEvFormParticolari(DCV_constructor, CurrentYear), crediti_dcv_evformsp(DCV_constructor)))
                        Next

                        ' Computable credits are the capped special-type total plus the uncapped
                        ' ordinary total gathered in `sumComputableCFPMinusExcessEvForm`.
                        DatiEcConteggiAnnuali.ConteggioCreditiComputabili = sumComputableCFPMinusExcessEvForm_Temp + sumComputableCFPMinusExcessEvForm
                        DatiEcConteggiAnnuali.ConteggioCreditiEsentati = clsComputeCredits2023.GetCreditiEsentatiPerAnno(CurrentYear)
                        DatiEcConteggiAnnuali.ConteggioCreditiComREL = sumCFPComRev
                        DatiEcConteggiAnnuali.ConteggioCreditiCorsiSAF = sumCfpCorsiSAF
                        DatiEcConteggiAnnuali.ConteggioCreditiCorsiOCC = sumCfpCorsiOCC
                        For Each mef_key As String In r_evform_non_car_mef_temp_buffer.Keys
                            ' Each MEF code's total is capped by that code's limit for the year,
                            ' e.g. sumCfp 7 against a limit of 5 adds 5. A code missing from the
                            ' year's map raises `KeyNotFoundException`, which the outer `Catch`
                            ' logs.
                            If r_evform_non_car_mef_temp_buffer(mef_key).sumCfp >= clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key) Then
                                sumCFPNonCaratterizzantiPerIlMiglioramento += clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key)
                            Else
                                sumCFPNonCaratterizzantiPerIlMiglioramento += r_evform_non_car_mef_temp_buffer(mef_key).sumCfp
                            End If

                            ' The group B and group C parts of a code use the same per-code limit.
                            ' They add to whatever B and C credits outside any MEF limit already
                            ' went straight into these sums during the year.
                            If r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupB >= clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key) Then
                                sumCFPPassatoOsserv += clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key)
                            Else
                                sumCFPPassatoOsserv += r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupB
                            End If

                            If r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupC >= clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key) Then
                                sumCFPPresenteRelatore += clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key)
                            Else
                                sumCFPPresenteRelatore += r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupC
                            End If
                        Next
                        DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoA = sumCFPComRLCar
                        DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoB = sumCFPPassatoOsserv
                        DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoC = sumCFPPresenteRelatore
                        DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoD = sumCFPGruppoD
                        DatiEcConteggiAnnuali.ConteggioCreditiComRLNonCaratterizzanti = sumCFPNonCaratterizzantiPerIlMiglioramento


                        ' The year string set from the first row of that year is the key, so a
                        ' year that reappears later in the table would collide with its own
                        ' earlier entry.
                        p_DatiEcConteggiAnnuali.Add(DatiEcConteggiAnnuali, DatiEcConteggiAnnuali.Anno)

                        ' Every accumulator and the MEF dictionary are reset so the next year
                        ' starts from zero. `CurrentYear` is moved to the new row's year only
                        ' after this, so the cap lookups above still used the closed year.
                        DatiEcConteggiAnnuali.CleanData()
                        sumComputableCFPMinusExcessEvForm = 0
                        sumComputableCFPMinusExcessEvForm_Temp = 0
                        Array.Clear(crediti_dcv_evformsp, 0, crediti_dcv_evformsp.Length)
                        sumCFPComRev = 0
                        sumCFPComRLCar = 0
                        r_evform_non_car_mef_temp_buffer = New Dictionary(Of String, dataForMEFSubjStruct)
                        sumCFPPassatoOsserv = 0
                        sumCFPPresenteRelatore = 0
                        sumCFPGruppoD = 0
                        sumCFPNonCaratterizzantiPerIlMiglioramento = 0
                        sumCfpCorsiSAF = 0
                        sumCfpCorsiOCC = 0

                        ' la gestione del miglioramento (limite al minimo ed eccedenze al massimo) 
                        ' va eseguita alla fine del conteggio per tutto il triennio? No: Il limite al minimo va applicato in 
                        ' accumulazione all' interno di ogni anno. L' eccedenza rispetto al massimo dei rispettivi anni va poi
                        ' calcolata al termine del triennio, confrontando la sommatoria dei crediti necessari sull' intero triennio
                        ' col netto triennale.
                        '
                        ' Occorre quindi calcolare un differenziale per tipologia di crediti allo scadere di ogni anno (dove già opera l' accumulazione
                        ' di crediti = limite al minimo per ciascuna tipologia).
                        ' Tali differenziali verranno al termine dell' ultimo anno aggiunti ove queste risultino negative (di eccedenza).
                        ' La sommatoria ottenuta in tal modo viene quindi confrontata col limite al massimo del triennio solare, e l' eccedenza 
                        ' sottratta all' ultimo anno dei corrispondenti.
                        ' Dal confronto col limite al massimo si ricava l' eccedenza, unica per tutto il trennio per ciascuna tipologia 
                        '
                        ' L' alternativa è quella di calcolare l' eventuale eccedenza all' interno di ogni anno basandosi sui limiti suddivisi
                        ' dei tre anni. Per ciò che concerne il limite al minimo dei crediti obbligatori, questo metodo è equivalente a quello
                        ' predendente. Per i CFP specifici (non disponendo di limiti al minimo) esso differisce: il bilancio annuale non permette
                        ' di compensare l' eventuale eccedenza su quell' anno rispetto al rispettivo limite col difetto su un limite specifico
                        ' in un altro anno. Quindi se non in rare eccezzioni, il conteggio risulterà sovrastimato. In ogni caso è meglio così
                        ' in quanto, qualora un CFP non fosse stato iscritto con le corrette regole, questo andrebbe a compensare crediti non
                        ' maturati su bilancio annuale.
                        '
                        ' Si è quindi deciso di andare a calcolare le eccedenze rispetto ai limiti nei singoli anni utilizzando lo stesso
                        ' concetto di accumulo.

                        CurrentYear = CDate(rEvento("DataEvento")).Year
                    End If

                    ' Set once per year from its first qualifying row. A string compared to
                    ' `vbNullString` is true for both empty and `Nothing`.
                    If DatiEcConteggiAnnuali.Anno = vbNullString Then
                        DatiEcConteggiAnnuali.Anno = CDate(rEvento("DataEvento")).Year.ToString
                    End If


                    ' `NumCrediti` is stored in tenths, so 35 becomes 3.5 credits. Every sum in
                    ' this loop uses the same division.
                    DatiEcConteggiAnnuali.ConteggioCreditiTotali += CDbl(rEvento("NumCrediti")) / 10
                    ' Obligatory credits are the subset of the total whose `flgCreditiSpecifici`
                    ' is set.
                    If CBool(rEvento("flgCreditiSpecifici")) Then
                        DatiEcConteggiAnnuali.ConteggioCreditiObbligatori += CDbl(rEvento("NumCrediti")) / 10
                    End If

                    'DL 7: Gestione credito formativo durante il periodo di esenzione CNDCEC
                    If FpcConfig.GetOptionValue(Connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then
                        ' A positive special-type id, other than the
                        ' FAD-without-biometric-identification one, goes to its own capped bucket.
                        ' The id is used directly as the array index, so it must not exceed
                        ' `numEvFormParticolari`.
                        If Not IsDBNull(rEvento("IDEvFormParticolare")) AndAlso _
                        CInt(rEvento("IDEvFormParticolare")) > 0 AndAlso CInt(rEvento("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                            crediti_dcv_evformsp(CInt(rEvento("IDEvFormParticolare"))) += CDbl(rEvento("NumCrediti")) / 10
                        End If

                        ' The exact complement of the test above (null, 0, or the FAD id), so each
                        ' row lands in exactly one of the two computable sums.
                        If IsDBNull(rEvento("IDEvFormParticolare")) OrElse _
                        CInt(rEvento("IDEvFormParticolare")) = 0 OrElse _
                        CInt(rEvento("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                            sumComputableCFPMinusExcessEvForm += CDbl(rEvento("NumCrediti")) / 10
                        End If
                    Else
                        ' Outside an exemption period, rows are split the same way as when the
                        ' option is on.
                        If Not clsComputeCredits2023.IsPersonExemptedForDate(CDate(rEvento("DataEvento"))) Then
                            If Not IsDBNull(rEvento("IDEvFormParticolare")) AndAlso _
                            CInt(rEvento("IDEvFormParticolare")) > 0 AndAlso CInt(rEvento("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                                crediti_dcv_evformsp(CInt(rEvento("IDEvFormParticolare"))) += CDbl(rEvento("NumCrediti")) / 10
                            End If

                            If IsDBNull(rEvento("IDEvFormParticolare")) OrElse _
                            CInt(rEvento("IDEvFormParticolare")) = 0 OrElse _
                            CInt(rEvento("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                                sumComputableCFPMinusExcessEvForm += CDbl(rEvento("NumCrediti")) / 10
                            End If
                        Else
                            ' During an exemption only rows with quality code "R" count, and they
                            ' go uncapped. `String.Equals` is ordinal and case-sensitive, so
                            ' `Option Compare Text` does not apply and "r" does not match.
                            If rEvento("CodQualitaEvForm").ToString().Equals("R") Then

                                sumComputableCFPMinusExcessEvForm += CDbl(rEvento("NumCrediti")) / 10
                            End If
                        End If
                    End If

                    ' `flgAutocertificato` splits every counted row between certified and
                    ' self-certified, so the two add up to the total.
                    If Not CBool(rEvento("flgAutocertificato")) Then DatiEcConteggiAnnuali.ConteggioCreditiCertificati += CDbl(rEvento("NumCrediti")) / 10
                    If CBool(rEvento("flgAutocertificato")) Then DatiEcConteggiAnnuali.ConteggioCreditiAutocertificati += CDbl(rEvento("NumCrediti")) / 10

                    ' computo dei crediti minimi: Revisori enti locali
                    If clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilCOM_RevEntiLocali.ToUpper) Then
                        If Not clsComputeCredits2023.IsRiportoSAF(rEvento) Then
                            sumCFPComRev += CDbl(rEvento("NumCrediti")) / 10
                        End If
                    End If


                    ' `IsNothing` on a row value is false for `DBNull`, so the `IsDBNull` test
                    ' does the work here. With an id present, type 29 also counts as a SAF course
                    ' even without the SAF qualification. Neither branch applies the carry-over
                    ' check used for REL and OCC.
                    If Not IsNothing(rEvento("IDEvFormParticolare")) And Not IsDBNull(rEvento("IDEvFormParticolare")) Then
                        If clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) _
                        Or CInt(rEvento("IDEvFormParticolare")) = 29 Then
                            sumCfpCorsiSAF += CDbl(rEvento("NumCrediti")) / 10
                        End If
                    Else
                        If clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Then
                            sumCfpCorsiSAF += CDbl(rEvento("NumCrediti")) / 10
                        End If
                    End If

                    ' OCC course credits, again leaving out SAF carry-over rows.
                    If clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cCFPCorsi_OCC.ToUpper) Then
                        If Not clsComputeCredits2023.IsRiportoSAF(rEvento) Then
                            sumCfpCorsiOCC += CDbl(rEvento("NumCrediti")) / 10
                        End If
                    End If

                    ' -- devono essere controllati i crediti minimi DL 137 ( revisori enti locali o riciclaggio )
                    ' -- prima del recepimento della delibera consiglio nazionale e della legge sull' FPC (1 marzo 2016) gli abilitanti
                    ' -- venivano considerati cumulativamente rispetto ai non caratterizzanti
                    ' -- dopo invece vengono controllati prima gli abilitanti se carcaterizzanti, poi i NON_carcaterizzanti insieme
                    ' -- agli abilitanti NON caratterizzanti. 
                    ' -- Si intende in questa sede per caratterizzanti gli abilitanti DL 137. 
                    Dim gruppoDGiaContato As Boolean = False
                    ' Characterising qualifying credits (the DL 137 ones, per the comment above)
                    ' all go to group A. From 2024 those also tagged group D are added to D, and
                    ' the flag records it so D is not counted twice.
                    If clsComputeCredits2023.IsCFPAbilitantiCar(rEvento, CDate(rEvento("DataEvento")).Year) Then
                        If Not clsComputeCredits2023.IsRiportoSAF(rEvento) Then
                            sumCFPComRLCar += CDbl(rEvento("NumCrediti")) / 10

                            If clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilRLG_MaterieGruppoD.ToUpper()) Then
                                If CDate(rEvento("DataEvento")).Year >= 2024 Then
                                    sumCFPGruppoD += CDbl(rEvento("NumCrediti")) / 10
                                    gruppoDGiaContato = True
                                End If

                            End If
                        End If
                    End If

                    ' Non-characterising qualifying credits for the event's year, not SAF
                    ' carry-over, take one of two paths depending on whether their MEF subject has
                    ' a yearly cap.
                    If clsComputeCredits2023.IsCFPAbilitantiNonCar(rEvento, CDate(rEvento("DataEvento")).Year) Then
                        If Not clsComputeCredits2023.IsRiportoSAF(rEvento) Then
                            ' `mef_code`, as passed to this call, is then used as the dictionary
                            ' key. Capped subjects are buffered and only limited at the year
                            ' break.
                            If clsComputeCredits2023.IsCfpMefWithLimit(rEvento, mef_code) Then
                                ' A per-row struct is filled first so that a new code can be
                                ' stored directly and an existing code merged in a single step.
                                Dim dataForMEFSubj As New dataForMEFSubjStruct
                                dataForMEFSubj.Clean()
                                ' B takes precedence over C. A row matching neither still counts
                                ' in `sumCfp`, the value compared against the code's cap.
                                If clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) Then
                                    dataForMEFSubj.sumCfpGroupB += CDbl(rEvento("NumCrediti")) / 10
                                ElseIf clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) Then
                                    dataForMEFSubj.sumCfpGroupC += CDbl(rEvento("NumCrediti")) / 10
                                End If
                                ' Obligatory and non-obligatory amounts for the code are kept
                                ' apart, while `sumCfp` holds both.
                                If CBool(rEvento("flgCreditiSpecifici")) Then
                                    dataForMEFSubj.sumCfpNonCarObl += CDbl(rEvento("NumCrediti")) / 10
                                Else
                                    dataForMEFSubj.sumCfpNonCar += CDbl(rEvento("NumCrediti")) / 10
                                End If
                                dataForMEFSubj.sumCfp += CDbl(rEvento("NumCrediti")) / 10

                                ' A code seen before merges this row via `IncrementCfp`. A new
                                ' code stores the row's struct as its starting total.
                                If r_evform_non_car_mef_temp_buffer.ContainsKey(mef_code) Then
                                    r_evform_non_car_mef_temp_buffer(mef_code).IncrementCfp(dataForMEFSubj)
                                Else
                                    r_evform_non_car_mef_temp_buffer.Add(mef_code, dataForMEFSubj)
                                End If
                            Else
                                ' Uncapped subjects go straight into the yearly B, C or D sums,
                                ' checked in that order, so a row tagged B and D counts only as B.
                                If clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) Then
                                    sumCFPPassatoOsserv += CDbl(rEvento("NumCrediti")) / 10
                                ElseIf clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) Then
                                    sumCFPPresenteRelatore += CDbl(rEvento("NumCrediti")) / 10
                                ElseIf clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilRLG_MaterieGruppoD.ToUpper) Then
                                    ' Group D exists only for events from 2024 on; earlier rows
                                    ' tagged D add nothing to it.
                                    If CDate(rEvento("DataEvento")).Year >= 2024 Then
                                        sumCFPGruppoD += CDbl(rEvento("NumCrediti")) / 10
                                        gruppoDGiaContato = True
                                    End If
                                End If
                                ' Every uncapped non-characterising row counts here whatever its
                                ' group, unlike the buffered ones, which are capped per code
                                ' first.
                                sumCFPNonCaratterizzantiPerIlMiglioramento += CDbl(rEvento("NumCrediti")) / 10
                            End If
                        End If
                    End If

                    ' Picks up group D rows from 2024 on that neither branch above counted. For
                    ' example, a D-tagged row that is not qualifying, or is SAF carry-over, still
                    ' reaches D here, while the flag stops a row already counted at the earlier D
                    ' steps from being added again.
                    If Not gruppoDGiaContato AndAlso CDate(rEvento("DataEvento")).Year >= 2024 AndAlso clsComputeCredits2023.CheckCFPAbilitanti(rEvento, CodTipoAbilitazione.cAbilRLG_MaterieGruppoD.ToUpper) Then
                        sumCFPGruppoD += CDbl(rEvento("NumCrediti")) / 10
                    End If
                End If
            Next

            ' Flushes the last year the same way as a year change, since no later row triggers it.
            ' If no row qualified, `CurrentYear` is still -1 and all buckets are zero.
            For DCV_constructor = 1 To crediti_dcv_evformsp.Length - 1
                sumComputableCFPMinusExcessEvForm_Temp += CDbl(IIf(crediti_dcv_evformsp(DCV_constructor) > clsComputeCredits2023.GetLimiteCreditiEvFormParticolari(DCV_constructor, CurrentYear), clsComputeCredits2023.GetLimiteCreditiEvFormParticolari(DCV_constructor, CurrentYear), crediti_dcv_evformsp(DCV_constructor)))
            Next

            DatiEcConteggiAnnuali.ConteggioCreditiComputabili = sumComputableCFPMinusExcessEvForm_Temp + sumComputableCFPMinusExcessEvForm
            ' Skips the exempted-credit lookup when the table gave no qualifying row, leaving the
            ' field at its cleared value.
            If CurrentYear > 0 Then
                DatiEcConteggiAnnuali.ConteggioCreditiEsentati = clsComputeCredits2023.GetCreditiEsentatiPerAnno(CurrentYear)
            End If
            DatiEcConteggiAnnuali.ConteggioCreditiComREL = sumCFPComRev
            DatiEcConteggiAnnuali.ConteggioCreditiCorsiSAF = sumCfpCorsiSAF
            DatiEcConteggiAnnuali.ConteggioCreditiCorsiOCC = sumCfpCorsiOCC

            ' Same per-code capping as at a year change, using the last year's MEF limits. The
            ' buffer is empty when nothing qualified, so no lookup is made with -1.
            For Each mef_key As String In r_evform_non_car_mef_temp_buffer.Keys
                If r_evform_non_car_mef_temp_buffer(mef_key).sumCfp >= clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key) Then
                    sumCFPNonCaratterizzantiPerIlMiglioramento += clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key)
                Else
                    sumCFPNonCaratterizzantiPerIlMiglioramento += r_evform_non_car_mef_temp_buffer(mef_key).sumCfp
                End If

                If r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupB >= clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key) Then
                    sumCFPPassatoOsserv += clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key)
                Else
                    sumCFPPassatoOsserv += r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupB
                End If

                If r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupC >= clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key) Then
                    sumCFPPresenteRelatore += clsComputeCredits2023.MEF_year_to_subject_group_code(CurrentYear)(mef_key)
                Else
                    sumCFPPresenteRelatore += r_evform_non_car_mef_temp_buffer(mef_key).sumCfpGroupC
                End If
            Next
            DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoA = sumCFPComRLCar
            DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoB = sumCFPPassatoOsserv
            DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoC = sumCFPPresenteRelatore
            DatiEcConteggiAnnuali.ConteggioCreditiComRLGruppoD = sumCFPGruppoD
            DatiEcConteggiAnnuali.ConteggioCreditiComRLNonCaratterizzanti = sumCFPNonCaratterizzantiPerIlMiglioramento

            ' Stores the last (or only) year. Earlier years were already added at their year
            ' changes.
            p_DatiEcConteggiAnnuali.Add(DatiEcConteggiAnnuali, DatiEcConteggiAnnuali.Anno)

            ' The accumulators and locals are cleared after the last store. Only
            ' `p_DatiEcConteggiAnnuali` carries the result out of the method.
            DatiEcConteggiAnnuali.CleanData()
            sumComputableCFPMinusExcessEvForm = 0
            sumComputableCFPMinusExcessEvForm_Temp = 0
            Array.Clear(crediti_dcv_evformsp, 0, crediti_dcv_evformsp.Length)
            DatiEcConteggiAnnuali = Nothing
            r_evform_non_car_mef_temp_buffer = Nothing


        Catch ex As Exception

            ' Any exception is logged and not rethrown. Callers then see whatever years were added
            ' before the failure, possibly none.
            ReallyCommonCommand.Log(ex, , , True, True)
        End Try

    End Sub

End Class
