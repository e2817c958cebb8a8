''' <summary>
''' Computes a professional's training-credit totals for a period, adding per-year caps on MEF
''' subject groups and a separate group D total from 2024 on. The constructor runs the base setup
''' and then Initializzation, which loads per-year CNDCEC subject limits, subject-to-MEF-group
''' equivalences and per-group caps from the database. ConteggioComplessivoPeriodo walks the loaded
''' accreditation rows once and splits each valid row's credits into totals by certification,
''' qualification group, obligation and special training format. It applies special-format caps and
''' MEF group caps each time the event year changes, and once more after the last row.
''' IsCfpMefWithLimit maps a row's subject codes to a capped MEF group using the loaded tables, the
''' two IsCFPAbilitanti helpers decide which rows are characterizing or non-characterizing, and
''' results end in base-class fields plus the B6, C3, C4 and group D totals exposed here.
''' </summary>
Public Class clsComputeCredits_COM_2023 : Inherits clsComputeCredits_COM_2020

  ''' <summary>
  ''' Outer key is the competence year; inner key is the CNDCEC subject code, trimmed and
  ''' upper-cased so lookups in IsCfpMefWithLimit match the normalized row codes.
  ''' </summary>
  Private p_CNDCEC_MEF_subject_limit As Generic.Dictionary(Of Integer, Generic.Dictionary(Of String, Double))    'Limiti impostati dal CNDCEC sui corsi trattati dal MEF (nell'arco di un biennio)
  ''' <summary>
  ''' Same year and subject keys as the limit table; the value is the trimmed, upper-cased MEF group
  ''' code, and every value here is also a key of the per-group cap table for that year.
  ''' </summary>
  Private p_CNDCEC_MEF_subject_equivalence As Generic.Dictionary(Of Integer, Generic.Dictionary(Of String, String))    'equivalenze tra ID Materie CNDCEC e gruppi MEF per i corsi trattati dal MEF (nell'arco di un biennio)
  ''' <summary>
  ''' Per year, one cap per MEF group code, taken from the first row of that group read during
  ''' loading; ConteggioComplessivoPeriodo uses it to cap the per-group sums.
  ''' </summary>
  Private p_MEF_year_to_subject_group_code As Generic.Dictionary(Of Integer, Generic.Dictionary(Of String, Double))    'Limiti per anno, per gruppo materie MEF
  ''' <summary>
  ''' Sum over all years of the capped non-obligatory non-characterizing credits of the B6 group; C3
  ''' and C4 below follow the same rule.
  ''' </summary>
  Protected p_TotCfpMefB6 As Double
  Protected p_TotCfpMefC3 As Double
  Protected p_TotCfpMefC4 As Double
  ''' <summary>
  ''' Group D total, written only at the end of ConteggioComplessivoPeriodo; before that call it
  ''' keeps its default of zero unless set through the property.
  ''' </summary>
  Private _totCreditiAbilRLG_MaterieGruppoD As Double

  ''' <summary>
  ''' Returns the dictionary object itself, so changes made by a caller are seen by the credit
  ''' computation.
  ''' </summary>
  Public ReadOnly Property CNDCEC_MEF_subject_limit() As Generic.Dictionary(Of Integer, Generic.Dictionary(Of String, Double))
    Get
      Return p_CNDCEC_MEF_subject_limit
    End Get
  End Property

  Public ReadOnly Property CNDCEC_MEF_subject_equivalence() As Generic.Dictionary(Of Integer, Generic.Dictionary(Of String, String))
    Get
      Return p_CNDCEC_MEF_subject_equivalence
    End Get
  End Property

  Public ReadOnly Property MEF_year_to_subject_group_code() As Generic.Dictionary(Of Integer, Generic.Dictionary(Of String, Double))
    Get
      Return p_MEF_year_to_subject_group_code
    End Get
  End Property

  Public ReadOnly Property totCfpMefB6() As Double
    Get
      Return p_TotCfpMefB6
    End Get
  End Property

  Public ReadOnly Property totCfpMefC3() As Double
    Get
      Return p_TotCfpMefC3
    End Get
  End Property

  Public ReadOnly Property totCfpMefC4() As Double
    Get
      Return p_TotCfpMefC4
    End Get
  End Property

  'Crediti addebitati per l'abilitazione RLG_MaterieGruppoD
  Public Property totCreditiAbilRLG_MaterieGruppoD() As Double
    Get
      Return _totCreditiAbilRLG_MaterieGruppoD
    End Get
    Set(ByVal value As Double)
      _totCreditiAbilRLG_MaterieGruppoD = value
    End Set
  End Property

  ''' <summary>
  ''' Takes the same arguments as the base constructor and forwards them unchanged; the only added
  ''' work is loading the MEF limit tables.
  ''' </summary>
  Public Sub New(
        ByVal cTipoOrd As String,
        ByVal conn As OleDb.OleDbConnection,
        ByVal IDPersona As Integer,
        ByVal dateStart As Date,
        ByVal dateStop As Date,
        Optional ByVal askingForm As Windows.Forms.Form = Nothing,
        Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing,
        Optional ByVal parIDRegolamento As Integer = 0
      )
    MyBase.New(
        cTipoOrd, conn, IDPersona, dateStart, dateStop, askingForm, parCacheCreditsData, parIDRegolamento
    )
    ' Initializzation reads through connection, so it has to run after the base constructor; if
    ' loading fails the error is only logged and the object is still created.
    Initializzation()
  End Sub

  ''' <summary>
  ''' Builds the three per-year dictionaries in one pass over the limit rows flagged perLimiteNrCFP,
  ''' keeping one working set of inner dictionaries for the year being read.
  ''' </summary>
  Private Sub Initializzation()
    Try
      Dim dtLimitiCFPMateriaCNDCEC As New DataTable("CNDCEC_MEF_limiti_cfp_materie")

      ' The ORDER BY on AnnoCompetenza is required: the loop only notices a new year when the key
      ' is missing, so rows of the same year must arrive next to each other.
      dtLimitiCFPMateriaCNDCEC = DataUtils.LoadDataTable(connection, "SELECT [L_CNDCEC_MEF_limiti_cfp_materie].* FROM [L_CNDCEC_MEF_limiti_cfp_materie] WHERE ([L_CNDCEC_MEF_limiti_cfp_materie].[perLimiteNrCFP] = true) ORDER BY [L_CNDCEC_MEF_limiti_cfp_materie].[AnnoCompetenza]", Nothing, Nothing, Nothing)

      p_CNDCEC_MEF_subject_limit = New Dictionary(Of Integer, Dictionary(Of String, Double))
      p_CNDCEC_MEF_subject_equivalence = New Dictionary(Of Integer, Dictionary(Of String, String))
      p_MEF_year_to_subject_group_code = New Dictionary(Of Integer, Dictionary(Of String, Double))

      ' Holds the year of the previous row; -1 means no row has been read yet, which is why the
      ' save step below is skipped on the first row.
      Dim myPrevYear As Integer = -1

      Dim myDictionary As Generic.Dictionary(Of String, Double)
      Dim myDictionaryForEquivalence As Generic.Dictionary(Of String, String)
      Dim myDictionaryMEFGroup As Generic.Dictionary(Of String, Double)

      For Each myDR As DataRow In dtLimitiCFPMateriaCNDCEC.Rows
        ' On the first row of a new year, the working dictionaries of the previous year replace
        ' its placeholders, then empty placeholders are added for the new year and fresh working
        ' dictionaries are started.
        If Not p_CNDCEC_MEF_subject_limit.ContainsKey(myDR("AnnoCompetenza")) Then
          If myPrevYear > 0 Then
            p_CNDCEC_MEF_subject_limit.Item(myPrevYear) = myDictionary
            p_CNDCEC_MEF_subject_equivalence.Item(myPrevYear) = myDictionaryForEquivalence
            p_MEF_year_to_subject_group_code.Item(myPrevYear) = myDictionaryMEFGroup
          End If

          p_CNDCEC_MEF_subject_limit.Add(myDR("AnnoCompetenza"), New Dictionary(Of String, Double))
          p_CNDCEC_MEF_subject_equivalence.Add(myDR("AnnoCompetenza"), New Dictionary(Of String, String))
          p_MEF_year_to_subject_group_code.Add(myDR("AnnoCompetenza"), New Dictionary(Of String, Double))
          myDictionary = New Dictionary(Of String, Double)
          myDictionaryForEquivalence = New Dictionary(Of String, String)
          myDictionaryMEFGroup = New Dictionary(Of String, Double)
        End If
        ' Add throws if the same subject code appears twice in one year; the exception jumps to
        ' the Catch, which only logs it and leaves the current year holding its empty placeholder
        ' dictionaries.
        myDictionary.Add(myDR("CodiceMateriaCNDCEC").ToString.Trim.ToUpper, myDR("LimiteNrCFP"))
        myDictionaryForEquivalence.Add(myDR("CodiceMateriaCNDCEC").ToString.Trim.ToUpper, myDR("CodiceGruppoMaterieMEF").ToString.Trim.ToUpper)
        ' Several subjects can share one MEF group; only the first row of a group sets its cap,
        ' and later rows with another LimiteNrCFP value for that group are ignored.
        If Not myDictionaryMEFGroup.ContainsKey(myDR("CodiceGruppoMaterieMEF").ToString.Trim.ToUpper) Then
          myDictionaryMEFGroup.Add(myDR("CodiceGruppoMaterieMEF").ToString.Trim.ToUpper, myDR("LimiteNrCFP"))
        End If
        myPrevYear = myDR("AnnoCompetenza")
      Next

      ' Saves the working dictionaries of the last year read. With no rows, myPrevYear is still
      ' -1, so an entry with key -1 and no inner dictionary is stored in each table.
      p_CNDCEC_MEF_subject_limit.Item(myPrevYear) = myDictionary
      p_CNDCEC_MEF_subject_equivalence.Item(myPrevYear) = myDictionaryForEquivalence
      p_MEF_year_to_subject_group_code.Item(myPrevYear) = myDictionaryMEFGroup

    Catch ex As Exception
      ' Loading errors are logged and swallowed, so the dictionaries can be partly filled or empty
      ' when the credit computation runs.
      Log(ex, False, "", True, True)
    End Try
  End Sub

  ''' <summary>
  ''' Single pass over the Accrediti rows that fills every period total, then a second pass for
  ''' cancelled credits and a loop over exemptions. Per-year caps on special formats and MEF groups
  ''' are applied at each change of event year and once more at the end, so the rows have to be
  ''' grouped by event year.
  ''' </summary>
  Public Overrides Sub ConteggioComplessivoPeriodo()
    'Sezione "crediti nell'anno"
    Try
      ' Year used for the special-format caps; it moves only when a special-format row of another
      ' year is read.
      Dim myCompetencyYear As Integer = -1    'Anno della singola competenza (indica SE è cambiato l'anno solare)
      ' Year of the MEF group sums held in the accumulator; it moves on every non-characterizing
      ' row.
      Dim myMEFCompetencyYear As Integer = -1    'Anno della competenza per i limiti MEF
      'Calcolo numero crediti per formazione obbligatoria
      Dim totCreditiForm As Double = 0
      Dim myCreditiFormParticolariAnnoCorrente As Double = 0
      'Se presenti gestiamo il vettore degli eventi con FormParticolari (es. FAD, internate,...)
      Dim myVettoreCreditiEvForm(numEvFormParticolari) As Double
      Array.Clear(myVettoreCreditiEvForm, 0, myVettoreCreditiEvForm.Length)
      'Numero di crediti abilitanti COM_RevEntiLocali
      Dim myCreditiAbilCOMRevEntiLocali As Double = 0
      '
      Dim myFlgAbilAccertato As Boolean
      Dim myFlgContabilita As Boolean
      Dim myFlgGruppoDContato As Boolean
      '
      'Crediti addebitati per l'abilitazione RLG_MaterieGruppoA (Gruppo A)
      Dim myCreditiACar As Double = 0
      ' Per MEF group code, the credit sums of the current MEF year; it is emptied after each
      ' year's caps are applied.
      Dim myGroupedMEFSubjectAccumulator As New Generic.Dictionary(Of String, dataForMEFSubjStruct)
      '
      Dim cfpB As Double = 0      'gruppo B
      Dim cfpC As Double = 0      'gruppo C
      Dim cfpD As Double = 0      'gruppo D
      Dim cfpMEF_Accumulator As Double = 0
      Dim cfpNonUtile As Double = 0
      Dim cfpCarObbl As Double = 0
      Dim cfpCarNonObbl As Double = 0
      Dim cfpNonCarObbl As Double = 0
      Dim cfpNonCar As Double = 0
      Dim cfpNonUtileObbl As Double = 0
      Dim cfpNonUtileNonObbl As Double = 0
      Dim cfpSAF As Double = 0
      Dim cfpOCC As Double = 0
      Dim cfpAnnullati As Double = 0
      Dim myContEventi As Double = 0
      Dim iEvForm As Integer
      Dim myKey As String
      Dim myMEFGroupedInfo As dataForMEFSubjStruct
      '
      Try
        dicituraRiduzioneCFPOver65_ODCEC = "" 'passa ad assolvere all'obbligo con ridotti crediti
        ' DateDiff by year counts calendar-year boundaries, not full years of age: with a birth
        ' date in December 1958 and a period starting in January 2023 the result is 65. The note
        ' is set if either end of the period reaches the threshold.
        If (DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC) Or (DateDiff(DateInterval.Year, DataNascita, dateTo) >= ISIConstants.etaPerRiduzioneCFP_ODCEC) Then
          dicituraRiduzioneCFPOver65_ODCEC = "Al professionista è applicata la riduzione dei crediti professionali utili per l'assolvimento dell'obbligo formativo per compimento del 65° anno di età (come previsto da regolamento)"
        End If
      Catch
        ' Any failure in the age check, for example a birth date that cannot be converted, leaves
        ' the note empty instead of stopping the computation.
        dicituraRiduzioneCFPOver65_ODCEC = ""
      End Try

      '
      For Each myDRAcc As DataRow In dsLoadData.Tables("Accrediti").Rows
        ' Only rows that have an event date, approval date and credit count, and whose cancelled
        ' and disabled flags are both present and false, enter the totals.
        If Not IsDBNull(myDRAcc("DataEvento")) And (Not IsDBNull(myDRAcc("flgAnnullato")) AndAlso Not CBool(myDRAcc("flgAnnullato"))) _
              And (Not IsDBNull(myDRAcc("flgDisabilitato")) AndAlso Not CBool(myDRAcc("flgDisabilitato"))) And Not IsDBNull(myDRAcc("NumCrediti")) _
              And Not IsDBNull(myDRAcc("DataApprovazione")) Then
          If myCompetencyYear = -1 Then
            ' The first valid row sets the starting year for the special-format caps.
            myCompetencyYear = CDate(myDRAcc("DataEvento")).Year
          End If
          'Calcolo dei crediti attivi di qualunque materia (senza limiti particolari) ----------------------------
          p_TotCreditiPeriodo += CDbl(myDRAcc("NumCrediti")) / 10.0
          'Calcolo limite eventi con form. part.
          If Not IsDBNull(myDRAcc("IDEvFormParticolare")) AndAlso CInt(myDRAcc("IDEvFormParticolare")) > 0 AndAlso CInt(myDRAcc("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
            ' A special-format row of a new year closes the previous year: each format's sum is
            ' cut to that year's limit, and the result plus the regular credits is added to the
            ' computable total. For example, 12 credits in a format whose limit is 10 add 10.
            If CDate(myDRAcc("DataEvento")).Year <> myCompetencyYear Then
              'Vettore
              For iEvForm = 1 To myVettoreCreditiEvForm.Length - 1
                myCreditiFormParticolariAnnoCorrente += IIf(myVettoreCreditiEvForm(iEvForm) > GetLimiteCreditiEvFormParticolari(iEvForm, myCompetencyYear), _
                                GetLimiteCreditiEvFormParticolari(iEvForm, myCompetencyYear), myVettoreCreditiEvForm(iEvForm))
              Next
              p_TotCreditiComputabili += myCreditiFormParticolariAnnoCorrente + totCreditiForm
              'Singoli
              myCreditiFormParticolariAnnoCorrente = 0
              totCreditiForm = 0
              Array.Clear(myVettoreCreditiEvForm, 0, myVettoreCreditiEvForm.Length)
              ' The counters are cleared before the year moves on, so the current row is summed
              ' into the new year.
              myCompetencyYear = CDate(myDRAcc("DataEvento")).Year
            End If
            'Vettore
            If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then
              myVettoreCreditiEvForm(CInt(myDRAcc("IDEvFormParticolare"))) += CDbl(myDRAcc("NumCrediti")) / 10.0
            Else
              'Crediti esclusi per Esonerati
              If Not IsPersonExemptedForDate(CDate(myDRAcc("DataEvento"))) Then
                myVettoreCreditiEvForm(CInt(myDRAcc("IDEvFormParticolare"))) += CDbl(myDRAcc("NumCrediti")) / 10.0
              End If
            End If
          End If
          ' Obligatory-subject credits are counted here with no cap and whatever the exemption
          ' state.
          If CBool(myDRAcc("flgCreditiSpecifici")) Then    'crediti su materie specifiche
            p_TotCreditiObbl += CDbl(myDRAcc("NumCrediti")) / 10.0
          End If
          '
          If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then
            ' Regular credits are those with no special format, format 0, or the FAD format
            ' without biometric identification; they are summed with no cap and added to the
            ' computable total at each year change.
            If IsDBNull(myDRAcc("IDEvFormParticolare")) OrElse CInt(myDRAcc("IDEvFormParticolare")) = 0 OrElse CInt(myDRAcc("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
              totCreditiForm += CDbl(myDRAcc("NumCrediti")) / 10.0
            End If
          Else
            'Crediti esclusi per Esonerati
            If Not IsPersonExemptedForDate(CDate(myDRAcc("DataEvento"))) Then
              If IsDBNull(myDRAcc("IDEvFormParticolare")) OrElse CInt(myDRAcc("IDEvFormParticolare")) = 0 OrElse CInt(myDRAcc("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
                totCreditiForm += CDbl(myDRAcc("NumCrediti")) / 10.0
              End If
            ElseIf myDRAcc("CodQualitaEvForm").ToString.Equals("R") Then
              totCreditiForm += CDbl(myDRAcc("NumCrediti")) / 10.0
            End If
          End If
          '
          If Not CBool(myDRAcc("flgAutocertificato")) Then
            p_TotCreditiCertificati += CDbl(myDRAcc("NumCrediti")) / 10.0
          End If
          If CBool(myDRAcc("flgAutocertificato")) Then
            p_TotCreditiAutocertificati += CDbl(myDRAcc("NumCrediti")) / 10.0
          End If
          'Conteggio numero totale accrediti
          myContEventi += CInt(myDRAcc("ContEventi"))
          '
          'COM_RevEntiLocali
          If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilCOM_RevEntiLocali.ToUpper) AndAlso Not IsRiportoSAF(myDRAcc) Then
            myCreditiAbilCOMRevEntiLocali += CDbl(myDRAcc("NumCrediti")) / 10.0
          End If
          '
          'CORSI_SAF
          If Not IsNothing(myDRAcc("IDEvFormParticolare")) And Not IsDBNull(myDRAcc("IDEvFormParticolare")) Then
            ' When a format id is present, format 29 counts as SAF even without the SAF
            ' qualification; rows without a format id count only through the qualification check.
            If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Or CInt(myDRAcc("IDEvFormParticolare")) = 29 Then
              cfpSAF += CDbl(myDRAcc("NumCrediti")) / 10.0
            End If
          Else
            If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Then
              cfpSAF += CDbl(myDRAcc("NumCrediti")) / 10.0
            End If
          End If
          '
          'COM_OCC
          If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cCFPCorsi_OCC.ToUpper) AndAlso Not IsRiportoSAF(myDRAcc) Then
            cfpOCC += CDbl(myDRAcc("NumCrediti")) / 10.0
          End If

          'MATERIE CARATTERIZZANTI (GRUPPO A)
          myFlgAbilAccertato = False
          myFlgContabilita = False
          myFlgGruppoDContato = False
          ' Group A rows add to the characterizing total and to its obligatory or non-obligatory
          ' split; from 2024 on a row that also qualifies for group D is counted in D as well.
          If IsCFPAbilitantiCar(myDRAcc, CDate(myDRAcc("DataEvento")).Year) AndAlso Not IsRiportoSAF(myDRAcc) Then
            myCreditiACar += CDbl(myDRAcc("NumCrediti")) / 10.0
            If CBool(myDRAcc("flgCreditiSpecifici")) Then
              cfpCarObbl += CDbl(myDRAcc("NumCrediti")) / 10.0
            Else
              cfpCarNonObbl += CDbl(myDRAcc("NumCrediti")) / 10.0
            End If
            myFlgAbilAccertato = True
            If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilRLG_MaterieGruppoD.ToUpper) Then
              If CDate(myDRAcc("DataEvento")).Year >= 2024 Then
                cfpD += CDbl(myDRAcc("NumCrediti")) / 10.0
                myFlgGruppoDContato = True
              End If
            End If
            '
          End If

          'MATERIE NON CARATTERIZZANTI (GRUPPI B, C, D)
          If IsCFPAbilitantiNonCar(myDRAcc, CDate(myDRAcc("DataEvento")).Year) AndAlso Not IsRiportoSAF(myDRAcc) Then
            '
            'Cambio di anno: applicazione dei limiti MEF sull'anno precedente
            If CDate(myDRAcc("DataEvento")).Year <> myMEFCompetencyYear AndAlso p_MEF_year_to_subject_group_code.ContainsKey(myMEFCompetencyYear) Then
              For Each myGroupKey As String In myGroupedMEFSubjectAccumulator.Keys
                'CFP Utili
                If myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfp >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey) Then
                  cfpMEF_Accumulator += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey)
                Else
                  cfpMEF_Accumulator += myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfp
                End If
                'CFP B
                If myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpGroupB >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey) Then
                  cfpB += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey)
                Else
                  cfpB += myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpGroupB
                End If
                'CFP C
                If myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpGroupC >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey) Then
                  cfpC += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey)
                Else
                  cfpC += myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpGroupC
                End If
                'CFP Non Car.
                If myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey) Then
                  cfpNonCar += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey)
                Else
                  cfpNonCar += myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpNonCar
                End If
                'CFP Non Car. Oblig.
                If myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpNonCarObl >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey) Then
                  cfpNonCarObbl += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myGroupKey)
                Else
                  cfpNonCarObbl += myGroupedMEFSubjectAccumulator.Item(myGroupKey).sumCfpNonCarObl
                End If
              Next
              'Accumulo crediti gruppi B6, C3, C4
              If myGroupedMEFSubjectAccumulator.ContainsKey(ISIConstants.GRUPPO_MEF_B6) Then
                If myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_B6).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_B6) Then
                  p_TotCfpMefB6 += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_B6)
                Else
                  p_TotCfpMefB6 += myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_B6).sumCfpNonCar
                End If
              End If
              If myGroupedMEFSubjectAccumulator.ContainsKey(ISIConstants.GRUPPO_MEF_C3) Then
                If myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C3).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C3) Then
                  p_TotCfpMefC3 += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C3)
                Else
                  p_TotCfpMefC3 += myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C3).sumCfpNonCar
                End If
              End If
              If myGroupedMEFSubjectAccumulator.ContainsKey(ISIConstants.GRUPPO_MEF_C4) Then
                If myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C4).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C4) Then
                  p_TotCfpMefC4 += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C4)
                Else
                  p_TotCfpMefC4 += myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C4).sumCfpNonCar
                End If
              End If
              'Reset Accumulators
              myGroupedMEFSubjectAccumulator = Nothing
              myGroupedMEFSubjectAccumulator = New Generic.Dictionary(Of String, dataForMEFSubjStruct)
              '
            End If
            ' Set even when the year has no caps; in that case the accumulator stays empty,
            ' because IsCfpMefWithLimit matches only years present in the limit tables.
            myMEFCompetencyYear = CDate(myDRAcc("DataEvento")).Year

            'Materie con limite MEF
            If IsCfpMefWithLimit(myDRAcc, myKey) Then
              ' One row's credits are packed into a fresh record: group B or C (B wins if both
              ' qualify), obligatory or not, and the total, then merged into the group's entry or
              ' stored as its first entry.
              myMEFGroupedInfo = New dataForMEFSubjStruct
              myMEFGroupedInfo.Clean()
              If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) Then
                myMEFGroupedInfo.sumCfpGroupB += CDbl(myDRAcc("NumCrediti")) / 10.0
              ElseIf CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) Then
                myMEFGroupedInfo.sumCfpGroupC += CDbl(myDRAcc("NumCrediti")) / 10.0
              End If
              If CBool(myDRAcc("flgCreditiSpecifici")) Then
                myMEFGroupedInfo.sumCfpNonCarObl += CDbl(myDRAcc("NumCrediti")) / 10.0
              Else
                myMEFGroupedInfo.sumCfpNonCar += CDbl(myDRAcc("NumCrediti")) / 10.0
              End If
              myMEFGroupedInfo.sumCfp += CDbl(myDRAcc("NumCrediti")) / 10.0
              '
              If myGroupedMEFSubjectAccumulator.ContainsKey(myKey) Then
                myGroupedMEFSubjectAccumulator.Item(myKey).IncrementCfp(myMEFGroupedInfo)
              Else
                myGroupedMEFSubjectAccumulator.Add(myKey, myMEFGroupedInfo)
              End If
            Else
              'Materie senza limite MEF
              If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) Then
                cfpB += CDbl(myDRAcc("NumCrediti")) / 10.0
              ElseIf CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) Then
                cfpC += CDbl(myDRAcc("NumCrediti")) / 10.0
              ElseIf CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilRLG_MaterieGruppoD.ToUpper) Then
                If CDate(myDRAcc("DataEvento")).Year >= 2024 Then
                  cfpD += CDbl(myDRAcc("NumCrediti")) / 10.0
                  myFlgGruppoDContato = True
                End If
              End If
              cfpMEF_Accumulator += CDbl(myDRAcc("NumCrediti")) / 10.0
              If CBool(myDRAcc("flgCreditiSpecifici")) Then
                cfpNonCarObbl += CDbl(myDRAcc("NumCrediti")) / 10.0
              Else
                cfpNonCar += CDbl(myDRAcc("NumCrediti")) / 10.0
              End If
            End If
            myFlgContabilita = True
          End If

          ' Catches group D rows of 2024 and later that were not counted above. After 2024
          ' IsCFPAbilitantiNonCar no longer includes D, so a 2025 row qualifying only for D is
          ' counted in D here and also as not useful below.
          If CDate(myDRAcc("DataEvento")).Year >= 2024 AndAlso Not myFlgGruppoDContato Then
            If CheckCFPAbilitanti(myDRAcc, CodTipoAbilitazione.cAbilRLG_MaterieGruppoD.ToUpper) Then
              cfpD += CDbl(myDRAcc("NumCrediti")) / 10.0
            End If
          End If
          '
          If Not myFlgAbilAccertato And Not myFlgContabilita Then
            If Not IsRiportoSAF(myDRAcc) Then
              cfpNonUtile += CDbl(myDRAcc("NumCrediti")) / 10.0
              If CBool(myDRAcc("flgCreditiSpecifici")) Then
                cfpNonUtileObbl += CDbl(myDRAcc("NumCrediti")) / 10.0
              Else
                cfpNonUtileNonObbl += CDbl(myDRAcc("NumCrediti")) / 10.0
              End If
            End If
          End If

        End If

      Next

      'Controllo vettori secondari da aggiungere agli eventi annuali
      For iEvForm = 1 To myVettoreCreditiEvForm.Length - 1
        myCreditiFormParticolariAnnoCorrente += IIf(myVettoreCreditiEvForm(iEvForm) > GetLimiteCreditiEvFormParticolari(iEvForm, myCompetencyYear), _
                        GetLimiteCreditiEvFormParticolari(iEvForm, myCompetencyYear), myVettoreCreditiEvForm(iEvForm))
      Next

      'Per ogni gruppo controllo i limite per i gruppi MEF, solo se l'anno di competenza prevede gruppi MEF
      If p_MEF_year_to_subject_group_code.ContainsKey(myMEFCompetencyYear) Then
        For Each myLastKey As String In myGroupedMEFSubjectAccumulator.Keys
          'CFP Utili
          If myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfp >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey) Then
            cfpMEF_Accumulator += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey)
          Else
            cfpMEF_Accumulator += myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfp
          End If
          'CFP B
          If myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpGroupB >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey) Then
            cfpB += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey)
          Else
            cfpB += myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpGroupB
          End If
          'CFP C
          If myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpGroupC >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey) Then
            cfpC += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey)
          Else
            cfpC += myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpGroupC
          End If
          'CFP Non Car.
          If myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey) Then
            cfpNonCar += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey)
          Else
            cfpNonCar += myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpNonCar
          End If
          'CFP Non Car. Obblg
          If myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpNonCarObl >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey) Then
            cfpNonCarObbl += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(myLastKey)
          Else
            cfpNonCarObbl += myGroupedMEFSubjectAccumulator.Item(myLastKey).sumCfpNonCarObl
          End If
        Next
        'Accumulo crediti gruppi B6, C3, C4
        If myGroupedMEFSubjectAccumulator.ContainsKey(ISIConstants.GRUPPO_MEF_B6) Then
          If myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_B6).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_B6) Then
            p_TotCfpMefB6 += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_B6)
          Else
            p_TotCfpMefB6 += myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_B6).sumCfpNonCar
          End If
        End If
        If myGroupedMEFSubjectAccumulator.ContainsKey(ISIConstants.GRUPPO_MEF_C3) Then
          If myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C3).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C3) Then
            p_TotCfpMefC3 += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C3)
          Else
            p_TotCfpMefC3 += myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C3).sumCfpNonCar
          End If
        End If
        If myGroupedMEFSubjectAccumulator.ContainsKey(ISIConstants.GRUPPO_MEF_C4) Then
          If myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C4).sumCfpNonCar >= p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C4) Then
            p_TotCfpMefC4 += p_MEF_year_to_subject_group_code(myMEFCompetencyYear)(ISIConstants.GRUPPO_MEF_C4)
          Else
            p_TotCfpMefC4 += myGroupedMEFSubjectAccumulator.Item(ISIConstants.GRUPPO_MEF_C4).sumCfpNonCar
          End If
        End If
      End If

      'Crediti computabili dell'ultimo anno
      p_TotCreditiComputabili += myCreditiFormParticolariAnnoCorrente + totCreditiForm

      'Valorizzazione crediti esentati
      For Each myDRExemp As Data.DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
        ' When FlgCalc is false the stored exempted credit counts are used; when it is true the
        ' calculated CFPCalc and CFPOblCalc values are used. Null values count as 0.
        If Not CBool(myDRExemp("FlgCalc")) Then
          p_TotCreditiEsentati += NullToDouble(myDRExemp("NumCreditiEsentati"), 0)
          p_TotCreditiEsentatiObbl += NullToDouble(NullToDouble(myDRExemp("NumCreditiEsentatiMatObl"), 0), 0)
        Else
          p_TotCreditiEsentati += NullToDouble(myDRExemp("CFPCalc"), 0)
          p_TotCreditiEsentatiObbl += NullToDouble(NullToDouble(myDRExemp("CFPOblCalc"), 0), 0)
        End If
      Next

      'Valorizzazione crediti cancellati (da mostrare in alto, nella pagina di situazione)
      For Each myDRAcc As DataRow In dsLoadData.Tables("Accrediti").Rows
        ' Second pass with the opposite cancelled condition: cancelled but not disabled, approved,
        ' with a positive credit count; these credits appear only in the cancelled total.
        If Not IsDBNull(myDRAcc("DataEvento")) And (Not IsDBNull(myDRAcc("flgAnnullato")) AndAlso CBool(myDRAcc("flgAnnullato"))) _
              And (Not IsDBNull(myDRAcc("flgDisabilitato")) AndAlso Not CBool(myDRAcc("flgDisabilitato"))) And (Not IsDBNull(myDRAcc("NumCrediti")) AndAlso CInt(myDRAcc("NumCrediti")) > 0) _
              And Not IsDBNull(myDRAcc("DataApprovazione")) Then
          cfpAnnullati += CDbl(myDRAcc("NumCrediti")) / 10.0
        End If
      Next
      '
      'Fine calcoli su eventi ed esenzioni
      p_TotCreditiAnnullati = cfpAnnullati
      p_totCreditiGradRevCont = myCreditiAbilCOMRevEntiLocali
      p_totCreditiAbilRLG_MaterieGruppoA = myCreditiACar
      p_totCreditiAbilRLG_MaterieGruppoB = cfpB
      p_totCreditiAbilRLG_MaterieGruppoC = cfpC
      Me.totCreditiAbilRLG_MaterieGruppoD = cfpD
      p_totCreditiAbilRLNonCaratterizzanti = cfpMEF_Accumulator
      p_totCreditiAbilRLNonUtili = cfpNonUtile
      p_totCreditiCorsi_SAF = cfpSAF
      p_totCrediti_OCC = cfpOCC
      p_totCreditiCarObbl = cfpCarObbl
      p_totCreditiCarNonObbl = cfpCarNonObbl
      p_totCreditiNonCarObbl = cfpNonCarObbl
      p_totCreditiNonCarNonObbl = cfpNonCar
      p_totCreditiNonUtiliObbl = cfpNonUtileObbl
      p_totCreditiNonUtiliNonObbl = cfpNonUtileNonObbl
      p_TotAccrediti = myContEventi
      '
      myGroupedMEFSubjectAccumulator = Nothing

    Catch ex As Exception
      ' Unlike Initializzation, failures here are passed on to the caller instead of being logged.
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Returns True when any subject code of the row is a capped CNDCEC subject for the event year,
  ''' and returns its MEF group code through parMEFSubGroupCode. If several codes match, the last
  ''' one sets the group code.
  ''' </summary>
  Public Overridable Function IsCfpMefWithLimit(ByVal parMyRow As DataRow, ByRef parMEFSubGroupCode As String) As Boolean
    Try
      Dim myRetValue As Boolean = False
      ' The code is cleared first, so a caller never keeps a value from an earlier row when the
      ' result is False.
      parMEFSubGroupCode = String.Empty
      'Se c'è un limite sull'anno della competenza proviamo a vedere se qualche materia appartiene ai gruppi limitati
      If p_CNDCEC_MEF_subject_limit.ContainsKey(CDate(parMyRow("DataEvento")).Year) Then
        Dim myMateria As New Text.StringBuilder
        If Not IsDBNull(parMyRow("CodiceMateria")) AndAlso Not parMyRow("CodiceMateria").ToString.Trim.Equals(String.Empty) Then
          ' Each non-empty column is upper-cased and ends with a comma, so the values join into
          ' one list. For example "a1, b2" and "C3," give "A1, B2,C3,", which splits into A1, B2
          ' and C3 after trimming.
          myMateria.Append(IIf(parMyRow("CodiceMateria").ToString.Trim.EndsWith(","), parMyRow("CodiceMateria").ToString.Trim.ToUpper, parMyRow("CodiceMateria").ToString.Trim.ToUpper & ",").ToString.Trim.ToUpper)
        End If
        If Not IsDBNull(parMyRow("CodiceMateria2")) AndAlso Not parMyRow("CodiceMateria2").ToString.Trim.Equals(String.Empty) Then
          myMateria.Append(IIf(parMyRow("CodiceMateria2").ToString.Trim.EndsWith(","), parMyRow("CodiceMateria2").ToString.Trim.ToUpper, parMyRow("CodiceMateria2").ToString.Trim.ToUpper & ",").ToString.Trim.ToUpper)
        End If
        If Not IsDBNull(parMyRow("CodiceMateria3")) AndAlso Not parMyRow("CodiceMateria3").ToString.Trim.Equals(String.Empty) Then
          myMateria.Append(IIf(parMyRow("CodiceMateria3").ToString.Trim.EndsWith(","), parMyRow("CodiceMateria3").ToString.Trim.ToUpper, parMyRow("CodiceMateria3").ToString.Trim.ToUpper & ",").ToString.Trim.ToUpper)
        End If
        If Not IsDBNull(parMyRow("CodiceMateria4")) AndAlso Not parMyRow("CodiceMateria4").ToString.Trim.Equals(String.Empty) Then
          myMateria.Append(IIf(parMyRow("CodiceMateria4").ToString.Trim.EndsWith(","), parMyRow("CodiceMateria4").ToString.Trim.ToUpper, parMyRow("CodiceMateria4").ToString.Trim.ToUpper & ",").ToString.Trim.ToUpper)
        End If
        If Not IsDBNull(parMyRow("CodiceMateria5")) AndAlso Not parMyRow("CodiceMateria5").ToString.Trim.Equals(String.Empty) Then
          myMateria.Append(IIf(parMyRow("CodiceMateria5").ToString.Trim.EndsWith(","), parMyRow("CodiceMateria5").ToString.Trim.ToUpper, parMyRow("CodiceMateria5").ToString.Trim.ToUpper & ",").ToString.Trim.ToUpper)
        End If
        ' RemoveEmptyEntries drops the empty piece after the trailing comma and any empty pieces
        ' from doubled commas.
        Dim elencoMaterie() As String = myMateria.ToString.Trim.Split(",".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        For Each myMat As String In elencoMaterie
          myMat = myMat.Trim.ToUpper
          If p_CNDCEC_MEF_subject_limit(CDate(parMyRow("DataEvento")).Year).ContainsKey(myMat) Then
            myRetValue = True
            parMEFSubGroupCode = p_CNDCEC_MEF_subject_equivalence(CDate(parMyRow("DataEvento")).Year).Item(myMat)
          End If
        Next
      End If
      Return myRetValue
    Catch ex As Exception
      ' Any error, such as an event date that cannot be converted, is logged and treated as no MEF
      ' cap.
      Log(ex, False, "", True, True)
      parMEFSubGroupCode = String.Empty
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Decides whether a row counts as characterizing (group A); years up to 2024 and after 2024 both
  ''' go through the same group A check.
  ''' </summary>
  Public Function IsCFPAbilitantiCar(ByVal parMyRow As DataRow, ByVal parRefYear As Integer) As Boolean
    Dim aRetValue As Boolean = False
    If parRefYear <= 2024 Then
      aRetValue = CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoA.ToUpper)
    ElseIf parRefYear > 2024 Then
      aRetValue = CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoA.ToUpper)
    End If
    Return aRetValue
  End Function

  ''' <summary>
  ''' Decides whether a row counts as non-characterizing: groups B, C and combined B-and-C in every
  ''' year, plus group D only for years up to 2024. Later group D rows are counted separately in
  ''' ConteggioComplessivoPeriodo.
  ''' </summary>
  Public Function IsCFPAbilitantiNonCar(ByVal parMyRow As DataRow, ByVal parRefYear As Integer) As Boolean
    Dim aRetValue As Boolean = False
    'Gruppi B, C (e D fino al 2024)
    If parRefYear <= 2024 Then
      aRetValue = CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) _
                  Or CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) _
                  Or CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoD.ToUpper) _
                  Or CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoBeC.ToUpper)
    ElseIf parRefYear > 2024 Then
      aRetValue = CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) _
                  Or CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) _
                  Or CheckCFPAbilitanti(parMyRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoBeC.ToUpper)
    End If
    Return aRetValue
  End Function
End Class
