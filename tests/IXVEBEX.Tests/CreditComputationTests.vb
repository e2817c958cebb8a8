Imports IXVEBEX.modDataStructures

''' <summary>
''' A person's credits under the rules of each order, through clsComputeCreditsCreator, on a training database whose
''' credits each test adds. NumCrediti are tenths; the kinds of training and the constraints are AlboDb.sql's:
''' kind 1 FAD (15 a year), 2 FAD without biometrics (10), 3 articles (5, child of 5), 4 teaching (10, child of 5),
''' 5 parent (25 over a group of years); group 2 = 2017-2019 (60, 12 mandatory; 20 and 4 a year), 3 = quinquennium of
''' registration (years 1-5, 10 a year, 50), 10 = 2020-2022 and 11 = 2023-2025 (90, 9 mandatory; 20 and 3 a year).
''' </summary>
Public Class CreditComputationTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test works on its own
    ''' TrainingDatabase, which Dispose frees after the test.
    ''' </summary>
    Private ReadOnly db As New TrainingDatabase

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Dispose()
    End Sub

    ''' <summary>
    ''' The creator chooses the computing class from the order and, for some orders, the regulation,
    ''' as the IsType assertions below show. The period runs from 1 January of fromYear to 31
    ''' December of toYear. The year group is set before the period is counted, and the checks start
    ''' from firstYear, which is fromYear unless given. Results are read afterwards from the totals
    ''' and, through Check, from DatiVerifiche.
    ''' </summary>
    Private Function Compute(ByVal order As String, ByVal person As Integer, ByVal fromYear As Integer, ByVal toYear As Integer, Optional ByVal group As Integer = 0,
                             Optional ByVal regulation As Integer = 0, Optional ByVal firstYear As Integer = -1, Optional ByVal cache As clsCreditsCache = Nothing) As clsComputeCredits
        Dim credits = clsComputeCreditsCreator.Instance.CreateComputeCredits(order, db.Connection, person, New Date(fromYear, 1, 1), New Date(toYear, 12, 31), Nothing, cache, regulation)
        credits.IDVingoloGruppoAnni = group
        credits.ConteggioComplessivoPeriodo()
        credits.ConteggiVerifiche(If(firstYear < 0, fromYear, firstYear))
        Return credits
    End Function

    ''' <summary>
    ''' DatiVerifiche is keyed by a period's name: a calendar year such as "2022", a year of the
    ''' quinquennium such as "3", a group such as "Triennio 2017-2019", or the engineers' period
    ''' constant.
    ''' </summary>
    Private Shared Function Check(ByVal credits As clsComputeCredits, ByVal period As String) As DatiEcVerificheStruct
        Return DirectCast(credits.DatiVerifiche(period), DatiEcVerificheStruct)
    End Function

    ''' <summary>Architect's credits of 2017-2019, also read by the verification query of the constraints.</summary>
    Private Function ArchitectWithCreditsOf2017To2019() As Integer
        ' In whole credits, 2017 has 15 plus 4 mandatory. 2018 has FAD 18, teaching 12, 4
        ' mandatory and self-certified articles 8. 2019 has self-certified teaching 12 and
        ' articles 10. That is 83 in all, 8 of them mandatory and 20 self-certified.
        Dim p = db.AddPerson("ARC")
        db.AddCredit(p, #3/10/2017#, 150)
        db.AddCredit(p, #5/5/2017#, 40, mandatory:=True)
        db.AddCredit(p, #2/1/2018#, 180, kind:=1)
        db.AddCredit(p, #5/5/2018#, 120, kind:=4)
        db.AddCredit(p, #6/6/2018#, 40, mandatory:=True)
        db.AddCredit(p, #10/10/2018#, 80, kind:=3, selfCertified:=True)
        db.AddCredit(p, #6/6/2019#, 120, kind:=4, selfCertified:=True)
        db.AddCredit(p, #9/9/2019#, 100, kind:=3)
        Return p
    End Function

    <Fact>
    Public Sub Engineer_FadCappedAYear_CancelledAndSelfCertifiedApart_PeriodShortOfSixty()
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #3/15/2021#, 120)
        db.AddCredit(p, #2/20/2022#, 200, kind:=1)
        db.AddCredit(p, #11/3/2022#, 30, kind:=3, selfCertified:=True)
        db.AddCredit(p, #12/1/2022#, 60, cancelled:=True)
        Dim c = Compute("ING", p, 2021, 2022)

        ' The cancelled 6 stay out of the period's 35 (12 + 20 + 3) and are counted apart. 2022
        ' keeps FAD 15 and articles 3, making 18. The whole period then has 30 computable credits
        ' against 60, leaving it 30 short.
        Assert.Equal(35, c.TotCreditiPeriodo)
        Assert.Equal(30, c.TotCreditiComputabili)          ' 12 + FAD 20 counted 15 + 3
        Assert.Equal(32, c.TotCreditiCertificati)
        Assert.Equal(3, c.TotCreditiAutocertificati)
        Assert.Equal(6, c.TotCreditiAnnullati)
        ' Four credits were added and one cancelled, which leaves the 3 asserted here.
        Assert.Equal(3, c.TotAccrediti)
        Assert.Equal(18, Check(c, "2022").ConteggioCreditiComputabili)
        Dim period = Check(c, ISIConstants.namePeriodoVerifiche_ING)
        Assert.Equal(30, period.ConteggioCreditiMancanti)
        Assert.False(period.flgPeriodoOk)
    End Sub

    <Fact>
    Public Sub Engineer_FirstYearOfTheObligation_CountsAtMostThirty()
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #5/5/2013#, 400)
        db.AddCredit(p, #3/3/2014#, 100, kind:=1)
        Dim c = Compute("ING", p, 2013, 2014)

        ' The yearly check of 2013 still shows all 40. The cap of 30 for the first year acts only
        ' on the computable totals: 30 + 10 = 40, which leaves 20 short of 60.
        Assert.Equal(50, c.TotCreditiPeriodo)
        Assert.Equal(40, c.TotCreditiComputabili)           ' 2013's 40 count 30, 2014's 10 in full
        Assert.Equal(40, Check(c, "2013").ConteggioCreditiComputabili)
        Dim period = Check(c, ISIConstants.namePeriodoVerifiche_ING)
        Assert.Equal(40, period.ConteggioCreditiComputabili)
        Assert.Equal(20, period.ConteggioCreditiMancanti)
    End Sub

    <Fact>
    Public Sub Architect_OnlySpecialKindsCount_CappedAYearAndTheirParentOverTheGroup()
        Dim p = ArchitectWithCreditsOf2017To2019()
        ' Group 2 is 2017-2019. Its computable 40 is FAD 15 plus the 25 of the parent kind. The 15
        ' of the default kind and the 8 mandatory stay outside it.
        Dim c = Compute("ARC", p, 2017, 2019, group:=2)

        Assert.Equal(83, c.TotCreditiPeriodo)
        Assert.Equal(8, c.TotCreditiObbl)
        Assert.Equal(63, c.TotCreditiCertificati)
        Assert.Equal(20, c.TotCreditiAutocertificati)
        ' FAD 18 -> 15; articles 8 -> 5 and 10 -> 5, teaching 12 -> 10 twice: their parent's 30 count 25
        Assert.Equal(40, c.TotCreditiComputabili)
        ' 2018 gives FAD 15, teaching 10 and articles 5, which makes 30. The parent's cap of 25
        ' applies over the group, not within a single year.
        Assert.Equal(30, Check(c, "2018").ConteggioCreditiComputabili)
        Dim group = Check(c, "Triennio 2017-2019")
        Assert.Equal(40, group.ConteggioCreditiComputabili)
        Assert.Equal(12, group.ConteggioCreditiMancanti)             ' 60 - (40 + 8 mandatory)
        Assert.Equal(4, group.ConteggioCreditiMancantiSpecifici)     ' 12 - 8
        Assert.False(group.flgVerificaComplessivaOk)
    End Sub

    <Fact>
    Public Sub Lawyer_ExemptionAcrossTheEndOfThePeriod_IsProratedAndMakesThePeriodPass()
        Dim p = db.AddPerson("AVV")
        ' Each year has 4 mandatory credits plus 16 others, except 2019, which has 6. That gives
        ' 50 computable and 12 mandatory over three years, while 2019 alone has only 10 of the
        ' yearly 20.
        For Each y In {2017, 2018, 2019}
            db.AddCredit(p, New Date(y, 3, 1), If(y = 2019, 60, 160))
            db.AddCredit(p, New Date(y, 4, 1), 40, mandatory:=True)
        Next
        ' Prorated, the exemption gives 24 × 184 / 366 ≈ 12.07 credits. This shows as 12.1 in the
        ' period total and as 12 within the year. Its 4 mandatory give 4 × 184 / 366 ≈ 2.01, hence
        ' 2.
        db.AddExemption(p, #7/1/2019#, #6/30/2020#, 24, mandatory:=4)
        Dim c = Compute("AVV", p, 2017, 2019, group:=2)

        Assert.Equal(50, c.TotCreditiComputabili)
        Assert.Equal(12, c.TotCreditiObbl)
        Assert.Equal(12.1, c.TotCreditiEsentati)        ' 24 credits over 366 days, 184 of them in the period
        Assert.Equal(2, c.TotCreditiEsentatiObbl)
        Dim year2019 = Check(c, "2019")
        Assert.Equal(12, year2019.ConteggioCreditiEsentati)    ' in whole credits within the year
        Assert.True(year2019.flgPeriodoOk)                     ' 10 + 12 exempted reach 20
        Dim group = Check(c, "Triennio 2017-2019")
        Assert.Equal(0, group.ConteggioCreditiMancanti)        ' 50 + 12 exempted reach 60
        Assert.True(group.flgVerificaComplessivaOk)
    End Sub

    <Fact>
    Public Sub Accountant_Regulation1_AnExemptedYearAddsNothingComputable()
        Dim p = db.AddPerson("COM")
        ' 2020 has 10 credits under cAbilCOM_RevEntiLocali, which TotCreditiGradRevCont collects.
        ' 2021 has 15 FAD without biometrics, capped at 10. 2022 has 3 mandatory inside a
        ' whole-year exemption of 20. The period's 28 is 10 + 15 + 3, and the computable 20 leaves
        ' out the capped 5 and all of 2022.
        db.AddCredit(p, #3/3/2020#, 100, qualification:=CodTipoAbilitazione.cAbilCOM_RevEntiLocali)
        db.AddCredit(p, #9/9/2021#, 150, kind:=2)
        db.AddCredit(p, #6/6/2022#, 30, mandatory:=True)
        db.AddExemption(p, #1/1/2022#, #12/31/2022#, 20)
        Dim c = Compute("COM", p, 2020, 2022, group:=10, regulation:=1)

        Assert.IsType(Of clsComputeCredits_COM)(c)
        Assert.Equal(28, c.TotCreditiPeriodo)
        Assert.Equal(20, c.TotCreditiComputabili)           ' 10 + FAD 15 counted 10; 2022 is exempted
        Assert.Equal(10, DirectCast(c, clsComputeCredits_COM).TotCreditiGradRevCont)
        Assert.Equal(20, c.TotCreditiEsentati)
        Assert.True(Check(c, "2022").flgPeriodoOk)
        Assert.Equal(50, Check(c, "Triennio 2020-2022").ConteggioCreditiMancanti)   ' 90 - (20 + 20)
    End Sub

    <Fact>
    Public Sub Accountant_Regulation1_AYearInsideAnExemptionAddsNothingComputable()
        Dim p = db.AddPerson("COM")
        ' 10 in 2021 and 8 in 2022 make the period's 18. The exemption runs from July 2020 to June
        ' 2022, covering all of 2021 and ending in 2022, and none of the 18 count.
        db.AddCredit(p, #3/3/2021#, 100)
        db.AddCredit(p, #5/5/2022#, 80)
        db.AddExemption(p, #7/1/2020#, #6/30/2022#, 20)
        Dim c = Compute("COM", p, 2020, 2022, group:=10, regulation:=1)

        Assert.Equal(18, c.TotCreditiPeriodo)
        Assert.Equal(0, c.TotCreditiComputabili)            ' 2021 lies inside the exemption, 2022 is its last year
    End Sub

    <Fact>
    Public Sub Accountant_FadWithoutBiometricsIn2016_AMaternityExemptionOfTheTwoYearsBeforeRaisesTheCap()
        Dim p = db.AddPerson("COM")
        ' No credits are given, only the maternity exemption spanning 2015 and 2016. It lifts the
        ' 2016 cap of kind 2 from its usual 10 to 30.
        db.AddExemption(p, #7/1/2015#, #6/30/2016#, 10, kind:=ISIConstants.IDEsenzionePerMaternita_ODCEC)
        Dim c = Compute("COM", p, 2016, 2016, regulation:=2)
        Assert.Equal(30.0, c.GetLimiteCreditiEvFormParticolari(ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC, 2016))
    End Sub

    <Fact>
    Public Sub Accountant_Regulation2_MefGroupCappedInEachYear_GroupDCountedOnce()
        Dim p = db.AddPerson("COM")
        ' The B.6.1 credits are 6 in 2023 and 3 + 3 in 2024, each year cut to 4. Group D's 5
        ' credits in 2024 come through once.
        db.AddCredit(p, #3/3/2023#, 60, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoB, subject:="B.6.1")
        db.AddCredit(p, #3/3/2024#, 30, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoB, subject:="B.6.1")
        db.AddCredit(p, #5/5/2024#, 30, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoB, subject:="B.6.1")
        db.AddCredit(p, #6/6/2024#, 50, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoD)
        Dim c = DirectCast(Compute("COM", p, 2023, 2025, group:=11, regulation:=2), clsComputeCredits_COM_2023)

        Assert.Equal(8, c.totCfpMefB6)                      ' 6 in B6 in 2023 and 6 in 2024, capped at 4 a year
        Assert.Equal(5, c.totCreditiAbilRLG_MaterieGruppoD)
    End Sub

    <Fact>
    Public Sub Accountant_Regulation2_MefGroupCapped_ExemptedDaysLeftOut_Over65ReducedMinimum()
        ' Born in 1955, the person is over 65 for all of 2023-2025, so the reduced minimums apply:
        ' 10 a year and 45 over the group.
        Dim p = db.AddPerson("COM", #4/10/1955#)
        db.AddCredit(p, #3/3/2023#, 100, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoA)
        db.AddCredit(p, #5/5/2023#, 60, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoB, subject:="B.6.1")
        db.AddCredit(p, #7/7/2023#, 50, qualification:=CodTipoAbilitazione.cAbilRLG_MaterieGruppoB, subject:="B.6.1")
        db.AddCredit(p, #3/10/2025#, 80)
        db.AddCredit(p, #9/9/2025#, 30, mandatory:=True)
        db.AddExemption(p, #2/1/2025#, #5/31/2025#, 10, mandatory:=1)
        Dim c = DirectCast(Compute("COM", p, 2023, 2025, group:=11, regulation:=2), clsComputeCredits_COM_2023)

        ' 32 is group A's 10, plus 11 in B.6.1, plus the 8 of 10 March 2025, plus 3 mandatory,
        ' over five credits. Taking away the 8 that fall within the February-May exemption leaves
        ' 24.
        Assert.Equal(32, c.TotCreditiPeriodo)
        Assert.Equal(5, c.TotAccrediti)
        Assert.Equal(24, c.TotCreditiComputabili)           ' the 8 during the exemption do not count
        Assert.Equal(10, c.totCreditiAbilRLG_MaterieGruppoA)
        Assert.Equal(4, c.totCfpMefB6)                      ' 11 in B6, capped at 4 a year
        Assert.Equal(4, c.totCreditiAbilRLNonCaratterizzanti)
        Assert.Equal(11, c.totCreditiAbilRLNonUtili)
        Assert.NotEqual("", c.dicituraRiduzioneCFPOver65_ODCEC)
        Assert.Equal(10, Check(c, "2023").CreditiMinimiDaRegolamento)  ' OVER_65's yearly minimum
        Dim group = Check(c, "Triennio 2023-2025")
        Assert.Equal(45, group.CreditiMinimiDaRegolamento)
        Assert.Equal(11, group.ConteggioCreditiMancanti)    ' 45 - (24 + 10 exempted)
        Assert.Equal(2, group.ConteggioCreditiMancantiSpecifici)   ' 6 - (3 + 1 exempted)
    End Sub

    <Fact>
    Public Sub Surveyor_Regulation1_YearsOfTheQuinquennium_FirstYearsScaleTheMinimum()
        ' With checks starting from 2009, year 1 is 2009 with 10 and year 2 is 2010 with FAD 20.
        ' Year 3 (2011) has nothing, year 4 has 8, and year 5 has 6 plus a whole-year exemption of
        ' 10.
        Dim p = db.AddPerson("GEM")
        db.AddCredit(p, #5/5/2009#, 100)
        db.AddCredit(p, #4/4/2010#, 200, kind:=1)
        db.AddCredit(p, #3/3/2012#, 80)
        db.AddCredit(p, #10/10/2013#, 60)
        db.AddExemption(p, #1/1/2013#, #12/31/2013#, 10)
        Dim c = Compute("GEM", p, 2009, 2013, group:=3, regulation:=1)

        Assert.IsType(Of clsComputeCredits_GEM)(c)
        ' 44 = 10 + 20 + 8 + 6. Only the FAD is cut, to 15, which gives 39.
        Assert.Equal(44, c.TotCreditiPeriodo)
        Assert.Equal(39, c.TotCreditiComputabili)             ' FAD 20 counts 15
        Assert.Equal(20, Check(c, "2").ConteggioCreditiComputabili)   ' the yearly check does not cap
        Assert.Equal(10, Check(c, "3").ConteggioCreditiMancanti)
        Assert.True(Check(c, "5").flgPeriodoOk)                ' the exemption alone reaches 10
        Dim group = Check(c, "Quinquennio di iscrizione")
        Assert.Equal(40, group.CreditiMinimiDaRegolamento)     ' from 2009, four fifths of 50
        Assert.True(group.flgPeriodoOk)
        Assert.False(group.flgVerificaComplessivaOk)           ' year 3 falls short
    End Sub

    <Fact>
    Public Sub Surveyor_Regulation2_YearsBeforeTheFirstCountAThirdOfTheMinimum()
        ' Checks start from 2018, so 2017's 15 stay out of the group's computable 30 (2018's FAD
        ' 15 + 10, plus 2019's 5). Instead, 2017 is credited with a third of the 60.
        Dim p = db.AddPerson("GEM")
        db.AddCredit(p, #6/6/2017#, 150)
        db.AddCredit(p, #3/3/2018#, 200, kind:=1)
        db.AddCredit(p, #6/6/2018#, 100)
        db.AddCredit(p, #2/2/2019#, 50, mandatory:=True)
        Dim c = Compute("GEM", p, 2017, 2019, group:=2, regulation:=2, firstYear:=2018)

        Assert.IsType(Of clsComputeCredits_GEM_2015)(c)
        Assert.Equal(50, c.TotCreditiPeriodo)
        ' 45 = 15 + 15 + 10 + 5, with the FAD 20 cut to 15.
        Assert.Equal(45, c.TotCreditiComputabili)
        Assert.Equal(25, Check(c, "2018").ConteggioCreditiComputabili)
        Dim group = Check(c, "Triennio 2017-2019")
        Assert.Equal(30, group.ConteggioCreditiComputabili)
        Assert.Equal(10, group.ConteggioCreditiMancanti)       ' 60 - (30 + 20 for 2017)
    End Sub

    <Fact>
    Public Sub SocialWorker_TheOlderSurveyorRulesWhateverTheRegulation()
        ' Regulation 2 is asked for, yet the social worker gets the older surveyor class with
        ' IDRegolamento 0. 2021 holds 5 mandatory, 5 short of the yearly 10, and 2022 holds 10.
        Dim p = db.AddPerson("ASS")
        db.AddCredit(p, #3/3/2021#, 50, mandatory:=True)
        db.AddCredit(p, #5/5/2022#, 100)
        Dim c = Compute("ASS", p, 2021, 2022, group:=3, regulation:=2)

        Assert.IsType(Of clsComputeCredits_GEM)(c)
        Assert.Equal(0, c.IDRegolamento)
        Assert.Equal(15, c.TotCreditiComputabili)
        Assert.Equal(10, Check(c, "2").ConteggioCreditiTotali)
        Assert.Equal(5, Check(c, "1").ConteggioCreditiMancanti)
    End Sub

    <Fact>
    Public Sub CreditsCache_GivesTheTotalsOfTheDatabase_ForThePeriodAskedOnly()
        ' 2020's 9 credits lie before the period. 2021's 10 and 2022's FAD 20 make 30, and cutting
        ' the FAD to 15 gives 25 computable. The exemption runs 365 days from July 2022 to June
        ' 2023, 184 of them in 2022, so 20 × 184 / 365 ≈ 10.08.
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #5/5/2020#, 90)
        db.AddCredit(p, #3/3/2021#, 100)
        db.AddCredit(p, #4/4/2022#, 200, kind:=1)
        db.AddExemption(p, #7/1/2022#, #6/30/2023#, 20)
        g.IsPortaleUpdating = Function() False               ' the host says whether the web portal is being updated
        Dim cache = clsCreditsCache.GetClsCreditsCacheInstance(db.Connection)   ' the order of the database is ING
        ' The same person is computed once straight from the database and once through the cache,
        ' and both must give the same totals.
        For Each c In {Compute("ING", p, 2021, 2022), Compute("ING", p, 2021, 2022, cache:=cache)}
            Assert.Equal(30, c.TotCreditiPeriodo)
            Assert.Equal(25, c.TotCreditiComputabili)
            Assert.Equal(10.1, c.TotCreditiEsentati)       ' 20 credits over 365 days, 184 of them in the period
        Next
    End Sub

    ''' <summary>
    ''' Lets the test raise an accreditation event of a chosen category through
    ''' IAccreditationEventsPropagator whenever it needs one.
    ''' </summary>
    Private Class Propagator
        Implements IAccreditationEventsPropagator
        Public Event AccreditationEvent(ByVal parEventCategory As IAccreditationEventsPropagator.AccreditationEventsCategory) Implements IAccreditationEventsPropagator.AccreditationEvent
        Public Sub Raise(ByVal category As IAccreditationEventsPropagator.AccreditationEventsCategory)
            RaiseEvent AccreditationEvent(category)
        End Sub
    End Class

    <Fact>
    Public Sub CreditsCache_ReloadsOnTheAccreditationEventsForIt_WhenTheUserFollowsThem()
        Dim p = db.AddPerson("ING")
        db.AddCredit(p, #3/3/2021#, 100)
        ' the user follows the changes of the credits (either kind of option subscribes the cache)
        db.Exec("INSERT INTO Z_Opzioni (Gruppo, Nome, Valore) VALUES (?, 'fromSingleRegistryCreditsToMultiRegistryCredits', 'True')", "Form|" & Environment.UserName & "|")
        g.IsPortaleUpdating = Function() False
        Dim events As New Propagator
        ' The option row is written before the cache is created, and the events object is passed
        ' in. The 8 credits of 2022 are added only after the cache has loaded.
        Dim cache = clsCreditsCache.GetClsCreditsCacheInstance(db.Connection, False, events)
        db.AddCredit(p, #5/5/2022#, 80)
        Assert.Equal(10, Compute("ING", p, 2021, 2022, cache:=cache).TotCreditiPeriodo)       ' the cache still has what it loaded

        events.Raise(IAccreditationEventsPropagator.AccreditationEventsCategory.fromMultiRegistryCreditsToSingleRegistryCredits)
        Assert.Equal(10, Compute("ING", p, 2021, 2022, cache:=cache).TotCreditiPeriodo)     ' not an event for the cache
        events.Raise(IAccreditationEventsPropagator.AccreditationEventsCategory.fromSingleRegistryCreditsToMultiRegistryCredits)
        ' Only after fromSingleRegistryCreditsToMultiRegistryCredits does the cache reload and see
        ' the new 8, giving 10 + 8 = 18.
        Assert.Equal(18, Compute("ING", p, 2021, 2022, cache:=cache).TotCreditiPeriodo)
    End Sub

    <Fact>
    Public Sub ConstraintsQuery_YearsAndGroupOfAPerson_InRowsAndAsCrosstab()
        Dim p = ArchitectWithCreditsOf2017To2019()
        ' With the third argument True, the query gives one row per year, each named with a
        ' leading space, then a row for the group. With False it gives a single crosstab row per
        ' person.
        Dim rows As DataTable = DataUtils.LoadDataTable(db.Connection, GeneratoreSQLVerificheVincoliCrediti.MakeQueryControlliTriennio(2, False, True, p))
        Assert.Equal({" 2017", " 2018", " 2019", "Triennio 2017-2019"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("AnnoCreditoStr"))))
        ' a year's kinds are capped at MaxCrediti: 2018 has FAD 18 -> 15, teaching 12 -> 10, articles 8 -> 5 and 4 mandatory
        Assert.Equal(42, CDbl(rows.Rows(1)("CreditiTotali")))
        ' Computable 34 = FAD 15 + teaching 10 + articles 5 + 4 mandatory, while the total keeps
        ' the uncapped 18 + 12 + 8 + 4.
        Assert.Equal(34, CDbl(rows.Rows(1)("CreditiComputabili")))
        Assert.True(CBool(rows.Rows(1)("VincoloRigaOk")))
        Assert.Equal(5, CDbl(rows.Rows(2)("CredMancantiRispettoAlVincoloSingoloAnnoInGenerale")))   ' 2019: 15 of 20
        Dim group = rows.Rows(3)
        ' 68 adds the years' computable 19, 34 and 15. It reaches the group's 60, yet the row
        ' still fails on the mandatory credits.
        Assert.Equal(68, CDbl(group("CreditiComputabili")))
        Assert.True(CBool(group("CreditiComputabiliOk")))
        Assert.False(CBool(group("VincoloRigaOk")))                       ' 8 mandatory of 12
        Assert.Equal(6, CDbl(group("CredMancantiRispettoAlTriennioInGenerale")))   ' the years' shortfalls 1 + 5

        Dim crosstab As DataTable = DataUtils.LoadDataTable(db.Connection, GeneratoreSQLVerificheVincoliCrediti.MakeQueryControlliTriennio(2, False, False, p))
        Dim person = crosstab.Rows.Cast(Of DataRow).Single()
        ' Each year or group column holds that row's check as an integer, where True reads as −1
        ' and False as 0, as Visual Basic converts them.
        Assert.Equal(-1, CInt(person(" 2018")))
        Assert.Equal(0, CInt(person(" 2019")))
        Assert.Equal(0, CInt(person("Triennio 2017-2019")))
        Assert.Equal(68, CDbl(person("CreditiComputabiliPerVerifica")))
        Assert.Equal(6, CDbl(person("CredMancantiRispettoAlTriennioInGenerale")))
    End Sub

    <Fact>
    Public Sub ConstraintsQuery_GroupRowCarriesItsMandatoryCreditsCheck()
        Dim p = ArchitectWithCreditsOf2017To2019()
        Dim rows As DataTable = DataUtils.LoadDataTable(db.Connection, GeneratoreSQLVerificheVincoliCrediti.MakeQueryControlliTriennio(2, False, True, p))
        ' The group's 8 mandatory of 12 fail, while 2018's 4 meet group 2's yearly 4.
        Assert.False(CBool(rows.Rows(3)("CreditiObbligatoriOk")))         ' 8 mandatory of 12
        Assert.True(CBool(rows.Rows(1)("CreditiObbligatoriOk")))          ' 2018: 4 mandatory
    End Sub
End Class
