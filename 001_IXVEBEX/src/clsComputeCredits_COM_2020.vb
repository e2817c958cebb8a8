' Extends the 2016 credit computation with a per-period split of accreditation credits and a
' relaxed verification for one constraint group. ConteggioComplessivoPeriodo runs the base count,
' then walks the Accrediti table and sums credits into six buckets. The buckets depend on whether
' the row carries specific credits and on which subject group it matches, and the six read-only
' properties expose these sums. ConteggiVerifiche runs the base checks and, for constraint group
' 10, marks every single year as satisfied and takes the overall outcome from the period flag
' alone. dataForMEFSubjStruct is a separate accumulator of credit sums that can be reset and added
' together.
Imports System.Data.OleDb

Public Class clsComputeCredits_COM_2020
    Inherits clsComputeCredits_COM_2016

    ''' <summary>
    ''' In this class these totals are assigned only at the end of ConteggioComplessivoPeriodo, so
    ''' they read 0 until that method completes and keep their previous values if it throws.
    ''' </summary>
    Protected p_totCreditiCarObbl As Double
    Protected p_totCreditiCarNonObbl As Double
    Protected p_totCreditiNonCarObbl As Double
    Protected p_totCreditiNonCarNonObbl As Double
    Protected p_totCreditiNonUtiliObbl As Double
    Protected p_totCreditiNonUtiliNonObbl As Double

    ''' <summary>
    ''' The six properties are read-only views of those totals, so ConteggioComplessivoPeriodo must
    ''' run before they hold computed values.
    ''' </summary>
    ReadOnly Property totCreditiCarObbl As Double
        Get
            totCreditiCarObbl = p_totCreditiCarObbl
        End Get
    End Property

    ReadOnly Property totCreditiCarNonObbl As Double
        Get
            totCreditiCarNonObbl = p_totCreditiCarNonObbl
        End Get
    End Property

    ReadOnly Property totCreditiNonCarObbl As Double
        Get
            totCreditiNonCarObbl = p_totCreditiNonCarObbl
        End Get
    End Property

    ReadOnly Property totCreditiNonCarNonObbl As Double
        Get
            totCreditiNonCarNonObbl = p_totCreditiNonCarNonObbl
        End Get
    End Property

    ReadOnly Property totCreditiNonUtiliObbl As Double
        Get
            totCreditiNonUtiliObbl = p_totCreditiNonUtiliObbl
        End Get
    End Property

    ReadOnly Property totCreditiNonUtiliNonObbl As Double
        Get
            totCreditiNonUtiliNonObbl = p_totCreditiNonUtiliNonObbl
        End Get
    End Property


    Public Sub New(ByVal cTipoOrd As String, ByVal conn As OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date,
                   Optional ByVal askingForm As Form = Nothing, Optional parCacheCreditsData As clsCreditsCache = Nothing, Optional parIDRegolamento As Integer = 0)
        ' All setup is passed to the 2016 base class, and this class adds no construction state of
        ' its own.
        MyBase.New(cTipoOrd, conn, IDPersona, dateStart, dateStop, askingForm, parCacheCreditsData, parIDRegolamento)
    End Sub

    ''' <summary>
    ''' Adds the six-way split of credits on top of the base count, reading rows of the Accrediti
    ''' table in dsLoadData.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()
        MyBase.ConteggioComplessivoPeriodo()
        Try
            'Leggo tutti gli accrediti effettivamente da conteggiare
            Dim oriYear As Integer = -1
            Dim checkCar As Boolean
            Dim checkNonCar As Boolean

            Dim cumCreditiGruppoACar As Double = 0
            Dim cumCreditiGruppoANonCar As Double = 0
            Dim cumCreditiGruppoBCar As Double = 0
            Dim cumCreditiGruppoBNonCar As Double = 0
            Dim cumCreditiNONUtiliObbl As Double = 0
            Dim cumCreditiNONUtiliNONObbl As Double = 0

            For Each dRow As DataRow In dsLoadData.Tables("Accrediti").Rows
                ' A row counts only if it has an event date, a number of credits and an approval
                ' date, and its cancelled and disabled flags are both present and false; a null
                ' flag excludes the row just as a true one does.
                If Not IsDBNull(dRow("DataEvento")) And
                                    (Not IsDBNull(dRow("flgAnnullato")) AndAlso Not CBool(dRow("flgAnnullato"))) And
                                    (Not IsDBNull(dRow("flgDisabilitato")) AndAlso Not CBool(dRow("flgDisabilitato"))) _
                                    And Not IsDBNull(dRow("NumCrediti")) And Not IsDBNull(dRow("DataApprovazione")) Then
                    'Prendo in carico il primo anno dal primo accredito
                    If oriYear = -1 Then
                        oriYear = CDate(dRow("DataEvento")).Year
                    End If
                    checkCar = False
                    checkNonCar = False
                    ' flgCreditiSpecifici picks the bucket family: true feeds the totals ending in
                    ' Obbl, and false feeds those ending in NonObbl.
                    If dRow("flgCreditiSpecifici") Then
                        ' The group tests are independent, so a row matching several codes is
                        ' added once per match. For example, NumCrediti 30 matching both A and B
                        ' adds 3 to the group A sum and 3 to the B sum. NumCrediti is divided by
                        ' 10, so a stored 25 becomes 2.5, and rows where IsRiportoSAF is true add
                        ' to no bucket at all.
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoA.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            cumCreditiGruppoACar += CDbl(dRow("NumCrediti")) / 10
                            checkCar = True
                        End If
                        ' Groups B, C and the combined B-and-C code all add into one sum, which is
                        ' later exposed as totCreditiNonCarObbl.
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            checkNonCar = True
                            cumCreditiGruppoBCar += CDbl(dRow("NumCrediti")) / 10
                        End If
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            checkNonCar = True
                            cumCreditiGruppoBCar += CDbl(dRow("NumCrediti")) / 10
                        End If
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoBeC.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            checkNonCar = True
                            cumCreditiGruppoBCar += CDbl(dRow("NumCrediti")) / 10
                        End If
                        ' A row that is not a SAF carry-over and matched none of the four codes
                        ' counts as not usable.
                        If Not checkCar And Not checkNonCar AndAlso Not IsRiportoSAF(dRow) Then
                            cumCreditiNONUtiliObbl += CDbl(dRow("NumCrediti")) / 10
                        End If
                    Else
                        ' These are the same four tests as above, but feeding the non-specific
                        ' sums: group A goes to totCreditiCarNonObbl, and groups B, C and B-and-C
                        ' go to totCreditiNonCarNonObbl.
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoA.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            checkCar = True
                            cumCreditiGruppoANonCar += CDbl(dRow("NumCrediti")) / 10
                        End If
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            checkNonCar = True
                            cumCreditiGruppoBNonCar += CDbl(dRow("NumCrediti")) / 10
                        End If
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            checkNonCar = True
                            cumCreditiGruppoBNonCar += CDbl(dRow("NumCrediti")) / 10
                        End If
                        If CheckCFPAbilitanti(dRow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoBeC.ToUpper) AndAlso Not IsRiportoSAF(dRow) Then
                            checkNonCar = True
                            cumCreditiGruppoBNonCar += CDbl(dRow("NumCrediti")) / 10
                        End If
                        If Not checkCar And Not checkNonCar AndAlso Not IsRiportoSAF(dRow) Then
                            cumCreditiNONUtiliNONObbl += CDbl(dRow("NumCrediti")) / 10
                        End If
                    End If
                End If
            Next

            ' The totals are published only after the whole loop, so a failure partway through
            ' leaves the earlier values in place.
            p_totCreditiCarObbl = cumCreditiGruppoACar
            p_totCreditiCarNonObbl = cumCreditiGruppoANonCar
            p_totCreditiNonCarObbl = cumCreditiGruppoBCar
            p_totCreditiNonCarNonObbl = cumCreditiGruppoBNonCar
            p_totCreditiNonUtiliObbl = cumCreditiNONUtiliObbl
            p_totCreditiNonUtiliNonObbl = cumCreditiNONUtiliNONObbl

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs the base verification, then for constraint group 10 overrides the per-year results so
    ''' that no single year reports missing credits.
    ''' </summary>
    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)
        ' This stays True throughout, so the overall flag computed below always equals
        ' flgPeriodoOk of the group entry.
        Dim saves_flgCreditiComputabiliOk As Boolean = True
        MyBase.ConteggiVerifiche(myFirstYear)

        If IDVingoloGruppoAnni = 10 Then
            Dim oVincoloTriennio As New clsVincoliGruppoPeriodi(Me.connection, Me.IDVingoloGruppoAnni)
            ' Each single-year entry of p_DatiVerifiche, keyed by the year as text, is read,
            ' forced to pass with zero missing credits, and assigned back to the same key.
            For Each mySubVincolo As clsVincoliPeriodo In oVincoloTriennio.vincoliSingoloAnno
                Dim AnnoSel As DatiEcVerificheStruct

                AnnoSel = New DatiEcVerificheStruct

                AnnoSel = p_DatiVerifiche(mySubVincolo.Anno.ToString)

                AnnoSel.flgCreditiComputabiliOk = True
                AnnoSel.ConteggioCreditiMancanti = 0
                AnnoSel.flgCreditiObbligatoriOk = True
                AnnoSel.ConteggioCreditiMancantiSpecifici = 0
                AnnoSel.flgPeriodoOk = True

                p_DatiVerifiche(mySubVincolo.Anno.ToString) = AnnoSel
            Next

            Dim AnnoSel1 As DatiEcVerificheStruct

            AnnoSel1 = New DatiEcVerificheStruct

            ' The group's own entry is keyed by its Descrizione rather than by a year. If
            ' flgPeriodoOk is False, flgVerificaComplessivaOk becomes False, and if it is True,
            ' the flag becomes True.
            AnnoSel1 = p_DatiVerifiche(oVincoloTriennio.Descrizione)
            AnnoSel1.flgVerificaComplessivaOk = AnnoSel1.flgPeriodoOk And saves_flgCreditiComputabiliOk

            p_DatiVerifiche(oVincoloTriennio.Descrizione) = AnnoSel1

        End If

    End Sub

End Class




''' <summary>
''' Holds five running CFP sums: Clean sets them back to zero, and IncrementCfp folds another
''' instance into them.
''' </summary>
Public Class dataForMEFSubjStruct

    Public sumCfpGroupB As Double
    Public sumCfpGroupC As Double

    Public sumCfpNonCar As Double
    Public sumCfpNonCarObl As Double
    Public sumCfp As Double

    Public Sub New()
    End Sub

    Public Sub Clean()
        sumCfpGroupB = 0
        sumCfpGroupC = 0

        sumCfpNonCar = 0
        sumCfpNonCarObl = 0
        sumCfp = 0
    End Sub

    ''' <summary>
    ''' Adds each of the five sums of the argument to this instance, field by field, and leaves the
    ''' argument unchanged. A Nothing argument raises NullReferenceException, and passing the
    ''' instance itself doubles every sum.
    ''' </summary>
    Public Sub IncrementCfp(pardataForMEFSubjStruct As dataForMEFSubjStruct)
        sumCfpGroupB += pardataForMEFSubjStruct.sumCfpGroupB
        sumCfpGroupC += pardataForMEFSubjStruct.sumCfpGroupC

        sumCfpNonCar += pardataForMEFSubjStruct.sumCfpNonCar
        sumCfpNonCarObl += pardataForMEFSubjStruct.sumCfpNonCarObl
        sumCfp += pardataForMEFSubjStruct.sumCfp
    End Sub
End Class
