' Computes credit totals for one person over a date range and checks them against minimum credit
' counts. The constructor stores the person, the date range, the connection and an optional
' clsCreditsCache, then calls Init. Each Load method fills a named table in dsLoadData, either
' from a query on the connection or, when a cache was passed, from that cache.
' ConteggioComplessivoPeriodo sums the Accrediti and PersoneEsenzioni tables into the inherited
' period totals. ConteggiVerifiche checks each year of a constraint group, and then the group as a
' whole, storing one result per year and a summary in p_DatiVerifiche.
Option Compare Text

Public Class clsComputeCredits_COM
    Inherits clsComputeCredits

    ''' <summary>
    ''' Set only at the end of ConteggioComplessivoPeriodo, so it reads zero until that method has
    ''' run.
    ''' </summary>
    Protected p_totCreditiGradRevCont As Double
    Public ReadOnly Property TotCreditiGradRevCont() As Double
        Get
            Return p_totCreditiGradRevCont
        End Get
    End Property
    ''' <summary>
    ''' Any exception is logged and swallowed, so a failed construction still returns an object,
    ''' possibly with only some fields set. Init is called only after every field is assigned, so it
    ''' sees the values passed here.
    ''' </summary>
    Public Sub New(ByVal cTipoOrd As String, ByVal conn As OleDb.OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As DateTime, ByVal dateStop As DateTime, Optional ByVal askingForm As Form = Nothing, Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, Optional ByVal parIDRegolamento As Integer = 0)
        Try
            Category = cTipoOrd
            IDRegolamento = parIDRegolamento

            connection = conn
            Me.askingForm = askingForm
            IDPersonaReport = IDPersona
            p_dateFrom = dateStart
            ' Only the year is kept for the year-based checks. For example, a start date of 15
            ' March 2010 gives p_yearFrom 2010.
            p_yearFrom = p_dateFrom.Year
            p_dateTo = dateStop
            p_yearTo = p_dateTo.Year
            p_DatiVerifiche = New Hashtable
            ' A Nothing cache makes every Load method read from the database. A non-Nothing cache
            ' makes them fill their tables from the cache instead.
            p_CreditsCache = parCacheCreditsData
            Init()
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the L_EvFormParticolari table with each IDEvFormParticolare and its credit columns.
    ''' Errors are logged and not rethrown.
    ''' </summary>
    Public Overrides Sub LoadDataEvFormParticolari()
        Try
            If IsNothing(p_CreditsCache) = True Then
                Dim stmt As String = "SELECT L_EvFormParticolari.IDEvFormParticolare, L_EvFormParticolari.Descrizione, L_EvFormParticolari.NumCrediti, L_EvFormParticolari.MaxCrediti, L_EvFormParticolari.flgValidoPerEventiInterni FROM L_EvFormParticolari "
                DataUtils.LoadSchemaAndData(connection, dsLoadData, "L_EvFormParticolari", daLoadData, stmt, "", False, CommandType.Text, Nothing)
            Else
                ' DataTableCollection.Add throws if a table with this name is already in the
                ' dataset. The error is then logged, so this branch expects the table to be
                ' absent.
                dsLoadData.Tables.Add(New DataTable("L_EvFormParticolari"))
                p_CreditsCache.GetEvFormParticolariData(dsLoadData.Tables("L_EvFormParticolari"))
            End If
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the person's exemptions into PersoneEsenzioni. Errors are logged and not rethrown.
    ''' </summary>
    Public Overrides Sub LoadExemptions()
        Try
            If IsNothing(p_CreditsCache) = True Then
                Dim dataTableEsenzioni As New DataTable
                ' The raw rows go into a local table first. GetExemptionsCreditsData then turns
                ' them into the rows of PersoneEsenzioni, ordered by the exemption start and end
                ' dates.
                Dim stmt As String = "SELECT PersoneEsenzioni.IDPersona, PersoneEsenzioni.IDEsenzione, PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione, PersoneEsenzioni.AnnoEsenzione, PersoneEsenzioni.NumCreditiEsentati, PersoneEsenzioni.NumCreditiEsentatiMatObl, PersoneEsenzioni.NoteEsenzione, PersoneEsenzioni.DescrizioneEsenzione FROM PersoneEsenzioni WHERE (PersoneEsenzioni.IDPersona = " & IDPersonaReport.ToString & ") ORDER BY PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione"
                DataUtils.LoadSchemaAndData(connection, dataTableEsenzioni, stmt, "", False, CommandType.Text, Nothing)
                ' Clearing an existing table, rather than adding a new one, lets this path run
                ' again without a duplicate-name error. The cache branch below always adds and has
                ' no such guard.
                If IsNothing(dsLoadData.Tables("PersoneEsenzioni")) = False Then
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If
                GetExemptionsCreditsData(IDPersonaReport, dataTableEsenzioni, dsLoadData.Tables("PersoneEsenzioni"))
            Else
                dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                p_CreditsCache.GetExemptionsCreditsData(IDPersonaReport, dsLoadData.Tables("PersoneEsenzioni"))
            End If
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the person's credits into AccreditiMaster. It keeps only rows whose edition and event
    ''' both have flgMaster set and whose event has flgIsAnagraficaMaster cleared.
    ''' </summary>
    Public Overrides Sub LoadCreditsMaster()
        Try
            If IsNothing(p_CreditsCache) = True Then
                ' The WHERE clause opens a parenthesis here, and the person clause closes it, so
                ' the optional date clause has to sit in between.
                Dim stmt As String = "SELECT Accrediti.flgDisabilitato, Accrediti.IDEdizione, Edizioni.TipoEdizione, Edizioni.IDEvForm, EvForm.TitoloEvForm, Accrediti.NumCrediti, Accrediti.AnnoAccredito, Accrediti.CodQualitaEvForm, Accrediti.DataEvento, Accrediti.DataApprovazione, Accrediti.IDEvFormParticolare, Accrediti.flgCreditiSpecifici, Accrediti.flgAutocertificato, Accrediti.flgAnnullato, Accrediti.TipoAnnullamento, Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine FROM EvForm RIGHT JOIN (Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) ON EvForm.IDEvForm = Edizioni.IDEvForm WHERE   ( "
                ' The date filter is added only when both bounds are set. A dateFrom equal to the
                ' default DateTime, or a dateTo of DateTime.MaxValue, loads every date. With no
                ' bounds and person 5 the condition starts "( (Accrediti.IDPersona = 5) And ...".
                If dateFrom <> Nothing And dateTo <> DateTime.MaxValue Then
                    ' The clause ends in "And " so that the person clause appended next joins it.
                    stmt = stmt & "( (Accrediti.DataEvento >= CDate('" & dateFrom.ToString & "')) And (Accrediti.DataEvento <= CDate('" & dateTo.ToString & "')))And "
                End If
                stmt = stmt & "(Accrediti.IDPersona = " & IDPersonaReport.ToString & ") And (Edizioni.flgMaster = True) And  (EvForm.flgMaster = True) And  (EvForm.flgIsAnagraficaMaster = False) ) ORDER BY Accrediti.DataEvento "
                DataUtils.LoadSchemaAndData(connection, dsLoadData, "AccreditiMaster", daLoadData, stmt, "", False, CommandType.Text, Nothing)
            Else
                dsLoadData.Tables.Add(New DataTable("AccreditiMaster"))
                p_CreditsCache.GetCreditsData(IDPersonaReport, dsLoadData.Tables("AccreditiMaster"))
            End If
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the Accrediti table and adds to the inherited totals. It rethrows errors instead of
    ''' logging them.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()
        Try
            ' Holds -1 until the first valid row sets it. After that it marks the year whose
            ' IDEvFormParticolare credits are being collected in prgEvFormParticolari.
            Dim annoEventoCorrente As Integer = -1
            Dim totParzConteggioFP As Double = 0
            Dim totCurrConteggioNoFP As Double = 0
            ' VB sizes this array numEvFormParticolari + 1, with one slot per IDEvFormParticolare.
            ' Slot 0 is never summed. An ID above numEvFormParticolari raises an out-of-range
            ' error, which is rethrown.
            Dim prgEvFormParticolari(numEvFormParticolari) As Double
            Dim totCreditiAnnullati As Double = 0
            Dim totGradRevCont As Double = 0
            Dim totContEventi As Double = 0
            Array.Clear(prgEvFormParticolari, 0, prgEvFormParticolari.Length)
            For Each currRow As DataRow In dsLoadData.Tables("Accrediti").Rows
                'Conteggio dei crediti: inizializzazzione svolta nella classe base
                If Not IsDBNull(currRow("DataEvento")) And (Not IsDBNull(currRow("flgAnnullato")) AndAlso Not CType(currRow("flgAnnullato"), Boolean)) And (Not IsDBNull(currRow("flgDisabilitato")) AndAlso Not CType(currRow("flgDisabilitato"), Boolean)) And Not IsDBNull(currRow("NumCrediti")) And Not IsDBNull(currRow("DataApprovazione")) Then
                    If annoEventoCorrente = -1 Then
                        annoEventoCorrente = CDate(currRow("DataEvento")).Year
                    End If
                    ' NumCrediti holds tenths, so a stored 15 adds 1.5. The VB "/" operator gives
                    ' a Double even for Integer operands.
                    p_TotCreditiPeriodo = p_TotCreditiPeriodo + CType(currRow("NumCrediti"), Integer) / 10

                    'Ultima modifica 29/01/2008 - Conteggio dei crediti specifici da rimuovere dal conteggio complessivo
                    If CType(currRow("flgCreditiSpecifici"), Boolean) Then
                        p_TotCreditiObbl = p_TotCreditiObbl + CType(currRow("NumCrediti"), Integer) / 10
                    End If
                    ' For a person exempted in the event's year, the row still adds to the period
                    ' total, the specific total and the certified totals. It is left out only of
                    ' the computable, per-ID and gradRevCont sums below.
                    If Not IsPersonExemptedForYear(CDate(currRow("DataEvento")).Year) Then
                        If Not IsDBNull(currRow("IDEvFormParticolare")) Then
                            If CType(currRow("IDEvFormParticolare"), Integer) > 0 Then
                                'inserisco qui il conteggio per le attività formative particolari
                                If CDate(currRow("DataEvento")).Year <> annoEventoCorrente Then

                                    For myIndex As Integer = 1 To prgEvFormParticolari.Length - 1
                                        ' Each ID's sum is capped at
                                        ' GetLimiteCreditiEvFormParticolari. For example, 12
                                        ' credits under an ID with a limit of 10 contribute 10,
                                        ' while 8 contribute 8.
                                        totParzConteggioFP = totParzConteggioFP + CDbl(IIf(prgEvFormParticolari(myIndex) > GetLimiteCreditiEvFormParticolari(myIndex, -1), GetLimiteCreditiEvFormParticolari(myIndex, -1), prgEvFormParticolari(myIndex)))
                                    Next
                                    ' Credits without an ID are never capped. When they are
                                    ' flushed therefore does not change the result.
                                    p_TotCreditiComputabili = p_TotCreditiComputabili + (totParzConteggioFP + totCurrConteggioNoFP)
                                    totParzConteggioFP = 0
                                    totCurrConteggioNoFP = 0
                                    Array.Clear(prgEvFormParticolari, 0, prgEvFormParticolari.Length)
                                    annoEventoCorrente = CDate(currRow("DataEvento")).Year
                                End If
                                prgEvFormParticolari(CType(currRow("IDEvFormParticolare"), Integer)) = prgEvFormParticolari(CType(currRow("IDEvFormParticolare"), Integer)) + CType(currRow("NumCrediti"), Integer) / 10
                            End If
                        End If
                        ' A null or zero IDEvFormParticolare means the row's credits count in
                        ' full.
                        If IsDBNull(currRow("IDEvFormParticolare")) OrElse CType(currRow("IDEvFormParticolare"), Integer) = 0 Then
                            totCurrConteggioNoFP = totCurrConteggioNoFP + CType(currRow("NumCrediti"), Integer) / 10
                        End If
                        ' String.Equals compares ordinally, so Option Compare Text does not make
                        ' this test case-insensitive.
                        If currRow("CodTipoAbilitazione").ToString.Equals(IXVEBEX.CodTipoAbilitazione.cAbilCOM_RevEntiLocali) Then
                            totGradRevCont = totGradRevCont + CType(currRow("NumCrediti"), Integer) / 10
                        End If
                    End If

                    ' flgAutocertificato is converted without a DBNull check. Each counted row
                    ' goes to exactly one of the certified and self-certified totals.
                    If Not CType(currRow("flgAutocertificato"), Boolean) Then p_TotCreditiCertificati = p_TotCreditiCertificati + CType(currRow("NumCrediti"), Integer) / 10
                    If CType(currRow("flgAutocertificato"), Boolean) Then p_TotCreditiAutocertificati = p_TotCreditiAutocertificati + CType(currRow("NumCrediti"), Integer) / 10
                    totContEventi = totContEventi + CType(currRow("ContEventi"), Integer)
                End If
            Next
            ' Final flush for the last year collected, using the same capping as the year-change
            ' flush above.
            For myIndex As Integer = 1 To prgEvFormParticolari.Length - 1
                totParzConteggioFP = totParzConteggioFP + CDbl(IIf(prgEvFormParticolari(myIndex) > GetLimiteCreditiEvFormParticolari(myIndex, -1), GetLimiteCreditiEvFormParticolari(myIndex, -1), prgEvFormParticolari(myIndex)))
            Next
            p_TotCreditiComputabili = p_TotCreditiComputabili + (totParzConteggioFP + totCurrConteggioNoFP)

            ' Sezione del codice deputata alla computazione dei crediti esentati nell'arco del periodo
            For Each currRow As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                ' FlgCalc picks the source of the exempted credits: NumCreditiEsentati when it is
                ' false, CFPCalc when it is true. A null value in the chosen column adds 0, while
                ' a null FlgCalc makes CBool throw.
                If Not CBool(currRow("FlgCalc")) Then
                    p_TotCreditiEsentati = p_TotCreditiEsentati + ISIVarie.NullToDouble(currRow("NumCreditiEsentati"), 0)
                Else
                    p_TotCreditiEsentati = p_TotCreditiEsentati + ISIVarie.NullToDouble(currRow("CFPCalc"), 0)
                End If
            Next

            ' A second pass over the same rows sums the cancelled credits. It needs flgAnnullato
            ' true, flgDisabilitato false and NumCrediti above zero.
            For Each currRow As DataRow In dsLoadData.Tables("Accrediti").Rows
                'Conteggio dei crediti: inizializzazzione svolta nella classe base
                If Not IsDBNull(currRow("DataEvento")) And (Not IsDBNull(currRow("flgAnnullato")) AndAlso CType(currRow("flgAnnullato"), Boolean)) And (Not IsDBNull(currRow("flgDisabilitato")) AndAlso Not CType(currRow("flgDisabilitato"), Boolean)) And (Not IsDBNull(currRow("NumCrediti")) AndAlso CType(currRow("NumCrediti"), Integer) > 0) And Not IsDBNull(currRow("DataApprovazione")) Then
                    totCreditiAnnullati = totCreditiAnnullati + CType(currRow("NumCrediti"), Double) / 10
                End If
            Next

            ' These three fields are overwritten each run. The totals above are added to instead,
            ' so they must start at zero before this method runs.
            p_totCreditiGradRevCont = totGradRevCont
            p_TotCreditiAnnullati = totCreditiAnnullati
            p_TotAccrediti = totContEventi
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds one entry per year of the constraint group, keyed by the year string, and a summary
    ''' entry keyed by the group's Descrizione. Years before myFirstYear are not counted. The
    ''' default of -1 counts every year.
    ''' </summary>
    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)
        Try
            Dim vincoliForPeriodo As clsVincoliGruppoPeriodi
            vincoliForPeriodo = New clsVincoliGruppoPeriodi(Me.connection, Me.IDVingoloGruppoAnni)
            ' When the check fails, the method exits before p_DatiVerifiche is replaced, so the
            ' previous results stay.
            If Not vincoliForPeriodo.CheckBondOnPeriod(Me.yearFrom, Me.yearTo) Then Exit Sub
            Dim period_OK As Boolean = True
            p_DatiVerifiche = Nothing
            p_DatiVerifiche = New Hashtable
            ' This single variable is reused for every entry and cleared with CleanData after each
            ' Add.
            Dim currDatiVerifiche As modDataStructures.DatiEcVerificheStruct
            currDatiVerifiche = New modDataStructures.DatiEcVerificheStruct
            currDatiVerifiche.CleanData()
            Dim totCrediti As Double = 0
            Dim totCreditiComputabili As Double = 0
            Dim arrCreditiEvForPar(numEvFormParticolari) As Double
            Array.Clear(arrCreditiEvForPar, 0, numEvFormParticolari + 1)
            Dim totCreditiEvForPar As Double = 0
            Dim totCreditiCertificati As Double = 0
            Dim totCreditiAutocertificati As Double = 0
            Dim totCreditiObbligatori As Double = 0
            Dim totCreditiEsentati As Double = 0
            Dim totCreditiMancanti As Double = 0
            Dim totCreditiMancantiSpec As Double = 0
            Dim totAllCreditiTotali As Double = 0
            Dim totAllCreditiComputabili As Double = 0
            Dim totAllCreditiCertificati As Double = 0
            Dim totAllCreditiAutocertificati As Double = 0
            Dim totAllCreditiObbligatori As Double = 0
            Dim totAllCreditiEsentati As Double = 0
            Dim totAllCreditiMancanti As Double = 0
            Dim totAllCreditiMancantiSpec As Double = 0
            Dim totCreditiBonus As Double = 0
            ' Every per-year accumulator is reset at the end of each counted year. The totAll
            ' variables sum over all the counted years.
            For Each vincSingloAnno As clsVincoliPeriodo In vincoliForPeriodo.vincoliSingoloAnno
                If vincSingloAnno.Anno >= myFirstYear Then
                    totCreditiEsentati = totCreditiEsentati + Me.GetCreditiEsentatiPerAnno(vincSingloAnno.Anno)
                    Dim i As Integer
                    ' Every Accrediti row is scanned once for each year, and only rows whose event
                    ' date falls in that year are used.
                    For i = 0 To dsLoadData.Tables("Accrediti").Rows.Count - 1
                        ' DataEvento is converted here only when it is not null. Rows without a
                        ' date belong to no year and are skipped.
                        If Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("DataEvento")) AndAlso CDate(dsLoadData.Tables("Accrediti").Rows(i).Item("DataEvento")).Year = vincSingloAnno.Anno Then
                            ' Periodo is filled only when the year has at least one dated row.
                            If currDatiVerifiche.Periodo = Nothing Then
                                currDatiVerifiche.Periodo = vincSingloAnno.Anno.ToString
                            End If
                            ' Uses the same validity filter and exemption handling as
                            ' ConteggioComplessivoPeriodo.
                            If Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("DataEvento")) And (Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAnnullato")) AndAlso Not CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAnnullato"), Boolean)) And (Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("flgDisabilitato")) AndAlso Not CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgDisabilitato"), Boolean)) And Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti")) And Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("DataApprovazione")) Then
                                totCrediti = totCrediti + CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Integer) / 10
                                If CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgCreditiSpecifici"), Boolean) Then
                                    totCreditiObbligatori = totCreditiObbligatori + CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Integer) / 10
                                End If
                                If Not Me.IsPersonExemptedForYear(CDate(dsLoadData.Tables("Accrediti").Rows(i).Item("DataEvento")).Year) Then
                                    If Not IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare")) Then
                                        If CType(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare"), Integer) > 0 Then
                                            'inserisco qui il conteggio per le attività formative particolari
                                            arrCreditiEvForPar(CType(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare"), Integer)) = arrCreditiEvForPar(CType(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare"), Integer)) + CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Integer) / 10

                                        End If
                                    End If
                                    If IsDBNull(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare")) OrElse CType(dsLoadData.Tables("Accrediti").Rows(i).Item("IDEvFormParticolare"), Integer) = 0 Then
                                        totCreditiComputabili = totCreditiComputabili + CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Integer) / 10
                                    End If
                                End If
                                If Not CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAutocertificato"), Boolean) Then totCreditiCertificati = totCreditiCertificati + CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Integer) / 10
                                If CType(dsLoadData.Tables("Accrediti").Rows(i).Item("flgAutocertificato"), Boolean) Then totCreditiAutocertificati = totCreditiAutocertificati + CType(dsLoadData.Tables("Accrediti").Rows(i).Item("NumCrediti"), Integer) / 10
                            End If
                        End If
                    Next
                    Dim myIndex As Integer
                    ' The cap from GetLimiteCreditiEvFormParticolari applies per ID within this
                    ' one year, because the array is cleared after each year.
                    For myIndex = 1 To arrCreditiEvForPar.Length - 1
                        totCreditiEvForPar = totCreditiEvForPar + CDbl(IIf(arrCreditiEvForPar(myIndex) > GetLimiteCreditiEvFormParticolari(myIndex, -1), GetLimiteCreditiEvFormParticolari(myIndex, -1), arrCreditiEvForPar(myIndex)))
                    Next
                    totAllCreditiTotali = totAllCreditiTotali + totCrediti
                    totAllCreditiEsentati = totAllCreditiEsentati + totCreditiEsentati
                    totAllCreditiComputabili = totAllCreditiComputabili + (totCreditiEvForPar + totCreditiComputabili)
                    totAllCreditiCertificati = totAllCreditiCertificati + totCreditiCertificati
                    totAllCreditiAutocertificati = totAllCreditiAutocertificati + totCreditiAutocertificati
                    totAllCreditiObbligatori = totAllCreditiObbligatori + totCreditiObbligatori
                    currDatiVerifiche.ConteggioCreditiTotali = totCrediti

                    If totCreditiEsentati > 0 Then
                        currDatiVerifiche.DescEsentato = "Si"
                        currDatiVerifiche.ConteggioCreditiEsentati = totCreditiEsentati
                    End If

                    currDatiVerifiche.ConteggioCreditiComputabili = totCreditiEvForPar + totCreditiComputabili
                    currDatiVerifiche.ConteggioCreditiCertificati = totCreditiCertificati
                    currDatiVerifiche.ConteggioCreditiAutocertificati = totCreditiAutocertificati
                    currDatiVerifiche.ConteggioCreditiObbligatori = totCreditiObbligatori

                    ' If the year's exempted credits alone reach the year's minimum, every flag
                    ' for that year passes and no shortfall is recorded.
                    If totCreditiEsentati >= CType((vincoliForPeriodo.vincoliSingoloAnno.Item(vincSingloAnno.Anno.ToString)), clsVincoliPeriodo).NumMinCrediti Then
                        currDatiVerifiche.flgCreditiComputabiliOk = True
                        currDatiVerifiche.flgCreditiObbligatoriOk = True
                        currDatiVerifiche.flgPeriodoOk = True
                    Else
                        ' Exempted credits are not added to the computable ones here. For example,
                        ' with a minimum of 20 and 12 computable credits, 8 is added to the year's
                        ' shortfall.
                        If totCreditiEvForPar + totCreditiComputabili >= CType((vincoliForPeriodo.vincoliSingoloAnno.Item(vincSingloAnno.Anno.ToString)), clsVincoliPeriodo).NumMinCrediti Then currDatiVerifiche.flgCreditiComputabiliOk = True Else totCreditiMancanti = totCreditiMancanti + (CType((vincoliForPeriodo.vincoliSingoloAnno.Item(vincSingloAnno.Anno.ToString)), clsVincoliPeriodo).NumMinCrediti - (totCreditiEvForPar + totCreditiComputabili))
                        ' The year's constraint is looked up again by its year string, so
                        ' vincoliSingoloAnno must hold each year under that key.
                        If totCreditiObbligatori >= CType((vincoliForPeriodo.vincoliSingoloAnno.Item(vincSingloAnno.Anno.ToString)), clsVincoliPeriodo).NunMinCreditiObl Then currDatiVerifiche.flgCreditiObbligatoriOk = True Else totCreditiMancantiSpec = totCreditiMancantiSpec + (CType((vincoliForPeriodo.vincoliSingoloAnno.Item(vincSingloAnno.Anno.ToString)), clsVincoliPeriodo).NunMinCreditiObl - totCreditiObbligatori)
                        ' One failing year clears period_OK, which later blocks
                        ' flgVerificaComplessivaOk.
                        If currDatiVerifiche.flgCreditiComputabiliOk And currDatiVerifiche.flgCreditiObbligatoriOk Then currDatiVerifiche.flgPeriodoOk = True Else period_OK = False
                    End If

                    currDatiVerifiche.ConteggioCreditiMancanti = totCreditiMancanti
                    currDatiVerifiche.ConteggioCreditiMancantiSpecifici = totCreditiMancantiSpec

                    totCrediti = 0
                    totCreditiComputabili = 0
                    Array.Clear(arrCreditiEvForPar, 0, numEvFormParticolari + 1)
                    totCreditiEvForPar = 0
                    totCreditiCertificati = 0
                    totCreditiAutocertificati = 0
                    totCreditiObbligatori = 0
                    totCreditiEsentati = 0
                    totCreditiMancanti = 0
                    totCreditiMancantiSpec = 0
                Else
                    currDatiVerifiche.flgCreditiComputabiliOk = True
                    currDatiVerifiche.flgCreditiObbligatoriOk = True
                    currDatiVerifiche.flgPeriodoOk = True
                    ' Each year before myFirstYear passes without counting and adds 30 bonus
                    ' credits to the overall check. For example, 2008 to 2010 with myFirstYear
                    ' 2010 gives a bonus of 60.
                    totCreditiBonus += 30
                End If
                ' Hashtable.Add throws on a duplicate key, so each year may appear only once. No
                ' year string may equal the group's Descrizione either.
                p_DatiVerifiche.Add(vincSingloAnno.Anno.ToString, currDatiVerifiche)
                currDatiVerifiche.CleanData()
            Next
            currDatiVerifiche.CleanData()
            currDatiVerifiche.Periodo = vincoliForPeriodo.Descrizione

            currDatiVerifiche.ConteggioCreditiTotali = totAllCreditiTotali
            currDatiVerifiche.ConteggioCreditiEsentati = totAllCreditiEsentati
            currDatiVerifiche.ConteggioCreditiComputabili = totAllCreditiComputabili
            currDatiVerifiche.ConteggioCreditiCertificati = totAllCreditiCertificati
            currDatiVerifiche.ConteggioCreditiAutocertificati = totAllCreditiAutocertificati
            currDatiVerifiche.ConteggioCreditiObbligatori = totAllCreditiObbligatori
            ' The overall check adds exempted credits, computable credits and the bonus together.
            ' For example, with a minimum of 60, 0 exempted, 25 computable and a bonus of 30, the
            ' total of 55 falls short and 5 is recorded as missing.
            If totAllCreditiEsentati >= vincoliForPeriodo.NumMinCrediti Then
                currDatiVerifiche.flgCreditiComputabiliOk = True
            ElseIf (totAllCreditiEsentati + totAllCreditiComputabili + totCreditiBonus >= vincoliForPeriodo.NumMinCrediti) Then
                currDatiVerifiche.flgCreditiComputabiliOk = True
            Else
                totAllCreditiMancanti = totAllCreditiMancanti + (vincoliForPeriodo.NumMinCrediti - (totAllCreditiComputabili + totAllCreditiEsentati + totCreditiBonus))
            End If
            ' The overall flgPeriodoOk depends only on the computable check, because obligatory
            ' credits are checked per year only.
            If currDatiVerifiche.flgCreditiComputabiliOk Then currDatiVerifiche.flgPeriodoOk = True Else period_OK = False
            ' flgVerificaComplessivaOk is set only if no counted year failed and the overall check
            ' passed.
            If period_OK Then currDatiVerifiche.flgVerificaComplessivaOk = True
            currDatiVerifiche.ConteggioCreditiMancanti = totAllCreditiMancanti
            currDatiVerifiche.ConteggioCreditiMancantiSpecifici = totAllCreditiMancantiSpec
            p_DatiVerifiche.Add(vincoliForPeriodo.Descrizione, currDatiVerifiche)
            currDatiVerifiche.CleanData()
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
