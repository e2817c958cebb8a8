' Computes a person's credit totals for a date range from the loaded credit, event-type and
' exemption tables, with caps on categorized credits per year and per constraint group. The load
' methods fill dsLoadData either from the database or from a shared cache object.
' ConteggioComplessivoPeriodo writes period totals into the p_Tot fields. ConteggiVerifiche writes
' one verification record per constraint year plus one for the whole group into p_DatiVerifiche.
' Both counting methods use the same pipeline: sum credits per event type per year, cap each year
' into a second dictionary, roll those totals into parent types, cap again per group, and add up
' what remains as computable credits.
Option Compare Text
Imports System.Data.OleDb
Public Class clsComputeCredits_ARC
    Inherits clsComputeCredits

    Private listVerifyPeriodsGroup As List(Of Integer)

    ''' <summary>
    ''' Stores the category, connection, person, date range and optional cache, and derives the
    ''' from/to years from the two dates. Init is called last, after every field is assigned, so
    ''' anything it reads from them is already set. An exception is logged and not rethrown, so the
    ''' caller can receive a partly initialized object.
    ''' </summary>
    Public Sub New(ByVal cTipoOrd As String, ByVal conn As OleDb.OleDbConnection, ByVal IDPersona As Integer, _
                   ByVal dateStart As Date, ByVal dateStop As Date, _
                   Optional askingForm As Form = Nothing, _
                   Optional parCacheCreditsData As clsCreditsCache = Nothing)
        Try
            Category = cTipoOrd
            connection = conn
            Me.askingForm = askingForm
            IDPersonaReport = IDPersona
            p_dateFrom = dateStart
            p_yearFrom = p_dateFrom.Year
            p_dateTo = dateStop
            p_yearTo = p_dateTo.Year
            ' This table starts empty; ConteggiVerifiche replaces it with a new Hashtable on each
            ' run.
            p_DatiVerifiche = New Collections.Hashtable
            'qui assegni la cache
            p_CreditsCache = parCacheCreditsData
            ' When the cache passed in is Nothing, the load methods below query the database
            ' instead of reading from the cache.
            Me.Init()
        Catch ex As Exception
            Call ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the L_EvFormParticolari table in dsLoadData with every event type and its parent ID,
    ''' per-year cap MaxCrediti and group cap MaxCreditiGruppoAnni; the lookup functions at the end
    ''' of the class read this table. Errors are logged and swallowed, so a failed load leaves the
    ''' table missing or empty, and those lookups then throw.
    ''' </summary>
    Public Overrides Sub LoadDataEvFormParticolari()
        Try
            If IsNothing(p_CreditsCache) Then 'p_CreditsCache è l'oggetto che avrà le eventuali tabelle (accrediti, eventiformazione etc)
                Dim strFromQuery As String = "SELECT L_EvFormParticolari.IDEvFormParticolare, L_EvFormParticolari.IDEvFormParticolarePadre, L_EvFormParticolari.Descrizione, L_EvFormParticolari.NumCrediti, L_EvFormParticolari.MaxCrediti, " & _
                                             "L_EvFormParticolari.MaxCreditiGruppoAnni, L_EvFormParticolari.flgValidoPerEventiInterni FROM L_EvFormParticolari "
                ' The query has no WHERE clause, so every event type is loaded through the shared
                ' adapter into the named table.
                DataUtils.LoadSchemaAndData(connection, dsLoadData, "L_EvFormParticolari", daLoadData, strFromQuery, "", False, CommandType.Text, Nothing)
            Else
                ' The empty named table has to be in the dataset first, because the cache receives
                ' the table object to fill rather than the dataset.
                dsLoadData.Tables.Add(New DataTable("L_EvFormParticolari")) 'cos` il propenete del dataset tablecollection è diminesionalo come la cache
                Me.p_CreditsCache.GetEvFormParticolariData(dsLoadData.Tables("L_EvFormParticolari")) 'popolo la mia tabella con la tabella della cacgh
            End If
        Catch ex As Exception
            Call ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the PersoneEsenzioni table for the reported person, which ConteggioComplessivoPeriodo
    ''' reads row by row; that method throws if the table is absent. Without a cache, the person's
    ''' raw exemption rows go into a scratch table and are handed to GetExemptionsCreditsData with
    ''' the target table. With a cache, the cache fills the target table for the same person.
    ''' </summary>
    Public Overrides Sub LoadExemptions()
        Try
            Dim strSQL As String
            Dim dtTemp As DataTable
            If IsNothing(p_CreditsCache) Then
                dtTemp = New DataTable
                ' Only this person's exemptions are selected, ordered by start date and then end
                ' date before they reach GetExemptionsCreditsData.
                strSQL = "SELECT PersoneEsenzioni.IDPersona, PersoneEsenzioni.IDEsenzione, PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione, " & _
                         "PersoneEsenzioni.AnnoEsenzione, PersoneEsenzioni.NumCreditiEsentati, PersoneEsenzioni.NumCreditiEsentatiMatObl, PersoneEsenzioni.NoteEsenzione, " & _
                         "PersoneEsenzioni.DescrizioneEsenzione " & _
                         "FROM PersoneEsenzioni WHERE (PersoneEsenzioni.IDPersona = " & Me.IDPersonaReport.ToString & ") " & _
                         "ORDER BY PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione"
                DataUtils.LoadSchemaAndData(connection, dtTemp, strSQL, "", False, CommandType.Text, Nothing)
                ' Clearing an existing table on a repeated load avoids adding a second table with
                ' the same name, which DataTableCollection.Add rejects with an exception.
                If Not IsNothing(dsLoadData.Tables("PersoneEsenzioni")) Then
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If

                ' The raw rows in dtTemp are the input; the dataset table is the output that the
                ' counting methods read.
                Call GetExemptionsCreditsData(Me.IDPersonaReport, dtTemp, dsLoadData.Tables("PersoneEsenzioni"))
            Else
                dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                Me.p_CreditsCache.GetExemptionsCreditsData(Me.IDPersonaReport, dsLoadData.Tables("PersoneEsenzioni"))
            End If
        Catch ex As Exception
            Call ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

    Public Overrides Sub LoadCreditsMaster()
    End Sub


    ''' <summary>
    ''' Computes totals for the whole loaded range in one pass over Accrediti: all valid credits,
    ''' specific credits, certified and self-certified credits, event counts, cancelled credits,
    ''' exempted credits and capped computable credits. Computable credits are built in stages. When
    ''' the year changes, each type's yearly total is capped into CheckMax. When the constraint
    ''' group changes, those totals are rolled into parent types, capped per group and added to
    ''' p_TotCreditiComputabili. The p_Tot fields are increased here, not reset first (except the
    ''' cancelled and event totals), so they start from whatever they hold on entry. Errors are
    ''' rethrown.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()
        Dim dt As DataTable
        Dim dictCreditsEvForm As Dictionary(Of Integer, Integer)

        Dim checkPeriod As Integer
        Dim checkGroupPeriod As Integer

        ' Running credits per event type for the calendar year being read; zeroed each time a year
        ' is closed.
        Dim dictTotCreditiCategorizzatiPeriodoGruppoPeriodi As Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
        ' Per event type, the sum of year-capped totals for the constraint group being read;
        ' zeroed when the group is closed.
        Dim dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax As Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
        ' Per parent event type, the group totals rolled up from CheckMax before the group cap is
        ' applied.
        Dim dictTotCreditiCategorizzatiTemp As Dictionary(Of Integer, structConteggiTemp)
        Dim creditsTemp As Double
        Dim creditsCancellTemp As Double, contEventTemp As Double

        Try
            dictTotCreditiCategorizzatiPeriodoGruppoPeriodi = New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax = New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            dictTotCreditiCategorizzatiTemp = New Dictionary(Of Integer, structConteggiTemp)

            dictCreditsEvForm = Nothing
            ' Scratch table for the year-to-group map; it is released once the dictionary is
            ' built.
            dt = New DataTable

            'Carico tabella che associa IDVincoliGruppoAnni al corrispondente Anno in LM_VincoliSingoloAnno
            DataUtils.LoadSchemaAndData(connection, dt, "SELECT LM_VincoliSingoloAnno.IDVincoloGruppoAnni, LM_VincoliSingoloAnno.Anno FROM LM_VincoliSingoloAnno LEFT JOIN LM_VincoliGruppoAnni ON LM_VincoliSingoloAnno.IDVincoloGruppoAnni = LM_VincoliGruppoAnni.IDVincolo", "", False, CommandType.Text, Nothing)
            ' Maps each constraint year to its IDVincoloGruppoAnni. Dictionary.Add throws on a
            ' year listed twice, which aborts the whole count.
            dictCreditsEvForm = New Dictionary(Of Integer, Integer)

            ' With no constraint years, no group can be resolved, so the method stops with an
            ' error instead of counting.
            If dt.Rows.Count = 0 Then
                Throw New Exception("Attenzione! Vincoli CFP non trovati, impossibile proseguire nell'elaborazione dati.")
            Else
                ' After this loop, the extra hard-coded year key borrows the group of the
                ' following year's row. If no row exists for that following year, Select returns
                ' an empty array and indexing it throws. If the extra year is already mapped, Add
                ' throws.
                For Each row As DataRow In dt.Rows
                    dictCreditsEvForm.Add(row.Item("Anno"), row.Item("IDVincoloGruppoAnni"))
                Next

                'Il gruppo che va dal 2014 non vincola gli anni solari, ma vincola quello gestionale (inizio settembre fine giugno) quindi i crediti devono estere conteggiati in un modo diverso.
                'Se non inseriamo il valore per il 2013 non verranno mai conteggiati tutti i crediti del 2013.
                dictCreditsEvForm.Add(2013, dt.Select("Anno = 2014")(0).Item("IDVincoloGruppoAnni"))
            End If
            dt = Nothing

            ' -1 marks that no valid credit has been read yet; the first valid row, categorized or
            ' not, sets the current year and its group.
            checkPeriod = -1
            checkGroupPeriod = -1
            ' Holds the capped sum of a group while it is being closed; it is reset to 0 after
            ' each addition to p_TotCreditiComputabili.
            creditsTemp = 0

            'carico dictionary per conteggi
            InitCreditiCategorizzatiPeriodoGruppoPeriodi(TabellaL_EvFormParticolari, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi)
            InitCreditiCategorizzatiPeriodoGruppoPeriodi(TabellaL_EvFormParticolari, dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax)
            InitCreditiCategorizzatiTemp(TabellaL_EvFormParticolari, dictTotCreditiCategorizzatiTemp)

            creditsCancellTemp = 0
            contEventTemp = 0

            ' Year and group changes are found by comparing each row with the state left by
            ' earlier rows, so rows are expected grouped by year. A year that appears in two
            ' separated runs is capped once per run.
            For Each rowAccrediti As DataRow In dsLoadData.Tables("Accrediti").Rows
                'If Presenza o in generale accredito valido
                If Not IsDBNull(rowAccrediti.Item("DataEvento")) And _
                (Not IsDBNull(rowAccrediti.Item("flgAnnullato")) AndAlso Not CBool(rowAccrediti.Item("flgAnnullato"))) And _
                (Not IsDBNull(rowAccrediti.Item("flgDisabilitato")) AndAlso Not CBool(rowAccrediti.Item("flgDisabilitato"))) And _
                Not IsDBNull(rowAccrediti.Item("NumCrediti")) And _
                Not IsDBNull(rowAccrediti.Item("DataApprovazione")) Then

                    If checkPeriod = -1 Then
                        checkPeriod = CDate(rowAccrediti.Item("DataEvento")).Year
                        ' A year of the first valid row that is missing from the map throws
                        ' KeyNotFoundException here.
                        checkGroupPeriod = dictCreditsEvForm(checkPeriod)
                    End If

                    'Conteggio crediti globali del periodo anche non categorizzati
                    p_TotCreditiPeriodo += CDbl(rowAccrediti.Item("NumCrediti")) / 10
                    ' Specific credits count toward p_TotCreditiObbl as well as the overall total.
                    ' Like every amount here, NumCrediti is in tenths, so a stored 25 adds 2.5.
                    If CBool(rowAccrediti.Item("flgCreditiSpecifici")) Then
                        p_TotCreditiObbl += CInt(rowAccrediti.Item("NumCrediti")) / 10
                    End If

                    'totalizzo per period/groupPeriod/EvFormPart
                    If Not CBool(rowAccrediti.Item("flgCreditiSpecifici")) And Not IsDBNull(rowAccrediti.Item("IDEvFormParticolare")) AndAlso CInt(rowAccrediti.Item("IDEvFormParticolare")) > 0 Then
                        ' A categorized row from a new calendar year closes the previous year:
                        ' each type's yearly total is capped, added to CheckMax and then zeroed.
                        ' After the first row, only categorized rows can move the current year.
                        ' checkGroupPeriod still holds the group of the closed year, so that
                        ' group's caps apply.
                        If CDate(rowAccrediti.Item("DataEvento")).Year <> checkPeriod Then
                            For Each key_IDEvForm As Integer In dictTotCreditiCategorizzatiPeriodoGruppoPeriodi.Keys
                                ' Group 1 uses fixed yearly caps for certain event-type IDs and
                                ' MaxCrediti for the rest; other groups use MaxCrediti only.
                                ' Example in group 1: type 3 with 18 credits in the year adds 15
                                ' to CheckMax, and type 5 with 4 credits adds 4.
                                If checkGroupPeriod = 1 Then
                                    If key_IDEvForm = 3 Then
                                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 15, 15, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                    ElseIf key_IDEvForm = 5 Or key_IDEvForm = 6 Or key_IDEvForm = 7 Or _
                                    key_IDEvForm = 10 Or key_IDEvForm = 11 Or key_IDEvForm = 12 Then
                                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 5, 5, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                    ElseIf key_IDEvForm = 13 Then
                                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 10, 10, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                    ElseIf dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti > 0 Then
                                        ' A MaxCrediti of 0 means the type has no yearly cap, so
                                        ' its full total passes to CheckMax.
                                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                    Else
                                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                                    End If
                                Else
                                    If dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti > 0 Then
                                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                    Else
                                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                                    End If
                                End If
                                ' Zeroing the yearly total lets the next year start from nothing,
                                ' while CheckMax keeps the capped sum.
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).AzzeraTotCrediti()
                            Next
                            ' The current year moves on only after the closed year has been capped
                            ' with its own values.
                            checkPeriod = CDate(rowAccrediti.Item("DataEvento")).Year
                        End If
                        ' When the new year maps to a different group, the previous group is
                        ' closed. CheckMax totals move into Temp under the parent ID, or under the
                        ' type's own ID when the parent is 0, so sibling types share one parent
                        ' total.
                        If dictCreditsEvForm(checkPeriod) <> checkGroupPeriod Then
                            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax.Keys
                                If dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).iDEvFormParticolarePadre > 0 Then
                                    dictTotCreditiCategorizzatiTemp(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).iDEvFormParticolarePadre).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).totCrediti)
                                Else
                                    dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).totCrediti)
                                End If
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).AzzeraTotCrediti()
                            Next
                            ' The group caps then apply to each parent total. In group 1 there are
                            ' fixed caps for two parent IDs and MaxCreditiGruppoAnni for the
                            ' others; in other groups only MaxCreditiGruppoAnni applies, and 0
                            ' means uncapped. Example in group 1: children of 101 with capped
                            ' totals 10 and 8 give 18, which is cut to 15.
                            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiTemp.Keys
                                If checkGroupPeriod = 1 Then
                                    If key_IDEvFormPadre = 101 Then
                                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > 15, 15, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                                    ElseIf key_IDEvFormPadre = 103 Then
                                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > 30, 30, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                                    ElseIf dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni > 0 Then
                                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                                    Else
                                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti
                                    End If
                                Else
                                    If dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni > 0 Then
                                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                                    Else
                                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti
                                    End If
                                End If
                            Next
                            ' The capped parent totals are summed and zeroed so the next group
                            ' starts empty.
                            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiTemp.Keys
                                creditsTemp = creditsTemp + dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti
                                dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AzzeraTotCrediti()
                            Next
                            ' The group switches only after the closed group's sum has been taken,
                            ' so the old group's caps were used for it.
                            checkGroupPeriod = dictCreditsEvForm(checkPeriod)
                            p_TotCreditiComputabili += creditsTemp
                            creditsTemp = 0
                        End If

                        ' The row's credits go into the bucket of the current year after any
                        ' closing above, so they are never capped together with the previous year.
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(CInt(rowAccrediti.Item("IDEvFormParticolare"))).IncrTotCrediti(CDbl(rowAccrediti.Item("NumCrediti")) / 10)

                    End If

                    ' Each valid row counts as either certified or self-certified, so the
                    ' increments of these two totals add up to those of p_TotCreditiPeriodo.
                    If Not CBool(rowAccrediti.Item("flgAutocertificato")) Then
                        p_TotCreditiCertificati += CDbl(rowAccrediti.Item("NumCrediti")) / 10
                    End If
                    If CBool(rowAccrediti.Item("flgAutocertificato")) Then
                        p_TotCreditiAutocertificati += CDbl(rowAccrediti.Item("NumCrediti")) / 10
                    End If

                    ' ContEventi is summed over valid rows only and becomes p_TotAccrediti at the
                    ' end.
                    contEventTemp = contEventTemp + CDbl(rowAccrediti.Item("ContEventi"))

                End If
            Next

            ' The last open year and group were never closed by a change, so the same year
            ' capping, roll-up, group capping and summing run once more here. With no valid rows,
            ' checkGroupPeriod is still -1, the non-group-1 branches run, and every total stays
            ' zero.
            For Each key_IDEvForm As Integer In dictTotCreditiCategorizzatiPeriodoGruppoPeriodi.Keys
                If checkGroupPeriod = 1 Then
                    If key_IDEvForm = 3 Then
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 15, 15, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                    ElseIf key_IDEvForm = 5 Or key_IDEvForm = 6 Or key_IDEvForm = 7 Or _
                    key_IDEvForm = 10 Or key_IDEvForm = 11 Or key_IDEvForm = 12 Then
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 5, 5, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                    ElseIf key_IDEvForm = 13 Then
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 10, 10, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                    ElseIf dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti > 0 Then
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                    Else
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                    End If
                Else
                    If dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti > 0 Then
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                    Else
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                    End If
                End If
                dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).AzzeraTotCrediti()
            Next


            ' Rolls the final group's year-capped totals into their parent totals, as inside the
            ' loop.
            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax.Keys
                If dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).iDEvFormParticolarePadre > 0 Then
                    dictTotCreditiCategorizzatiTemp(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).iDEvFormParticolarePadre).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).totCrediti)
                Else
                    dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).totCrediti)
                End If
                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).AzzeraTotCrediti()
            Next

            ' Group caps for the final group, decided by the group of the last year read.
            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiTemp.Keys
                If checkGroupPeriod = 1 Then
                    If key_IDEvFormPadre = 101 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > 15, 15, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                    ElseIf key_IDEvFormPadre = 103 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > 30, 30, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                    ElseIf dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni > 0 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                    Else
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti
                    End If
                Else
                    If dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni > 0 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                    Else
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti = dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti
                    End If
                End If
            Next

            ' The final group's capped sum joins p_TotCreditiComputabili; earlier groups were
            ' added while the loop ran.
            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiTemp.Keys
                creditsTemp = creditsTemp + dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti
                dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AzzeraTotCrediti()
            Next
            p_TotCreditiComputabili += creditsTemp
            creditsTemp = 0


            ' No date filter is applied here: each PersoneEsenzioni row adds its stored
            ' NumCreditiEsentati and NumCreditiEsentatiMatObl when FlgCalc is false, and its
            ' CFPCalc and CFPOblCalc columns otherwise.
            For Each dtRowPersoneEsenzioni As DataRow In Me.dsLoadData.Tables("PersoneEsenzioni").Rows
                If Not CBool(dtRowPersoneEsenzioni.Item("FlgCalc")) Then
                    p_TotCreditiEsentati += NullToDouble(dtRowPersoneEsenzioni.Item("NumCreditiEsentati"), 0)
                    p_TotCreditiEsentatiObbl += NullToDouble(dtRowPersoneEsenzioni.Item("NumCreditiEsentatiMatObl"), 0)
                Else
                    p_TotCreditiEsentati += NullToDouble(dtRowPersoneEsenzioni.Item("CFPCalc"), 0)
                    p_TotCreditiEsentatiObbl += NullToDouble(dtRowPersoneEsenzioni.Item("CFPOblCalc"), 0)
                End If
            Next

            ' Cancelled credits use the same validity test except that flgAnnullato must be true
            ' and NumCrediti above zero; these rows were skipped by the main loop.
            For Each rowAccrediti As DataRow In Me.dsLoadData.Tables("Accrediti").Rows

                If Not IsDBNull(rowAccrediti.Item("DataEvento")) And _
                (Not IsDBNull(rowAccrediti.Item("flgAnnullato")) AndAlso CBool(rowAccrediti.Item("flgAnnullato"))) And _
                (Not IsDBNull(rowAccrediti.Item("flgDisabilitato")) AndAlso Not CBool(rowAccrediti.Item("flgDisabilitato"))) And _
                (Not IsDBNull(rowAccrediti.Item("NumCrediti")) AndAlso CInt(rowAccrediti.Item("NumCrediti")) > 0) And _
                Not IsDBNull(rowAccrediti.Item("DataApprovazione")) Then

                    creditsCancellTemp = creditsCancellTemp + CDbl(rowAccrediti.Item("NumCrediti")) / 10

                End If
            Next

            ' Assigned rather than added, unlike the computed period totals above.
            p_TotCreditiAnnullati = creditsCancellTemp
            p_TotAccrediti = contEventTemp


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds p_DatiVerifiche with one DatiEcVerificheStruct per constraint year of the instance's
    ''' group, keyed by the year as text, and one for the whole group, keyed by its Descrizione.
    ''' Years from myFirstYear onward are counted. Earlier years get a record with only the OK flags
    ''' set and add nothing to the group minimums. The group record compares computable, exempted
    ''' and specific credits with minimums built as one third of NumMinCrediti and NunMinCreditiObl
    ''' per counted year.
    ''' </summary>
    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)
        Dim creditsPerYear As Double
        Dim dictTotCreditiCategorizzatiPeriodoGruppoPeriodi As Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
        Dim dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax As Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
        Dim dictTotCreditiCategorizzatiTemp As Dictionary(Of Integer, structConteggiTemp)

        Dim creditsTemp As Double, contCreditsCertifTemp As Double, contCreditsAutocertTemp As Double, creditsObbligPerYear As Double
        Dim creditsPerYearEsentati As Double, creditsPerYearEsentatiSpecifici As Double, creditsTempEsent As Double
        Dim contCreditsMancantiPerYear As Double, contCreditsMancantiSpecificiPerYear As Double
        Dim creditsObblPerGroup As Double, creditsObblTemp As Double
        Dim creditsTotPerGroup As Double, creditsPerGroupPeriods As Double, creditsCertifPerGroup As Double, creditsAutocertifPerGroup As Double, creditsObbligPerGroup As Double
        Dim creditsEsentatiObblPerGroup As Double, creditsEsentatiPerGroup As Double
        Dim contCreditsMancantiPerGroup As Double, contCreditsMancantiSpecificiPerGroup As Double
        Dim contCreditsMancantiEsclusi As Double, contCreditsMancantiSpecificiEsclusi As Double
        Dim vincoliPerioda As clsVincoliGruppoPeriodi
        Dim datiVerifica As DatiEcVerificheStruct
        Dim checkFlgPeriodo As Boolean

        Try
            ' Constraint data for the instance's group: its years, minimum credits and
            ' description.
            vincoliPerioda = New clsVincoliGruppoPeriodi(connection, Me.IDVingoloGruppoAnni)
            ' Exiting here leaves p_DatiVerifiche as it was, because it is replaced only after
            ' this check.
            If Not vincoliPerioda.CheckBondOnPeriod(Me.yearFrom, Me.yearTo) Then Exit Sub
            checkFlgPeriodo = True

            dictTotCreditiCategorizzatiPeriodoGruppoPeriodi = New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax = New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            dictTotCreditiCategorizzatiTemp = New Dictionary(Of Integer, structConteggiTemp)
            ' A new table for each run, so keys left from an earlier run cannot collide with this
            ' run's Add calls.
            p_DatiVerifiche = Nothing 'Cleanup
            p_DatiVerifiche = New Collections.Hashtable
            datiVerifica = New DatiEcVerificheStruct
            ' One struct is reused for every record; CleanData clears it between records.
            datiVerifica.CleanData()
            creditsPerYear = 0
            'carico dictionary per conteggi
            InitCreditiCategorizzatiPeriodoGruppoPeriodi(TabellaL_EvFormParticolari, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi)
            InitCreditiCategorizzatiPeriodoGruppoPeriodi(TabellaL_EvFormParticolari, dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax)
            InitCreditiCategorizzatiTemp(TabellaL_EvFormParticolari, dictTotCreditiCategorizzatiTemp)

            creditsTemp = 0
            contCreditsCertifTemp = 0
            contCreditsAutocertTemp = 0
            creditsObbligPerYear = 0
            creditsPerYearEsentati = 0
            creditsPerYearEsentatiSpecifici = 0
            creditsTempEsent = 0
            contCreditsMancantiPerYear = 0
            contCreditsMancantiSpecificiPerYear = 0
            creditsObblPerGroup = 0
            creditsObblTemp = 0
            creditsTotPerGroup = 0
            creditsPerGroupPeriods = 0
            creditsCertifPerGroup = 0
            creditsAutocertifPerGroup = 0
            creditsObbligPerGroup = 0
            creditsEsentatiObblPerGroup = 0
            creditsEsentatiPerGroup = 0
            contCreditsMancantiPerGroup = 0
            contCreditsMancantiSpecificiPerGroup = 0
            contCreditsMancantiEsclusi = 0
            contCreditsMancantiSpecificiEsclusi = 0

            ' The default myFirstYear of -1 lets every constraint year through.
            For Each vincoloAnno As clsVincoliPeriodo In vincoliPerioda.vincoliSingoloAnno
                If vincoloAnno.Anno >= myFirstYear Then
                    ' creditsTempEsent is the general plus specific exempted credits for the year.
                    ' Specific exemptions therefore count toward both the computable check and the
                    ' specific check at group level.
                    creditsPerYearEsentati = creditsPerYearEsentati + GetCreditiEsentatiPerAnno(vincoloAnno.Anno)
                    creditsPerYearEsentatiSpecifici = creditsPerYearEsentatiSpecifici + GetCreditiEsentatiPerAnnoSpecifici(vincoloAnno.Anno)
                    creditsTempEsent = creditsPerYearEsentati + creditsPerYearEsentatiSpecifici

                    'totalizzo per period/groupPeriod/EvFormPart
                    For Each rowAccrediti As DataRow In dsLoadData.Tables("Accrediti").Rows
                        ' Every Accrediti row is scanned once per counted year. The one hard-coded
                        ' constraint year also takes rows dated in the year before it, matching
                        ' the extra year mapping in ConteggioComplessivoPeriodo.
                        Dim checkAccredito As Boolean = False

                        If vincoloAnno.Anno = 2014 Then
                            If CDate(rowAccrediti.Item("DataEvento")).Year = 2013 _
                                Or CDate(rowAccrediti.Item("DataEvento")).Year = vincoloAnno.Anno Then
                                checkAccredito = True
                            End If
                        Else
                            If CDate(rowAccrediti.Item("DataEvento")).Year = vincoloAnno.Anno Then
                                checkAccredito = True
                            End If
                        End If

                        ' Matching rows pass the same validity test as in
                        ' ConteggioComplessivoPeriodo before being summed for the year.
                        If checkAccredito Then

                            If datiVerifica.Periodo = Nothing Then datiVerifica.Periodo = vincoloAnno.Anno.ToString

                            'If Presenza o in generale accredito valido
                            If Not IsDBNull(rowAccrediti.Item("DataEvento")) And _
                            (Not IsDBNull(rowAccrediti.Item("flgAnnullato")) AndAlso Not CBool(rowAccrediti.Item("flgAnnullato"))) And _
                            (Not IsDBNull(rowAccrediti.Item("flgDisabilitato")) AndAlso Not CBool(rowAccrediti.Item("flgDisabilitato"))) And _
                            Not IsDBNull(rowAccrediti.Item("NumCrediti")) And _
                            Not IsDBNull(rowAccrediti.Item("DataApprovazione")) Then

                                'Conteggio crediti globali per anno anche non categorizzati
                                creditsPerYear += CDbl(rowAccrediti.Item("NumCrediti")) / 10
                                'Cnteggio Crediti obbligatori specifici
                                If CBool(rowAccrediti.Item("flgCreditiSpecifici")) Then
                                    creditsObbligPerYear += CDbl(rowAccrediti.Item("NumCrediti")) / 10
                                End If

                                ' Only categorized, non-specific credits go into the per-type
                                ' yearly bucket; specific credits count toward
                                ' creditsObbligPerYear instead, and both kinds count in
                                ' creditsPerYear.
                                If Not CBool(rowAccrediti.Item("flgCreditiSpecifici")) And Not IsDBNull(rowAccrediti.Item("IDEvFormParticolare")) AndAlso CInt(rowAccrediti.Item("IDEvFormParticolare")) > 0 Then
                                    dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(CInt(rowAccrediti.Item("IDEvFormParticolare"))).IncrTotCrediti(CDbl(rowAccrediti.Item("NumCrediti")) / 10)
                                End If
                                If Not CBool(rowAccrediti.Item("flgAutocertificato")) Then
                                    contCreditsCertifTemp += CDbl(rowAccrediti.Item("NumCrediti")) / 10
                                End If
                                If CBool(rowAccrediti.Item("flgAutocertificato")) Then
                                    contCreditsAutocertTemp += CDbl(rowAccrediti.Item("NumCrediti")) / 10
                                End If
                            End If

                        End If
                    Next

                    ' The year's type totals are capped as in ConteggioComplessivoPeriodo, but
                    ' every year uses the instance's IDVingoloGruppoAnni. The capped amounts
                    ' accumulate in CheckMax for the group check and also sum into creditsTemp,
                    ' the year's computable credits. Example: type 13 with 12 credits in a group-1
                    ' year adds 10 to both.
                    For Each key_IDEvForm As Integer In dictTotCreditiCategorizzatiPeriodoGruppoPeriodi.Keys
                        If IDVingoloGruppoAnni = 1 Then
                            If key_IDEvForm = 3 Then
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 15, 15, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                creditsTemp += IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 15, 15, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                            ElseIf key_IDEvForm = 5 Or key_IDEvForm = 6 Or key_IDEvForm = 7 Or _
                            key_IDEvForm = 10 Or key_IDEvForm = 11 Or key_IDEvForm = 12 Then
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 5, 5, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                creditsTemp += IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 5, 5, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                            ElseIf key_IDEvForm = 13 Then
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 10, 10, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                creditsTemp += IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > 10, 10, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                            ElseIf dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti > 0 Then
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                creditsTemp += IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                            Else
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                                creditsTemp += dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti
                            End If
                        Else
                            If dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti > 0 Then
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti))
                                creditsTemp += IIf(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti > dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).maxCrediti, dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                            Else
                                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvForm).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti)
                                creditsTemp += dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).totCrediti
                            End If

                        End If
                        ' Zeroing lets the next counted year fill the same buckets from nothing,
                        ' while CheckMax keeps running across the group.
                        dictTotCreditiCategorizzatiPeriodoGruppoPeriodi(key_IDEvForm).AzzeraTotCrediti()
                    Next

                    ' Yearly figures are added into the group totals before they are reset below.
                    creditsTotPerGroup += creditsPerYear
                    creditsEsentatiPerGroup += creditsTempEsent
                    creditsEsentatiObblPerGroup += creditsPerYearEsentatiSpecifici
                    creditsCertifPerGroup += contCreditsCertifTemp
                    creditsAutocertifPerGroup += contCreditsAutocertTemp
                    creditsObbligPerGroup += creditsObbligPerYear

                    datiVerifica.ConteggioCreditiTotali = creditsPerYear
                    ' A year is marked exempted when either exempt figure is positive; otherwise
                    ' the exempt fields keep the values CleanData left.
                    If creditsTempEsent > 0 Or creditsPerYearEsentatiSpecifici > 0 Then
                        datiVerifica.DescEsentato = "Si"
                        datiVerifica.ConteggioCreditiEsentati = creditsTempEsent
                        datiVerifica.ConteggioCreditiEsentatiObbligatori = creditsPerYearEsentatiSpecifici
                    End If
                    datiVerifica.ConteggioCreditiComputabili = creditsTemp
                    datiVerifica.ConteggioCreditiCertificati = contCreditsCertifTemp
                    datiVerifica.ConteggioCreditiAutocertificati = contCreditsAutocertTemp
                    datiVerifica.ConteggioCreditiObbligatori = creditsObbligPerYear

                    ' Yearly records carry OK flags in both branches; the pass or fail test is
                    ' made only on the group record.
                    datiVerifica.flgCreditiComputabiliOk = True
                    datiVerifica.flgCreditiObbligatoriOk = True
                    datiVerifica.flgPeriodoOk = True

                    datiVerifica.ConteggioCreditiMancanti = contCreditsMancantiPerYear
                    datiVerifica.ConteggioCreditiMancantiSpecifici = contCreditsMancantiSpecificiPerYear

                    ' The year accumulators are reset so the next year starts from zero; the group
                    ' totals and CheckMax keep running.
                    creditsPerYear = 0
                    creditsTemp = 0
                    contCreditsCertifTemp = 0
                    contCreditsAutocertTemp = 0
                    creditsObbligPerYear = 0
                    creditsTempEsent = 0
                    creditsPerYearEsentati = 0
                    creditsPerYearEsentatiSpecifici = 0
                    contCreditsMancantiPerYear = 0
                    contCreditsMancantiSpecificiPerYear = 0
                    ' Each counted year adds one third of the group minimum. For example, a
                    ' NumMinCrediti of 60 over three counted years gives 60, while one year
                    ' skipped by myFirstYear leaves 40.
                    creditsObblPerGroup = creditsObblPerGroup + (vincoliPerioda.NumMinCrediti / 3)
                    creditsObblTemp = creditsObblTemp + (vincoliPerioda.NunMinCreditiObl / 3)
                Else

                    ' Years before myFirstYear get a record with passing flags and no counts, and
                    ' their share of the minimums goes to the Esclusi totals instead.
                    datiVerifica.flgCreditiComputabiliOk = True

                    datiVerifica.flgCreditiObbligatoriOk = True


                    datiVerifica.flgPeriodoOk = True
                    contCreditsMancantiEsclusi += vincoliPerioda.NumMinCrediti / 3
                    contCreditsMancantiSpecificiEsclusi += vincoliPerioda.NunMinCreditiObl / 3
                End If
                ' Hashtable.Add throws on a repeated key, so two constraint rows for the same year
                ' stop the run; CleanData then clears the struct for the next year.
                p_DatiVerifiche.Add(vincoloAnno.Anno.ToString, datiVerifica)
                datiVerifica.CleanData()
            Next

            ' After all years, the group's year-capped type totals are rolled into parent totals
            ' and capped per group as in ConteggioComplessivoPeriodo, here through
            ' AssegnaTotCrediti.
            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax.Keys
                If dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).iDEvFormParticolarePadre > 0 Then
                    dictTotCreditiCategorizzatiTemp(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).iDEvFormParticolarePadre).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).totCrediti)
                Else
                    dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).IncrTotCrediti(dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).totCrediti)
                End If
                dictTotCreditiCategorizzatiPeriodoGruppoPeriodiCheckMax(key_IDEvFormPadre).AzzeraTotCrediti()
            Next

            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiTemp.Keys
                If IDVingoloGruppoAnni = 1 Then
                    If key_IDEvFormPadre = 101 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AssegnaTotCrediti(IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > 15, 15, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti))
                    ElseIf key_IDEvFormPadre = 103 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AssegnaTotCrediti(IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > 30, 30, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti))
                    ElseIf dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni > 0 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AssegnaTotCrediti(IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti))
                    Else
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AssegnaTotCrediti(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                    End If
                Else
                    If dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni > 0 Then
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AssegnaTotCrediti(IIf(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti > dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).maxCreditiGruppoAnni, dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti))
                    Else
                        dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AssegnaTotCrediti(dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti)
                    End If
                End If
            Next

            ' The sum of the capped parent totals gives the group's computable credits.
            For Each key_IDEvFormPadre As Integer In dictTotCreditiCategorizzatiTemp.Keys
                creditsPerGroupPeriods += dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).totCrediti
                dictTotCreditiCategorizzatiTemp(key_IDEvFormPadre).AzzeraTotCrediti()
            Next

            ' The same struct is cleared and reused for the group record.
            datiVerifica.CleanData()
            datiVerifica.Periodo = vincoliPerioda.Descrizione

            ' Minimums from counted years only; shares from skipped years are not included.
            datiVerifica.CreditiMinimiDaRegolamento = creditsObblPerGroup
            datiVerifica.CreditiObbligatoriMinimiDaRegolamento = creditsObblTemp
            datiVerifica.ConteggioCreditiTotali = creditsTotPerGroup
            datiVerifica.ConteggioCreditiEsentati = creditsEsentatiPerGroup
            datiVerifica.ConteggioCreditiEsentatiObbligatori = creditsEsentatiObblPerGroup
            datiVerifica.ConteggioCreditiComputabili = creditsPerGroupPeriods
            datiVerifica.ConteggioCreditiCertificati = creditsCertifPerGroup
            datiVerifica.ConteggioCreditiAutocertificati = creditsAutocertifPerGroup
            datiVerifica.ConteggioCreditiObbligatori = creditsObbligPerGroup

            ' Computable, exempted and specific credits together must reach the group minimum, or
            ' the gap is recorded. Example: a minimum of 60 with 40 computable, 5 exempted and 10
            ' specific gives 55, so 5 are missing and flgCreditiComputabiliOk is not set here.
            If CDbl(creditsEsentatiPerGroup + creditsPerGroupPeriods + creditsObbligPerGroup) >= creditsObblPerGroup Then
                datiVerifica.flgCreditiComputabiliOk = True
            Else
                contCreditsMancantiPerGroup += creditsObblPerGroup - (creditsPerGroupPeriods + creditsEsentatiPerGroup + creditsObbligPerGroup)
            End If

            ' Specific credits plus specific exemptions are tested against the specific minimum in
            ' the same way.
            If CDbl(creditsEsentatiObblPerGroup + creditsObbligPerGroup) >= creditsObblTemp Then
                datiVerifica.flgCreditiObbligatoriOk = True
            Else
                contCreditsMancantiSpecificiPerGroup += creditsObblTemp - (creditsObbligPerGroup + creditsEsentatiObblPerGroup)
            End If

            ' checkFlgPeriodo starts True and only this group test can clear it, so the overall
            ' flag follows flgPeriodoOk of the group.
            If datiVerifica.flgCreditiComputabiliOk And datiVerifica.flgCreditiObbligatoriOk Then
                datiVerifica.flgPeriodoOk = True
            Else
                checkFlgPeriodo = False
            End If

            If checkFlgPeriodo Then
                datiVerifica.flgVerificaComplessivaOk = True
            End If

            ' Missing credits come only from the group test, since the yearly records carry none.
            datiVerifica.ConteggioCreditiMancanti = contCreditsMancantiPerGroup
            datiVerifica.ConteggioCreditiMancantiSpecifici = contCreditsMancantiSpecificiPerGroup

            ' If Descrizione equals one of the year keys already added, Hashtable.Add throws.
            p_DatiVerifiche.Add(vincoliPerioda.Descrizione, datiVerifica)
            datiVerifica.CleanData()

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Creates one accumulator per event-type row, keyed by IDEvFormParticolare, holding its parent
    ''' ID, MaxCrediti, MaxCreditiGruppoAnni and a zero total. The caller's dictionary is filled in
    ''' place. A duplicate ID, or a DBNull in either cap column, throws inside the loop; the error
    ''' is logged and swallowed, leaving only the entries added before it.
    ''' </summary>
    Public Shared Sub InitCreditiCategorizzatiPeriodoGruppoPeriodi(ByVal parDT As DataTable, _
                                                                   ByRef parTotCreditiCategorizzatiPeriodoGruppoPeriodi As Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi))
        Dim iDEvform As Integer
        Dim structPeriodo As structPerConteggiPeriodoGruppiPeriodi

        Try
            For Each row As DataRow In parDT.Rows

                iDEvform = CInt(row.Item("IDEvFormParticolare"))
                structPeriodo = Nothing
                structPeriodo = New structPerConteggiPeriodoGruppiPeriodi

                If IsDBNull(row.Item("IDEvFormParticolarePadre")) Then
                    ' 0 marks a type with no parent, which the roll-up uses to keep the type under
                    ' its own ID.
                    structPeriodo.iDEvFormParticolarePadre = 0
                Else
                    structPeriodo.iDEvFormParticolarePadre = CInt(row.Item("IDEvFormParticolarePadre"))
                End If
                structPeriodo.maxCrediti = CInt(row.Item("MaxCrediti"))
                structPeriodo.maxCreditiGruppoAnni = CInt(row.Item("MaxCreditiGruppoAnni"))
                structPeriodo.totCrediti = 0

                ' Dictionary.Add throws on a repeated ID, which ends the fill at that row.
                parTotCreditiCategorizzatiPeriodoGruppoPeriodi.Add(iDEvform, structPeriodo)
            Next
        Catch ex As Exception
            Call ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Creates one parent total per event-type row, keyed by IDEvFormParticolare and carrying only
    ''' the type's group cap. Because the keys are type IDs, any parent ID referenced in the table
    ''' must itself be a row there. Errors are logged and swallowed as in the method above.
    ''' </summary>
    Public Shared Sub InitCreditiCategorizzatiTemp(ByVal parDT As DataTable, _
                                                   ByRef parTotCreditiCategorizzatiTemp As Dictionary(Of Integer, structConteggiTemp))
        Dim iDEvform As Integer
        Dim structParPeriodoGruppiPeriodi As structConteggiTemp

        Try
            For Each row As DataRow In parDT.Rows

                iDEvform = CInt(row.Item("IDEvFormParticolare"))
                structParPeriodoGruppiPeriodi = Nothing
                structParPeriodoGruppiPeriodi = New structConteggiTemp

                'serve a controllare che nel caso un IDEvFormPartPadre abbia dei figli che abbiano un maxCreditiGruppo puoi assegnare questo valore al padre
                structParPeriodoGruppiPeriodi.maxCreditiGruppoAnni = CInt(row.Item("MaxCreditiGruppoAnni"))
                structParPeriodoGruppiPeriodi.totCrediti = 0

                ' The entry starts at zero; the counting methods add into it and zero it again
                ' after each group.
                parTotCreditiCategorizzatiTemp.Add(iDEvform, structParPeriodoGruppiPeriodi)
            Next
        Catch ex As Exception
            Call ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the type's row in the loaded L_EvFormParticolari table and reports whether its
    ''' parent column holds a value. An unknown ID makes Select return no rows, so indexing it
    ''' throws; that error is logged and rethrown.
    ''' </summary>
    Public Function HasIDEvFormParticolarePadre(ByVal idEvFormPart As Integer) As Boolean
        Try
            Dim condFind As Boolean = False
            Dim idEvFormPartPadre As Object = Nothing
            idEvFormPartPadre = Me.dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0).Item("IDEvFormParticolarePadre")
            If Not IsNothing(idEvFormPartPadre) And Not IsDBNull(idEvFormPartPadre) Then
                condFind = True
            End If
            Return condFind
        Catch ex As Exception
            Call ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the type's parent ID. The Object is converted to Integer on return, so a type
    ''' without a parent throws there; HasIDEvFormParticolarePadre is the check to call first.
    ''' </summary>
    Public Function GetIDEvFormParticolarePadre(ByVal idEvFormPart As Integer) As Integer
        Try
            Dim idEvFormPartPadre As Object = Nothing
            idEvFormPartPadre = Me.dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0).Item("IDEvFormParticolarePadre")
            Return idEvFormPartPadre
        Catch ex As Exception
            Call ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' True only when MaxCreditiGruppoAnni holds a value above 0, matching the rule in the counting
    ''' methods that 0 means no group cap.
    ''' </summary>
    Public Function HasLimiteCreditiGruppoPeriodi(ByVal idEvFormPart As Integer) As Boolean
        Try
            Dim condFind As Boolean = False
            Dim maxCreditiPerGruppoPeriodo As Object = Nothing
            maxCreditiPerGruppoPeriodo = Me.dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0).Item("MaxCreditiGruppoAnni")
            If Not IsNothing(maxCreditiPerGruppoPeriodo) And Not IsDBNull(maxCreditiPerGruppoPeriodo) AndAlso CInt(maxCreditiPerGruppoPeriodo) > 0 Then
                condFind = True
            End If
            Return condFind
        Catch ex As Exception
            Call ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns MaxCreditiGruppoAnni converted to Double. A DBNull value makes the conversion throw,
    ''' and the error is logged and rethrown, so HasLimiteCreditiGruppoPeriodi is the guard to call
    ''' first.
    ''' </summary>
    Public Function GetLimiteCreditiEvFormParticolariGruppoPeriodi(ByVal idEvFormPart As Integer) As Double
        Try
            Return Me.dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0).Item("MaxCreditiGruppoAnni")
        Catch ex As Exception
            Call ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Function

End Class
