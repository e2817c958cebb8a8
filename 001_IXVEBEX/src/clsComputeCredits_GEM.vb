' Computes a person's credit totals and yearly checks for the GEM rules, reading special-event
' categories and exemptions either from the database or from a shared clsCreditsCache. The
' constructor stores the connection, person, date range and cache before calling Init. The
' counting methods read the Accrediti, PersoneEsenzioni and category-limit data from dsLoadData,
' so those tables must be loaded before they run. ConteggioComplessivoPeriodo fills the p_Tot*
' totals, and ConteggiVerifiche rebuilds p_DatiVerifiche with one entry per year plus one group
' summary. NumCrediti values are stored in tenths and are divided by 10 wherever they are summed.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports IXVEBEX.DataUtils
Imports IXVEBEX.modDataStructures

Public Class clsComputeCredits_GEM
    Inherits clsComputeCredits

    ''' <summary>
    ''' Fields are set before Init so they are already available when it runs. Any exception,
    ''' including one from Init, is logged and not rethrown, so the caller still receives an
    ''' instance.
    ''' </summary>
    Public Sub New(ByVal cTipoOrd As String, ByVal conn As OleDb.OleDbConnection, ByVal IDPersona As Integer, _
                   ByVal dateStart As Date, ByVal dateStop As Date, _
                   Optional ByVal askingForm As Windows.Forms.Form = Nothing, _
                   Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, _
                   Optional ByVal parIDRegolamento As Integer = 0)
        MyBase.New()
        Try

            Category = cTipoOrd
            Me.IDRegolamento = parIDRegolamento
            connection = conn
            Me.askingForm = askingForm
            IDPersonaReport = IDPersona
            Me.p_dateFrom = dateStart
            ' Years are taken once from the dates, e.g. a start of 2019-03-01 gives p_yearFrom
            ' 2019.
            Me.p_yearFrom = Me.p_dateFrom.Year
            Me.p_dateTo = dateStop
            Me.p_yearTo = Me.p_dateTo.Year
            ' Starts empty; ConteggiVerifiche replaces it again with a new Hashtable before
            ' filling it.
            Me.p_DatiVerifiche = New Hashtable
            ' When this is Nothing, the load methods query the database; otherwise they copy from
            ' the cache.
            Me.p_CreditsCache = parCacheCreditsData
            Me.Init()
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try

    End Sub


    ''' <summary>
    ''' Provides the L_EvFormParticolari table (credit values, caps and internal-event flag per
    ''' special-event category). Without a cache it runs the query into dsLoadData through
    ''' daLoadData; with a cache it adds an empty table of that name and lets the cache fill it.
    ''' Errors are logged and swallowed, so the table may be missing or incomplete afterwards.
    ''' </summary>
    Public Overrides Sub LoadDataEvFormParticolari()
        Try

            If IsNothing(p_CreditsCache) Then
                Dim sSelectEvFormParticolari As String

                sSelectEvFormParticolari = _
                    "SELECT L_EvFormParticolari.IDEvFormParticolare, L_EvFormParticolari.Descrizione, " & _
                    "L_EvFormParticolari.NumCrediti, L_EvFormParticolari.MaxCrediti, " & _
                    "L_EvFormParticolari.flgValidoPerEventiInterni " & _
                    "FROM L_EvFormParticolari "

                DataUtils.LoadSchemaAndData(connection, dsLoadData, "L_EvFormParticolari", daLoadData, sSelectEvFormParticolari, "", False, CommandType.Text, Nothing)
            Else
                ' Expects no table of this name in dsLoadData yet, since Tables.Add throws on a
                ' duplicate name and the Catch only logs it.
                dsLoadData.Tables.Add(New DataTable("L_EvFormParticolari"))
                p_CreditsCache.GetEvFormParticolariData(dsLoadData.Tables("L_EvFormParticolari"))

            End If

        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)

        End Try
    End Sub

    ''' <summary>
    ''' Builds the PersoneEsenzioni table in dsLoadData for IDPersonaReport. In the database branch,
    ''' the person's raw exemption rows, ordered by start and end date, are read into a separate
    ''' table, and GetExemptionsCreditsData turns them into the rows of the target table. In the
    ''' cache branch, the cache fills a newly added table instead.
    ''' </summary>
    Public Overrides Sub LoadExemptions()
        Try
            Dim ExemptionSchemaTable As DataTable
            Dim sSelect As String
            'RECUPERO DATASET ESENZIONI 


            If IsNothing(p_CreditsCache) Then
                ExemptionSchemaTable = New DataTable
                sSelect = "SELECT PersoneEsenzioni.IDPersona, PersoneEsenzioni.IDEsenzione, " & _
                        "PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione, " & _
                        "PersoneEsenzioni.AnnoEsenzione, PersoneEsenzioni.NumCreditiEsentati, " & _
                        "PersoneEsenzioni.NumCreditiEsentatiMatObl, " & _
                        "PersoneEsenzioni.NoteEsenzione, " & _
                        "PersoneEsenzioni.DescrizioneEsenzione " & _
                        "FROM PersoneEsenzioni " & _
                        "WHERE (PersoneEsenzioni.IDPersona = " & IDPersonaReport.ToString & ") " & _
                        "ORDER BY PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione"

                DataUtils.LoadSchemaAndData(connection, ExemptionSchemaTable, sSelect, "", False, CommandType.Text, Nothing)

                ' Clearing keeps the existing table and its columns but removes rows from an
                ' earlier call, so repeated loads do not stack duplicates.
                If Not IsNothing(dsLoadData.Tables("PersoneEsenzioni")) Then
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If

                GetExemptionsCreditsData(IDPersonaReport, ExemptionSchemaTable, dsLoadData.Tables("PersoneEsenzioni"))
            Else
                dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                p_CreditsCache.GetExemptionsCreditsData(IDPersonaReport, dsLoadData.Tables("PersoneEsenzioni"))

            End If
        Catch ex As Exception
            ' Logged and not rethrown, as in the other loaders.
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

    Public Overrides Sub LoadCreditsMaster()
    End Sub

    ''' <summary>
    ''' Sums every qualifying Accrediti row into period totals, splits them into certified and
    ''' self-certified credits, and computes the computable total with per-category caps. It also
    ''' adds up exemptions and separately totals cancelled credits.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()
        Try
            ' -1 means no qualifying row has been seen yet; the first qualifying row sets the
            ' current year bucket.
            Dim annoFirst As Integer = -1
            Dim creditiAccreditatiTotali As Double = 0 'valori intermedi, serviranno per i calcoli
            Dim creditiNonFormativiTotali As Double = 0 'valori intermedi, serviranno per i calcoli
            ' VB array bounds give numEvFormParticolari + 1 slots indexed directly by category ID.
            ' Slot 0 is never summed, and an ID above numEvFormParticolari raises
            ' IndexOutOfRangeException.
            Dim creditiFormativiPerForm_part(numEvFormParticolari) As Double
            Dim creditiAccreditatiNonAnnullatiTotali As Double = 0
            Dim contEventiTotali As Double = 0
            Dim cont As Integer

            Array.Clear(creditiFormativiPerForm_part, 0, creditiFormativiPerForm_part.Length)

            ' A row qualifies when it has an event date and an approval date, is neither cancelled
            ' nor disabled, and has NumCrediti above 0. The clauses are joined with And, so all
            ' are evaluated, and each one guards its own DBNull with AndAlso.
            For Each newRow As DataRow In dsLoadData.Tables("Accrediti").Rows
                'se non è annullato, non è proposto futuro e numero crediti >= 0 (anche negativo?)
                'e ha dataApprovazione (ossia è proposto Passato può ancora non essere approvato e non deve essere computato
                If Not (IsDBNull(newRow("DataEvento"))) _
                    And (Not (IsDBNull(newRow("flgAnnullato"))) AndAlso CBool(newRow("flgAnnullato")) = False) _
                    And (Not (IsDBNull(newRow("flgDisabilitato"))) AndAlso CBool(newRow("flgDisabilitato")) = False) _
                    And (Not (IsDBNull(newRow("NumCrediti"))) AndAlso (CInt(newRow("NumCrediti")) > 0)) _
                    And (Not (IsDBNull(newRow("DataApprovazione")))) Then

                    If annoFirst = -1 Then
                        annoFirst = CDate(newRow("DataEvento")).Year
                    End If

                    ' Tenths to credits, e.g. NumCrediti 25 adds 2.5. Every qualifying row counts
                    ' here, whatever its category or cap.
                    Me.p_TotCreditiPeriodo += CInt(newRow("NumCrediti")) / 10
                    'calcolo crediti valutabili ai fini delle verifiche
                    'per evento form_part`: in questo caso il limite è in GetLimiteCreditiEvFormParticolari(Cont).
                    'creditiFormativiPerForm_part(Cont) è l'accumulatore dei crediti`
                    'che sono stati formativi per evento form_part(Cont)
                    If Not IsDBNull(newRow("IDEvFormParticolare")) AndAlso CInt(newRow("IDEvFormParticolare")) > 0 Then
                        ' A change of year closes the bucket: capped category sums and uncapped
                        ' other credits go into p_TotCreditiComputabili. The check runs only on
                        ' category rows, and caps apply per run of consecutive rows sharing a
                        ' year, so they act as yearly caps when Accrediti is ordered by
                        ' DataEvento.
                        If CDate(newRow("DataEvento")).Year <> annoFirst Then
                            For cont = 1 To creditiFormativiPerForm_part.Length - 1
                                ' Each category contributes at most its limit, e.g. rows of 40 and
                                ' 30 tenths in a category limited to 5 give 7, capped to 5.
                                creditiAccreditatiTotali += CDbl(IIf(creditiFormativiPerForm_part(cont) > GetLimiteCreditiEvFormParticolari(cont), _
                                                            GetLimiteCreditiEvFormParticolari(cont), _
                                                            creditiFormativiPerForm_part(cont)))
                            Next
                            p_TotCreditiComputabili += creditiAccreditatiTotali + creditiNonFormativiTotali

                            creditiAccreditatiTotali = 0
                            creditiNonFormativiTotali = 0

                            Array.Clear(creditiFormativiPerForm_part, 0, creditiFormativiPerForm_part.Length)

                            annoFirst = CDate(newRow("DataEvento")).Year
                        End If
                        ' The category ID itself is the array index.
                        creditiFormativiPerForm_part(CInt(newRow("IDEvFormParticolare"))) += CInt(newRow("NumCrediti")) / 10
                    End If

                    ' Rows without a category go uncapped into the other-credit sum. A negative ID
                    ' matches neither this branch nor the category branch.
                    If IsDBNull(newRow("IDEvFormParticolare")) OrElse CInt(newRow("IDEvFormParticolare")) = 0 Then
                        creditiNonFormativiTotali += CInt(newRow("NumCrediti")) / 10
                    End If

                    ' flgAutocertificato splits each qualifying row into exactly one of the
                    ' certified or self-certified totals.
                    If Not CBool(newRow("flgAutocertificato")) Then
                        Me.p_TotCreditiCertificati += CInt(newRow("NumCrediti")) / 10

                    End If

                    If CBool(newRow("flgAutocertificato")) Then
                        Me.p_TotCreditiAutocertificati += CInt(newRow("NumCrediti")) / 10
                    End If

                    ' ContEventi values are summed and later stored in p_TotAccrediti.
                    contEventiTotali += CInt(newRow("ContEventi")) 'PER IL MOMENTO NON CONSIDERO I CREDITI ENTRO I 10 CHE VERRANNO DIVISI PER IL NUMERO DEI CREDIDI

                End If

            Next

            ' Flushes the last open year bucket, which the year-change branch never closes. E.g.
            ' category sums of 3 and 8 with limits 5 and 5 add 3 + 5 = 8.
            For cont = 1 To creditiFormativiPerForm_part.Length - 1
                creditiAccreditatiTotali += CDbl(IIf(creditiFormativiPerForm_part(cont) > GetLimiteCreditiEvFormParticolari(cont), _
                                            GetLimiteCreditiEvFormParticolari(cont), _
                                            creditiFormativiPerForm_part(cont)))
            Next

            'TOT CREDITI finale "standard" può assorbire le somme accumulate, che valgono su tutti anni,
            'dopo che sed'è cambiato anno, ciò può accadere più volte durante il loop
            Me.p_TotCreditiComputabili += creditiAccreditatiTotali + creditiNonFormativiTotali

            'conteggio crediti esentati
            For Each newRow As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                'Selezionare l'esenzione solo se NON E' stato messo il flag di CALCOLO
                If Not CBool(newRow("FlgCalc")) Then
                    ' When FlgCalc is set, the computed CFPCalc replaces the stored
                    ' NumCreditiEsentati; nulls count as 0. FlgCalc and CFPCalc are not in the
                    ' exemption SELECT, so they come from the table built by
                    ' GetExemptionsCreditsData or by the cache.
                    p_TotCreditiEsentati += VELVOVOVarie.NullToDouble(newRow("NumCreditiEsentati"), 0)
                Else
                    p_TotCreditiEsentati += VELVOVOVarie.NullToDouble(newRow("CFPCalc"), 0)
                End If
            Next

            'conteggio crediti annullati
            Dim creditiAnnullati As Double = 0
            ' Same filter as the main loop, except that it requires flgAnnullato to be true. These
            ' cancelled rows are excluded from every total above.
            For Each newRow As DataRow In dsLoadData.Tables("Accrediti").Rows
                'se è annullato, non è proposto futuro e numero crediti >= 0 (anche negativo?)
                'e ha dataApprovazione (ossia è proposto Passato può ancora non essere approvato e non deve essere computato
                If Not (IsDBNull(newRow("DataEvento"))) _
                    And (Not (IsDBNull(newRow("flgAnnullato"))) AndAlso CBool(newRow("flgAnnullato"))) _
                    And (Not (IsDBNull(newRow("flgDisabilitato"))) AndAlso CBool(newRow("flgDisabilitato")) = False) _
                    And (Not (IsDBNull(newRow("NumCrediti"))) AndAlso (CInt(newRow("NumCrediti")) > 0)) _
                    And (Not (IsDBNull(newRow("DataApprovazione")))) Then

                    creditiAnnullati += CDbl(newRow("NumCrediti")) / 10

                End If

            Next

            ' These two fields are assigned outright, whereas the other p_Tot* fields are added to
            ' with +=, so those keep adding onto whatever they held before this call.
            p_TotCreditiAnnullati = creditiAnnullati
            p_TotAccrediti = contEventiTotali

        Catch ex As Exception
            ' Unlike the loaders, counting errors are rethrown to the caller.
            Throw


        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds p_DatiVerifiche with one entry per single-year constraint of the group, keyed by
    ''' period name, plus a summary entry keyed by the group description. Each year compares its
    ''' exemptions and approved credits with that year's minimum. The summary compares the totals
    ''' with a minimum scaled by the starting year.
    ''' </summary>
    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)
        ' Although the parameter is optional, its default of -1 is rejected here, before the Try.
        If myFirstYear < 0 Then
            Throw New Exception("ConteggiVerifiche_GEM: Il parametro myFirstYear deve contenere il valore di un anno valido.")
        End If

        Try
            Dim creditiAccreditatiTotali As Double = 0
            Dim creditiFormativiPerForm_part(numEvFormParticolari) As Double
            Dim conteggioCreditiTotali As Double
            Dim conteggioCreditiCFP As Double
            Dim conteggioCFPEventiFormParticolari As Double
            Dim conteggioCreditiAutocertificati As Double
            Dim conteggioCreditiEsentati As Double = 0
            Dim conteggioCreditiMancanti As Double = 0
            Dim conteggioCreditiObbligatoriMancanti As Double = 0
            Dim totCreditiTotali As Double
            Dim totCreditiComputabili As Double
            Dim totCreditiCertificati As Double
            Dim totCreditiAutocertificati As Double
            Dim totCreditiEsentati As Double
            Dim cont As Integer
            Dim n1 As Integer
            Dim DatiEcVerifiche As DatiEcVerificheStruct
            Dim flgVerificaComplessivaOK As Boolean
            Dim countPeriod As Integer

            Dim anno As Integer
            ' The group's vincoliSingoloAnno collection decides how many years are checked.
            Dim vincoliGruppo As New clsVincoliGruppoPeriodi(connection, IDVingoloGruppoAnni)
            Dim numMinCreditiSingoloAnno As Double

            ' The group minimum is scaled by k/5 when myFirstYear plus gapPeriod_GEM equals 2009 +
            ' k, for k from 1 to 4, e.g. NumMinCrediti 150 at 2011 gives 60. Any other sum keeps
            ' the full 150. This value is used only for the summary entry.
            If (myFirstYear + VELVOVOConstants.gapPeriod_GEM = 2010) Then
                numMinCreditiSingoloAnno = vincoliGruppo.NumMinCrediti / 5
            ElseIf (myFirstYear + VELVOVOConstants.gapPeriod_GEM = 2011) Then
                numMinCreditiSingoloAnno = vincoliGruppo.NumMinCrediti / 5 * 2
            ElseIf (myFirstYear + VELVOVOConstants.gapPeriod_GEM = 2012) Then
                numMinCreditiSingoloAnno = vincoliGruppo.NumMinCrediti / 5 * 3
            ElseIf (myFirstYear + VELVOVOConstants.gapPeriod_GEM = 2013) Then
                numMinCreditiSingoloAnno = vincoliGruppo.NumMinCrediti / 5 * 4
            Else
                numMinCreditiSingoloAnno = vincoliGruppo.NumMinCrediti
            End If


            ' Stays True until any year or the group summary fails.
            flgVerificaComplessivaOK = True

            p_DatiVerifiche = Nothing
            p_DatiVerifiche = New Hashtable

            DatiEcVerifiche = New DatiEcVerificheStruct
            DatiEcVerifiche.CleanData()

            ' anno advances by one per constraint entry, so the nth entry is matched with year
            ' myFirstYear + n - 1.
            anno = myFirstYear 'Inizializzazione anno

            conteggioCreditiTotali = 0
            conteggioCFPEventiFormParticolari = 0
            Array.Clear(creditiFormativiPerForm_part, 0, numEvFormParticolari + 1)
            creditiAccreditatiTotali = 0
            conteggioCreditiCFP = 0
            conteggioCreditiAutocertificati = 0
            conteggioCreditiEsentati = 0
            conteggioCreditiMancanti = 0
            totCreditiTotali = 0
            totCreditiComputabili = 0
            totCreditiCertificati = 0
            totCreditiAutocertificati = 0
            totCreditiEsentati = 0
            conteggioCreditiObbligatoriMancanti = 0

            countPeriod = 0

            For Each vincoloSingoloAnno As clsVincoliPeriodo In vincoliGruppo.vincoliSingoloAnno
                n1 = 0
                ' Exempt credits for this year alone, since the counter is reset at the end of
                ' each iteration.
                conteggioCreditiEsentati += Me.GetCreditiEsentatiPerAnno(anno) 'chiamata a funzione che ritorna crediti annuali esentati  nell'anno

                ' Scans every Accrediti row for each year and skips rows from other years.
                While n1 <= dsLoadData.Tables("Accrediti").Rows.Count - 1
                    If CDate(Me.dsLoadData.Tables("Accrediti").Rows(n1)("DataEvento")).Year = anno Then

                        If DatiEcVerifiche.Periodo = vbNullString Then
                            ' The period name is taken from the first row in the year and uses the
                            ' same index as the hashtable key below.
                            DatiEcVerifiche.Periodo = VELVOVOConstants.nomiAnniVerificheCFP_GEM(countPeriod)
                        End If

                        'se non è annullato, non è proposto futuro e numero crediti >= 0 (anche negativo?)
                        'e ha dataApprovazione (ossia è proposto Passato può ancora non essere approvato e non deve essere computato
                        If Not (IsDBNull(Me.dsLoadData.Tables("Accrediti").Rows(n1)("DataEvento"))) _
                            And (Not (IsDBNull(Me.dsLoadData.Tables("Accrediti").Rows(n1)("flgAnnullato"))) AndAlso CBool(Me.dsLoadData.Tables("Accrediti").Rows(n1)("flgAnnullato")) = False) _
                            And (Not (IsDBNull(Me.dsLoadData.Tables("Accrediti").Rows(n1)("flgDisabilitato"))) AndAlso CBool(Me.dsLoadData.Tables("Accrediti").Rows(n1)("flgDisabilitato")) = False) _
                            And (Not (IsDBNull(Me.dsLoadData.Tables("Accrediti").Rows(n1)("NumCrediti"))) AndAlso (CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("NumCrediti")) > 0)) _
                            And (Not (IsDBNull(Me.dsLoadData.Tables("Accrediti").Rows(n1)("DataApprovazione")))) Then

                            ' Tenths to credits, with the same qualifying filter as
                            ' ConteggioComplessivoPeriodo.
                            conteggioCreditiTotali += CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("NumCrediti")) / 10

                            'calcolo crediti valutabili ai fini delle verifiche
                            'per evento form_part`: creditiFormativiPerForm_part(Cont) è l'accumulatore dei crediti`
                            'che sono stati formativi per evento form_part(Cont)
                            If Not IsDBNull(Me.dsLoadData.Tables("Accrediti").Rows(n1)("IDEvFormParticolare")) AndAlso CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("IDEvFormParticolare")) > 0 Then
                                ' No category cap is applied here, unlike in
                                ' ConteggioComplessivoPeriodo.
                                creditiFormativiPerForm_part(CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("IDEvFormParticolare"))) += CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("NumCrediti")) / 10
                            End If

                            If IsDBNull(Me.dsLoadData.Tables("Accrediti").Rows(n1)("IDEvFormParticolare")) OrElse CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("IDEvFormParticolare")) = 0 Then
                                ' Despite its name, this counter sums rows without a category.
                                ' Together with the category sums it covers every qualifying row
                                ' except those with a negative ID.
                                conteggioCFPEventiFormParticolari += CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("NumCrediti")) / 10
                            End If

                            If Not CBool(Me.dsLoadData.Tables("Accrediti").Rows(n1)("flgAutocertificato")) Then
                                conteggioCreditiCFP += CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("NumCrediti")) / 10
                            End If

                            If CBool(Me.dsLoadData.Tables("Accrediti").Rows(n1)("flgAutocertificato")) Then
                                conteggioCreditiAutocertificati += CInt(Me.dsLoadData.Tables("Accrediti").Rows(n1)("NumCrediti")) / 10
                            End If

                        End If
                    End If
                    n1 += 1
                End While

                For cont = 1 To creditiFormativiPerForm_part.Length - 1
                    creditiAccreditatiTotali += creditiFormativiPerForm_part(cont)
                Next

                ' Year totals are added to the group totals before the per-year counters are
                ' reset.
                totCreditiTotali += conteggioCreditiTotali
                totCreditiEsentati += conteggioCreditiEsentati
                totCreditiComputabili += creditiAccreditatiTotali + conteggioCFPEventiFormParticolari
                totCreditiCertificati += conteggioCreditiCFP
                totCreditiAutocertificati += conteggioCreditiAutocertificati

                ' Constraints are looked up by position as "1", "2", …, so countPeriod 0 reads key
                ' "1".
                DatiEcVerifiche.CreditiMinimiDaRegolamento = CType(vincoliGruppo.vincoliSingoloAnno((countPeriod + 1).ToString), clsVincoliPeriodo).NumMinCrediti
                DatiEcVerifiche.ConteggioCreditiTotali = conteggioCreditiTotali
                If conteggioCreditiEsentati > 0 Then
                    DatiEcVerifiche.DescEsentato = "Si"
                    DatiEcVerifiche.ConteggioCreditiEsentati = conteggioCreditiEsentati
                End If
                DatiEcVerifiche.ConteggioCreditiComputabili = creditiAccreditatiTotali + conteggioCFPEventiFormParticolari
                DatiEcVerifiche.ConteggioCreditiCertificati = conteggioCreditiCFP
                DatiEcVerifiche.ConteggioCreditiAutocertificati = conteggioCreditiAutocertificati

                ' If the exemptions alone reach the year's minimum, all three flags pass without
                ' looking at earned credits.
                If conteggioCreditiEsentati >= CType(vincoliGruppo.vincoliSingoloAnno((countPeriod + 1).ToString), clsVincoliPeriodo).NumMinCrediti Then
                    DatiEcVerifiche.flgCreditiComputabiliOk = True
                    DatiEcVerifiche.flgCreditiObbligatoriOk = True

                    DatiEcVerifiche.flgPeriodoOk = True
                Else

                    'verifica credititi computabili
                    If anno = 2006 Or anno = 2007 Or anno = 2008 Or anno = 2009 Then
                        DatiEcVerifiche.flgCreditiComputabiliOk = True
                    Else
                        ' E.g. minimum 50, exempt 10 and computable 30 give 40, which is short by
                        ' 10.
                        If conteggioCreditiEsentati + creditiAccreditatiTotali + conteggioCFPEventiFormParticolari >= CType(vincoliGruppo.vincoliSingoloAnno((countPeriod + 1).ToString), clsVincoliPeriodo).NumMinCrediti Then
                            DatiEcVerifiche.flgCreditiComputabiliOk = True
                        Else
                            conteggioCreditiMancanti += CType(vincoliGruppo.vincoliSingoloAnno((countPeriod + 1).ToString), clsVincoliPeriodo).NumMinCrediti - _
                                (conteggioCreditiEsentati + creditiAccreditatiTotali + conteggioCFPEventiFormParticolari)
                        End If

                    End If

                    ' In this class, obligatory credits never fail a year.
                    DatiEcVerifiche.flgCreditiObbligatoriOk = True

                    'verifica totale
                    If DatiEcVerifiche.flgCreditiComputabiliOk And DatiEcVerifiche.flgCreditiObbligatoriOk Then
                        DatiEcVerifiche.flgPeriodoOk = True
                    Else
                        ' A single failing year makes the overall result fail.
                        flgVerificaComplessivaOK = False
                        DatiEcVerifiche.flgPeriodoOk = False

                    End If

                End If
                DatiEcVerifiche.ConteggioCreditiMancanti = conteggioCreditiMancanti

                ' Resets every per-year counter so the next year starts from zero.
                conteggioCreditiTotali = 0
                conteggioCFPEventiFormParticolari = 0
                Array.Clear(creditiFormativiPerForm_part, 0, numEvFormParticolari + 1)
                creditiAccreditatiTotali = 0
                conteggioCreditiCFP = 0
                conteggioCreditiAutocertificati = 0
                conteggioCreditiEsentati = 0
                conteggioCreditiMancanti = 0

                ' Hashtable.Add throws ArgumentException if two periods share a name.
                p_DatiVerifiche.Add(VELVOVOConstants.nomiAnniVerificheCFP_GEM(countPeriod), DatiEcVerifiche)

                DatiEcVerifiche.CleanData()

                anno = anno + 1 'incremento dell'anno
                countPeriod += 1
            Next

            DatiEcVerifiche.CleanData()
            ' The summary uses the scaled group minimum, not the sum of the yearly minimums.
            DatiEcVerifiche.CreditiMinimiDaRegolamento = numMinCreditiSingoloAnno
            DatiEcVerifiche.Periodo = vincoliGruppo.Descrizione
            DatiEcVerifiche.ConteggioCreditiTotali = totCreditiTotali
            DatiEcVerifiche.ConteggioCreditiEsentati = totCreditiEsentati
            DatiEcVerifiche.ConteggioCreditiComputabili = totCreditiComputabili
            DatiEcVerifiche.ConteggioCreditiCertificati = totCreditiCertificati
            DatiEcVerifiche.ConteggioCreditiAutocertificati = totCreditiAutocertificati


            ' E.g. scaled minimum 60 with 5 exempt and 50 computable gives 55, a shortfall of 5.
            If totCreditiEsentati + totCreditiComputabili >= numMinCreditiSingoloAnno Then
                DatiEcVerifiche.flgCreditiComputabiliOk = True
            Else
                conteggioCreditiObbligatoriMancanti += numMinCreditiSingoloAnno - (totCreditiEsentati + totCreditiComputabili)
            End If
            DatiEcVerifiche.flgCreditiObbligatoriOk = True
            'verifica totale
            If DatiEcVerifiche.flgCreditiComputabiliOk And DatiEcVerifiche.flgCreditiObbligatoriOk Then
                DatiEcVerifiche.flgPeriodoOk = True
            Else
                flgVerificaComplessivaOK = False
            End If

            'Vincolo sul GRUPPO
            If flgVerificaComplessivaOK = True Then DatiEcVerifiche.flgVerificaComplessivaOk = True
            ' Reports only the summary-level shortfall, not the sum of the yearly shortfalls.
            DatiEcVerifiche.ConteggioCreditiMancanti = conteggioCreditiObbligatoriMancanti

            ' The group description must differ from every year name, or Add throws.
            p_DatiVerifiche.Add(vincoliGruppo.Descrizione, DatiEcVerifiche)

            DatiEcVerifiche.CleanData()

        Catch ex As Exception
            Throw


        End Try

    End Sub


End Class
