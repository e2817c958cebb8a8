' Computes one person's credit totals and the yearly and group-of-years compliance checks over a
' date range, reading from an OleDb database, or from a clsCreditsCache when one is given. The
' constructor stores the inputs and loads the conditioning periods, and the Load methods fill
' named tables of dsLoadData. ConteggioComplessivoPeriodo makes one pass over the Accrediti table
' to build running and per-category totals. ConteggiVerifiche rebuilds p_DatiVerifiche with one
' entry per year plus a group summary. Both read the particular-event, exemption, period and
' person tables through the limit and minimum functions, so those tables must be loaded first.
Option Compare Text

''' <summary>
''' Overrides the loading and counting steps of IXVEBEX.clsComputeCredits and adds per-category
''' totals that ConteggioComplessivoPeriodo fills.
''' </summary>
Public Class clsComputeCredits_COM_2016
    Inherits IXVEBEX.clsComputeCredits

#Region "Campi ODCEC"


#End Region

#Region "Proprieta"
    ''' <summary>
    ''' Category totals are in credits, that is NumCrediti divided by 10. They keep their zero
    ''' defaults until ConteggioComplessivoPeriodo reaches its final assignments, so an exception
    ''' before that point leaves them unchanged.
    ''' </summary>
    Protected p_totCreditiGradRevCont As Double
    Protected p_totCreditiAbilRLG_MaterieGruppoA As Double
    Protected p_totCreditiAbilRLG_MaterieGruppoB As Double
    Protected p_totCreditiAbilRLG_MaterieGruppoC As Double
    ''' <summary>
    ''' Receives TotCreditiRLGBeC, the combined total of rows tagged with the group B, group C or
    ''' B-and-C code. A row carrying two of those codes is added once per code.
    ''' </summary>
    Protected p_totCreditiAbilRLNonCaratterizzanti As Double
    ''' <summary>
    ''' Receives TotCreditiRLGNoCaratterizzanti: the credits of rows that match none of the A, B, C
    ''' or B-and-C codes and that IsRiportoSAF does not judge to be SAF carry-overs.
    ''' </summary>
    Protected p_totCreditiAbilRLNonUtili As Double
    ''' <summary>
    ''' Unlike the other category totals, SAF credits are taken without the IsRiportoSAF exclusion.
    ''' A row whose IDEvFormParticolare is 29 also counts here even without the SAF code.
    ''' </summary>
    Protected p_totCreditiCorsi_SAF As Double
    ''' <summary>
    ''' Credits of rows carrying the OCC code in any of the five CodTipoAbilitazione columns,
    ''' excluding SAF carry-overs.
    ''' </summary>
    Protected p_totCrediti_OCC As Double

    ''' <summary>
    ''' Read-only views over the fields above; reading any of them before
    ''' ConteggioComplessivoPeriodo has completed returns 0.
    ''' </summary>
    Public ReadOnly Property TotCreditiGradRevCont As Double
        Get
            Return p_totCreditiGradRevCont
        End Get
    End Property

    Public ReadOnly Property totCreditiAbilRLG_MaterieGruppoA As Double
        Get
            Return p_totCreditiAbilRLG_MaterieGruppoA
        End Get
    End Property

    Public ReadOnly Property totCreditiAbilRLG_MaterieGruppoB As Double
        Get
            Return p_totCreditiAbilRLG_MaterieGruppoB
        End Get
    End Property

    Public ReadOnly Property totCreditiAbilRLG_MaterieGruppoC As Double
        Get
            Return p_totCreditiAbilRLG_MaterieGruppoC
        End Get
    End Property

    Public ReadOnly Property totCreditiAbilRLNonCaratterizzanti As Double
        Get
            Return p_totCreditiAbilRLNonCaratterizzanti
        End Get
    End Property

    Public ReadOnly Property totCreditiAbilRLNonUtili As Double
        Get
            Return p_totCreditiAbilRLNonUtili
        End Get
    End Property
    Public ReadOnly Property totCreditiCorsi_SAF As Double
        Get
            Return p_totCreditiCorsi_SAF
        End Get
    End Property

    Public ReadOnly Property totCrediti_OCC As Double
        Get
            Return p_totCrediti_OCC
        End Get
    End Property
#End Region


#Region "Costruttore"
    ''' <summary>
    ''' Stores the inputs, then calls Init and LoadPeriodiCondizionamentoCFP. The assignments must
    ''' come first because the period load reads IDPersonaReport, connection and p_CreditsCache.
    ''' </summary>
    Sub New(ByVal cTipoOrd As String, ByVal conn As OleDb.OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date, Optional ByVal askingForm As Form = Nothing, Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, Optional ByVal parIDRegolamento As Integer = 0)

        MyBase.New()

        Try
            Category = cTipoOrd
            IDRegolamento = parIDRegolamento
            connection = conn
            Me.askingForm = askingForm

            IDPersonaReport = IDPersona

            p_dateFrom = dateStart
            p_yearFrom = p_dateFrom.Year

            p_dateTo = dateStop
            p_yearTo = p_dateTo.Year

            ' Starts empty, so an instance on which ConteggiVerifiche never gets past
            ' CheckBondOnPeriod still exposes an empty verification table.
            p_DatiVerifiche = New Hashtable
            ' With a Nothing cache, each Load method in this class queries the database; with a
            ' cache, each one adds a fresh table and fills it from the cache instead.
            p_CreditsCache = parCacheCreditsData

            Init()
            ' Loaded at construction rather than on demand, so the NonEsercitaProfessione start
            ' and end fields are set before any counting method runs.
            LoadPeriodiCondizionamentoCFP()

        Catch ex As Exception

            ' Not rethrown: a failure in Init or in the period load reaches the caller only
            ' through the log, and the instance may be only partly initialised.
            Call ErrorLog.Log(ex, False, "", True, True)

        End Try

    End Sub
#End Region

#Region "Metodi di caricamento dati"


    ''' <summary> 
    ''' Carica i dati degli eventoformativo
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public Overrides Sub LoadDataEvFormParticolari()

        Dim sql As String
        Try


            ' The cache path and the database path produce a table with the same name.
            ' GetLimiteCreditiEvFormParticolari later reads its MaxCrediti column by
            ' IDEvFormParticolare.
            If IsNothing(p_CreditsCache) Then
                sql = "SELECT L_EvFormParticolari.IDEvFormParticolare, " & _
                             "L_EvFormParticolari.Descrizione, " & _
                             "L_EvFormParticolari.NumCrediti, " & _
                             "L_EvFormParticolari.MaxCrediti, " & _
                             "L_EvFormParticolari.flgValidoPerEventiInterni " & _
                      "FROM L_EvFormParticolari "


                ' Loads through daLoadData into dsLoadData under the name L_EvFormParticolari. The
                ' query has no WHERE clause, so every particular-event type is loaded, which the
                ' capping loops need because they ask GetLimiteCreditiEvFormParticolari for every
                ' ID from 1 to numEvFormParticolari.
                DataUtils.LoadSchemaAndData(Me.connection, _
                                  Me.dsLoadData, _
                                  "L_EvFormParticolari", _
                                  Me.daLoadData, _
                                  sql, _
                                  "", _
                                  False, _
                                  Data.CommandType.Text, _
                                  Nothing)
            Else
                ' Tables.Add throws DuplicateNameException when a table of this name already
                ' exists, so on the cache path this method can run only once per dataset. The
                ' exception is caught and logged.
                dsLoadData.Tables.Add(New DataTable("L_EvFormParticolari"))

                p_CreditsCache.GetEvFormParticolariData(dsLoadData.Tables("L_EvFormParticolari"))

            End If

        Catch ex As Exception

            Call ErrorLog.Log(ex, False, "", True, True)

        End Try

    End Sub
    Public Overrides Sub LoadExemptions()

        '*
        '*  Questa funzione carica tutte le esenzioni della persona in esame che vengono poi contabilizzate per 
        '*  generare la tabella delle esenzioni.
        '*

        Dim sql As String
        ' Holds the raw exemption rows, which GetExemptionsCreditsData passes into the dsLoadData
        ' PersoneEsenzioni table. The counting methods read FlgCalc, CFPCalc and CFPOblCalc from
        ' that table, columns this query does not select.
        Dim dtPersoneEsenzioni As DataTable


        Try
            If IsNothing(p_CreditsCache) Then
                dtPersoneEsenzioni = New DataTable

                ' Rows are ordered by start date, then end date. IDPersonaReport is an Integer, so
                ' concatenating it into the SQL yields a plain number.
                sql = "SELECT PersoneEsenzioni.IDPersona, " & _
                           "PersoneEsenzioni.IDEsenzione, " & _
                           "PersoneEsenzioni.DataInizioEsenzione, " & _
                           "PersoneEsenzioni.DataFineEsenzione, " & _
                           "PersoneEsenzioni.DataParto, PersoneEsenzioni.AnnoEsenzione, " & _
                           "PersoneEsenzioni.NumCreditiEsentati, " & _
                           "PersoneEsenzioni.NumCreditiEsentatiMatObl, " & _
                           "PersoneEsenzioni.NoteEsenzione, " & _
                           "PersoneEsenzioni.DescrizioneEsenzione " & _
                    "FROM PersoneEsenzioni " & _
                    "WHERE (PersoneEsenzioni.IDPersona = " & IDPersonaReport.ToString & ") " & _
                    "ORDER BY PersoneEsenzioni.DataInizioEsenzione, PersoneEsenzioni.DataFineEsenzione"

                DataUtils.LoadSchemaAndData(Me.connection, _
                                  dtPersoneEsenzioni, _
                                  sql, _
                                  "", _
                                  False, _
                                  Data.CommandType.Text, _
                                  Nothing)

                ' On the database path an existing table is cleared and reused, so repeated calls
                ' do not fail. The cache branch below adds the table unconditionally and raises
                ' DuplicateNameException on a second call, which is then logged.
                If Not IsNothing(Me.dsLoadData.Tables("PersoneEsenzioni")) Then
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If

                GetExemptionsCreditsData(IDPersonaReport, dtPersoneEsenzioni, dsLoadData.Tables("PersoneEsenzioni"))
            Else

                dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))

                p_CreditsCache.GetExemptionsCreditsData(IDPersonaReport, dsLoadData.Tables("PersoneEsenzioni"))

            End If

        Catch ex As Exception

            ' Logged and swallowed. If the table was never added, ConteggioComplessivoPeriodo
            ' fails later when it enumerates PersoneEsenzioni.
            Call ReallyCommonCommand.Log(ex, False, "", True, True)

        End Try


    End Sub
    ''' <summary>
    ''' esegue il caricamento dei dati dei crediti dalla tabella accrediti di interesse considerando le edizioni master. Il caricamento avviene nella tabella AccreditiMaster.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub LoadCreditsMaster()

        ' Loads this person's credits whose edition and event are both flagged master and whose
        ' event has flgIsAnagraficaMaster False, into the AccreditiMaster table ordered by event
        ' date.
        Dim sql As String
        Try

            If IsNothing(p_CreditsCache) Then

                sql = "SELECT Accrediti.flgDisabilitato, Accrediti.IDEdizione, " & _
                            "Edizioni.TipoEdizione, Edizioni.IDEvForm, " & _
                            "EvForm.TitoloEvForm, " & _
                            "Accrediti.NumCrediti, " & _
                            "Accrediti.AnnoAccredito, " & _
                            "Accrediti.CodQualitaEvForm, " & _
                            "Accrediti.DataEvento, " & _
                            "Accrediti.DataApprovazione, " & _
                          "Accrediti.IDEvFormParticolare, " & _
                          "Accrediti.flgCreditiSpecifici, " & _
                                "Accrediti.flgAutocertificato, " & _
                                "Accrediti.flgAnnullato, " & _
                          "Accrediti.TipoAnnullamento, " & _
                          "Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine " & _
                    "FROM EvForm RIGHT JOIN (Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) ON EvForm.IDEvForm = Edizioni.IDEvForm " & _
                    "WHERE   ( "


                ' The date filter is added only when both bounds are set. A dateFrom equal to the
                ' default Date value, or a dateTo of Date.MaxValue, loads credits of every date.
                If dateFrom <> CDate(Nothing) And dateTo <> Date.MaxValue Then
                    ' Dates are written with ToString in the current culture and parsed back by
                    ' the database's CDate, so both sides must agree on the date format.
                    sql &= "( (Accrediti.DataEvento >= CDate('" & dateFrom.ToString & "')) And (Accrediti.DataEvento <= CDate('" & dateTo.ToString & "')))" & _
                       "And "

                End If
                ' Testing Edizioni.flgMaster and EvForm.flgMaster for True drops rows whose outer
                ' joins found no match, because a NULL flag is not True.
                sql &= "(Accrediti.IDPersona = " & IDPersonaReport.ToString & ") And " & _
                            "(Edizioni.flgMaster = True) And " & _
                            " (EvForm.flgMaster = True) And " & _
                            " (EvForm.flgIsAnagraficaMaster = False)" & _
                            ") " & _
                    "ORDER BY Accrediti.DataEvento "

                DataUtils.LoadSchemaAndData(Me.connection, _
                         Me.dsLoadData, _
                         "AccreditiMaster", _
                         Me.daLoadData, _
                         sql, _
                         "", _
                         False, _
                         Data.CommandType.Text, _
                         Nothing)
            Else

                dsLoadData.Tables.Add(New DataTable("AccreditiMaster"))

                ' Only the person ID is passed to the cache; the date bounds used in the SQL above
                ' are not part of this call.
                p_CreditsCache.GetCreditsData(IDPersonaReport, dsLoadData.Tables("AccreditiMaster"))

            End If


        Catch ex As Exception

            Call ErrorLog.Log(ex, False, "", True, True)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the person's conditioning periods, whose types are told apart later through
    ''' IDTipoPeriodoCondizionamentoCFP. It then records the start and end dates of the
    ''' NonEsercitaProfessione period.
    ''' </summary>
    Public Sub LoadPeriodiCondizionamentoCFP()

        Dim sql As String
        Dim rowsAnnoNoEsercizioProfessione() As DataRow

        Try

            If IsNothing(p_CreditsCache) Then

                ' Rows are requested newest first, by start date and then end date, both
                ' descending.
                sql = "SELECT PersonePeriodiCondizionamentoCFP.IDPersonaPeriodoCondizionamentoCFP, " & _
                            "PersonePeriodiCondizionamentoCFP.IDPersona, " & _
                            "PersonePeriodiCondizionamentoCFP.IDTipoPeriodoCondizionamentoCFP, " & _
                            "PersonePeriodiCondizionamentoCFP.DataInizioPeriodo, " & _
                            "PersonePeriodiCondizionamentoCFP.DataFinePeriodo, " & _
                            "PersonePeriodiCondizionamentoCFP.DescrizionePeriodoCondizionamentoCFP, " & _
                            "PersonePeriodiCondizionamentoCFP.NotePeriodo, " & _
                            "PersonePeriodiCondizionamentoCFP.flgModificabile, " & _
                            "PersonePeriodiCondizionamentoCFP.flgImportatoDaAlbo " & _
                    "FROM PersonePeriodiCondizionamentoCFP " & _
                    "WHERE (PersonePeriodiCondizionamentoCFP.IDPersona = " & IDPersonaReport.ToString & ") " & _
                    "ORDER BY PersonePeriodiCondizionamentoCFP.DataInizioPeriodo DESC, PersonePeriodiCondizionamentoCFP.DataFinePeriodo DESC "

                ' Clearing rather than re-adding lets the constructor's call and any later call
                ' share one table on the database path.
                If Not IsNothing(Me.dsLoadData.Tables("PersonePeriodiCondizionamentoCFP")) Then
                    dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersonePeriodiCondizionamentoCFP"))
                End If

                DataUtils.LoadSchemaAndData(Me.connection, _
                              Me.dsLoadData.Tables("PersonePeriodiCondizionamentoCFP"), _
                              sql, _
                              "", _
                              False, _
                              Data.CommandType.Text, _
                              Nothing)

            Else

                ' As in the other cache branches, the table is added unconditionally.
                dsLoadData.Tables.Add(New DataTable("PersonePeriodiCondizionamentoCFP"))

                p_CreditsCache.GetPeriods(IDPersonaReport, dsLoadData.Tables("PersonePeriodiCondizionamentoCFP"))

            End If


            ' Selects the rows of the NonEsercitaProfessione type.
            ' GetLimiteCreditiEvFormParticolari, GetNumMinCFPPeriodo and GetNumMinCFPGruppoPeriodi
            ' repeat the same filter on the table itself instead of using the two fields set here.
            rowsAnnoNoEsercizioProfessione = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPNonEsercitaProfessione_ODCEC)

            If rowsAnnoNoEsercizioProfessione.Length > 0 Then

                ' Only the first matching row is used. A NULL start or end becomes Date.MinValue,
                ' the same value stored when no such period exists, so in these fields an
                ' open-ended period and an absent one look alike.
                p_DataInizioNonEsercizioProfessione = NullToDate(rowsAnnoNoEsercizioProfessione(0)("DataInizioPeriodo"), Date.MinValue)
                p_DataFineNonEsercizioProfessione = NullToDate(rowsAnnoNoEsercizioProfessione(0)("DataFinePeriodo"), Date.MinValue)
            Else
                p_DataInizioNonEsercizioProfessione = Date.MinValue
                p_DataFineNonEsercizioProfessione = Date.MinValue
            End If

        Catch ex As Exception

            ' Logged and swallowed; the two date fields keep whatever they held before.
            Call ReallyCommonCommand.Log(ex, False, "", True, True)


        End Try

    End Sub


    ''' <summary>
    ''' Makes a single pass over Accrediti. It adds with += into p_TotCreditiPeriodo,
    ''' p_TotCreditiComputabili, p_TotCreditiObbl, p_TotCreditiCertificati,
    ''' p_TotCreditiAutocertificati and the exemption fields, so these start from whatever value
    ''' they already hold. The category totals, the annulled credits and the event count are
    ''' assigned with = at the end instead.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()

        Dim Anno As Integer
        Dim creditiEsentatiPeriodoGenerale As Double
        Dim TotCreditiEventi2Giorni As Double
        Dim TOT_CFP_OCC As Double

        'ODCEC
        Dim numTotEventiValidi As Double
        Dim totCredCFP_GradRevEntiLoc As Double
        Dim totCredRLG_MatGruppoA As Double
        Dim TotCredRLG_MatGruppoB As Double
        Dim TotCredRLG_MatGruppoC As Double
        Dim TotCreditiRLGBeC As Double
        Dim TotCreditiRLGNoCaratterizzanti As Double
        Dim TotCreditiCFPDeonSAF As Double
        Dim TotCreditiAnnullati As Double
        Dim i As Integer

        '-PROFESSIONISTI/------
        Dim numCFPEvFormParticolari(numEvFormParticolari) As Double
        '-----------------------

        Try


            ' -1 marks that no valid row has been seen yet. The first valid row of any kind sets
            ' the year used for capping.
            Anno = -1
            TotCreditiEventi2Giorni = 0
            creditiEsentatiPeriodoGenerale = 0
            totCredCFP_GradRevEntiLoc = 0
            totCredRLG_MatGruppoA = 0
            TotCredRLG_MatGruppoB = 0
            TotCredRLG_MatGruppoC = 0
            TotCreditiRLGBeC = 0
            TotCreditiRLGNoCaratterizzanti = 0
            TotCreditiCFPDeonSAF = 0
            TOT_CFP_OCC = 0
            '---------------------

            '-PROFESSIONISTI/------
            Array.Clear(numCFPEvFormParticolari, 0, numCFPEvFormParticolari.Length)
            '------------------------
            TotCreditiAnnullati = 0
            numTotEventiValidi = 0


            dicituraRiduzioneCFPOver65_ODCEC = ""
            Try

                ' DateInterval.Year counts calendar-year boundaries, not completed years, so
                ' someone born late in a year counts as one year older for the whole of each later
                ' year. The test passes if either end of the range reaches the age constant.
                If (DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC) Or (DateDiff(DateInterval.Year, DataNascita, dateTo) >= ISIConstants.etaPerRiduzioneCFP_ODCEC) Then
                    dicituraRiduzioneCFPOver65_ODCEC = "Al professionista è applicata la riduzione dei crediti professionali utili per l'assolvimento dell'obbligo formativo per compimento del 65° anno di età (come previsto da regolamento)"
                End If
            Catch ex As Exception
                ' Any failure of the age test leaves the notice empty instead of stopping the
                ' count.
                dicituraRiduzioneCFPOver65_ODCEC = ""
            End Try


            ' A row is valid when it has an event date, credits and an approval date, and both
            ' flgAnnullato and flgDisabilitato are present and False. The same test opens the
            ' per-year loop in ConteggiVerifiche.
            For Each irow As DataRow In dsLoadData.Tables("Accrediti").Rows

                If Not IsDBNull(irow.Item("DataEvento")) And
                    (Not IsDBNull(irow.Item("flgAnnullato")) AndAlso CBool(irow.Item("flgAnnullato")) = False) And
                    (Not IsDBNull(irow.Item("flgDisabilitato")) AndAlso CBool(irow.Item("flgDisabilitato")) = False) And
                    Not IsDBNull(irow.Item("NumCrediti")) And
                    Not IsDBNull(irow.Item("DataApprovazione")) Then

                    ' Particular-event credits are capped per bucket, and a bucket closes when a
                    ' particular-event row of another year appears. The caps match calendar years
                    ' only if rows arrive grouped by year: rows of 2016, then 2017, then 2016
                    ' produce three buckets.
                    If Anno = -1 Then Anno = CDate(irow.Item("DataEvento")).Year

                    ' NumCrediti is stored in tenths, so a stored 35 adds 3.5 credits. This total
                    ' includes credits on exempted dates and uncapped particular-event credits.
                    p_TotCreditiPeriodo += CDbl(irow.Item("NumCrediti")) / 10

                    '-PROFESSIONISTI/------
                    If Not IsDBNull(irow.Item("IDEvFormParticolare")) AndAlso CInt(irow.Item("IDEvFormParticolare")) > 0 AndAlso CInt(irow.Item("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
                        '------------------------

                        If CDate(irow.Item("DataEvento")).Year <> Anno Then

                            ' Closes the previous year's bucket: each ID's sum is capped at that
                            ' year's limit and added to p_TotCreditiComputabili together with the
                            ' ordinary credits. IIf evaluates both branches, so the limit is
                            ' looked up twice per ID, and a missing L_EvFormParticolari row for
                            ' any ID in the range raises an exception.
                            For i = 1 To (numCFPEvFormParticolari.Length - 1)
                                ' With 12 credits accumulated for an ID whose limit is 6, the IIf
                                ' yields 6; with 4 accumulated it yields 4.
                                creditiEsentatiPeriodoGenerale += CDbl(IIf(numCFPEvFormParticolari(i) > GetLimiteCreditiEvFormParticolari(i, Anno), GetLimiteCreditiEvFormParticolari(i, Anno), numCFPEvFormParticolari(i)))
                            Next

                            p_TotCreditiComputabili += (creditiEsentatiPeriodoGenerale + TotCreditiEventi2Giorni)

                            creditiEsentatiPeriodoGenerale = 0
                            TotCreditiEventi2Giorni = 0

                            Array.Clear(numCFPEvFormParticolari, 0, numCFPEvFormParticolari.Length)
                            Anno = CDate(irow.Item("DataEvento")).Year

                        End If


                        ' With the option on, particular-event credits are bucketed even on
                        ' exempted dates. With it off, they are bucketed only when
                        ' IsPersonExemptedForDate is False; on exempted dates this branch adds
                        ' nothing for them.
                        If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then

                            numCFPEvFormParticolari(CInt(irow.Item("IDEvFormParticolare"))) += CDbl(irow.Item("NumCrediti")) / 10
                        ElseIf Not IsPersonExemptedForDate(CDate(irow.Item("DataEvento"))) Then
                            'quando il cliente ODCEC sarà settato per la gestione dell'esenzione nel modo con tabella "PersonePeriodi", allora verrà installato un metodo chiamato FpcConfig.GetOptionValue(... "creditiComputabiliDuranteEsenzioneCNDCEC" ...) che restituisce vero se viene verificata una determinata condizione.
                            numCFPEvFormParticolari(CInt(irow.Item("IDEvFormParticolare"))) += CDbl(irow.Item("NumCrediti")) / 10

                        End If

                    End If


                    ' Credits marked specific add to p_TotCreditiObbl whatever their exemption or
                    ' particular-event status. CBool on a NULL flag throws and ends the count.
                    If CBool(irow.Item("flgCreditiSpecifici")) Then

                        p_TotCreditiObbl += CDbl(irow.Item("NumCrediti")) / 10

                    End If

                    ' Ordinary credits count uncapped: rows with no particular ID, with ID 0, or
                    ' with the IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC ID. That
                    ' ID never reaches its bucket in this method, so its slot stays 0 and the
                    ' capping loop adds nothing for it.
                    If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then

                        If IsDBNull(irow.Item("IDEvFormParticolare")) OrElse CInt(irow.Item("IDEvFormParticolare")) = 0 OrElse CInt(irow.Item("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                            TotCreditiEventi2Giorni += CDbl(irow.Item("NumCrediti")) / 10

                        End If
                    ElseIf Not IsPersonExemptedForDate(CDate(irow.Item("DataEvento"))) Then
                        'quando il cliente ODCEC sarà settato per la gestione dell'esenzione nel modo con tabella "PersonePeriodi", allora verrà installato un metodo chiamato FpcConfig.GetOptionValue(... "creditiComputabiliDuranteEsenzioneCNDCEC" ...) che restituisce vero se viene verificata una determinata condizione.
                        If IsDBNull(irow.Item("IDEvFormParticolare")) OrElse CInt(irow.Item("IDEvFormParticolare")) = 0 OrElse CInt(irow.Item("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
                            TotCreditiEventi2Giorni += CDbl(irow.Item("NumCrediti")) / 10
                        End If
                    Else
                        ' On an exempted date with the option off, only rows whose
                        ' CodQualitaEvForm is R count, and they count uncapped even with a
                        ' particular-event ID. An R row of 8 credits with a particular ID adds 8
                        ' here and nothing to its bucket.
                        If irow.Item("CodQualitaEvForm").ToString.Equals("R") Then
                            TotCreditiEventi2Giorni += CDbl(irow.Item("NumCrediti")) / 10
                        End If
                    End If


                    ' Given a non-null flag, a valid row lands in exactly one of certified or
                    ' self-certified. The two totals therefore add up to the credits added to
                    ' p_TotCreditiPeriodo in this pass.
                    If Not CBool(irow.Item("flgAutocertificato")) Then
                        p_TotCreditiCertificati += CDbl(irow.Item("NumCrediti")) / 10

                    End If


                    If CBool(irow.Item("flgAutocertificato")) Then
                        p_TotCreditiAutocertificati += CDbl(irow.Item("NumCrediti")) / 10

                    End If

                    ' The integer value of ContEventi is summed, not 1 per row, so a row with
                    ' ContEventi 2 adds 2 to the event count.
                    numTotEventiValidi += CInt(irow.Item("ContEventi"))

                    '---------

                    If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cAbilCOM_RevEntiLocali.ToUpper) AndAlso Not IsRiportoSAF(irow) Then 'ODCEC

                        ' SAF carry-over rows, as judged by IsRiportoSAF, are left out of this
                        ' total and out of the A, B, C, B-and-C and OCC totals.
                        totCredCFP_GradRevEntiLoc += (CDbl(irow.Item("NumCrediti")) / 10)

                    End If

                    ' Per-row flags: a row matching A sets the first flag, and a row matching B, C
                    ' or the combined code sets the second. Rows that set neither flag fall into
                    ' TotCreditiRLGNoCaratterizzanti below.
                    Dim flgAbilRLGPresente As Boolean = False
                    Dim flgAbilRLGBeC As Boolean = False

                    If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoA.ToUpper) AndAlso Not IsRiportoSAF(irow) Then 'ODCEC
                        totCredRLG_MatGruppoA += (CDbl(irow.Item("NumCrediti")) / 10)

                        flgAbilRLGPresente = True
                    End If

                    If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoB.ToUpper) AndAlso Not IsRiportoSAF(irow) Then 'ODCEC
                        TotCredRLG_MatGruppoB += (CDbl(irow.Item("NumCrediti")) / 10)
                        ' B and C credits also feed TotCreditiRLGBeC. A row of 4 credits tagged B
                        ' in one column and C in another adds 4 to each group and 8 to the
                        ' combined total.
                        TotCreditiRLGBeC += (CDbl(irow.Item("NumCrediti")) / 10)

                        flgAbilRLGBeC = True
                    End If

                    If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoC.ToUpper) AndAlso Not IsRiportoSAF(irow) Then 'ODCEC
                        TotCredRLG_MatGruppoC += (CDbl(irow.Item("NumCrediti")) / 10)
                        TotCreditiRLGBeC += (CDbl(irow.Item("NumCrediti")) / 10)

                        flgAbilRLGBeC = True
                    End If

                    If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cAbilRLG_MaterieGruppoBeC.ToUpper) AndAlso Not IsRiportoSAF(irow) Then 'ODCEC
                        ' The combined code adds to TotCreditiRLGBeC only, not to the separate B
                        ' or C totals.
                        TotCreditiRLGBeC += (CDbl(irow.Item("NumCrediti")) / 10)

                        flgAbilRLGBeC = True
                    End If

                    ' A SAF carry-over fails every tagged check above and so sets no flag; it is
                    ' excluded here explicitly so that it stays out of this total as well.
                    If flgAbilRLGPresente = False And flgAbilRLGBeC = False Then
                        If Not IsRiportoSAF(irow) Then
                            TotCreditiRLGNoCaratterizzanti += (CDbl(irow.Item("NumCrediti")) / 10)
                        End If
                    End If

                    ' When IDEvFormParticolare holds a value, ID 29 counts as SAF even without the
                    ' SAF code; when it is NULL, only the code columns decide. SAF carry-overs are
                    ' not excluded from this total.
                    If Not IsNothing(irow.Item("IDEvFormParticolare")) And _
                        Not IsDBNull(irow.Item("IDEvFormParticolare")) Then

                        If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Or CInt(irow.Item("IDEvFormParticolare")) = 29 Then
                            TotCreditiCFPDeonSAF += (CDbl(irow.Item("NumCrediti")) / 10)
                        End If

                    Else
                        If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Then
                            TotCreditiCFPDeonSAF += (CDbl(irow.Item("NumCrediti")) / 10)
                        End If
                    End If

                    If CheckCFPAbilitanti(irow, CodTipoAbilitazione.cCFPCorsi_OCC.ToUpper) AndAlso Not IsRiportoSAF(irow) Then 'ODCEC
                        TOT_CFP_OCC += (CDbl(irow.Item("NumCrediti")) / 10)
                    End If
                End If

            Next

            '-PROFESSIONISTI/------


            'calcolo finale num crediti evento formativo particolare in questione
            For i = 1 To (numCFPEvFormParticolari.Length - 1)
                ' Closes the last open bucket with the year last stored in Anno. If no row was
                ' valid, Anno is still -1 and GetLimiteCreditiEvFormParticolari is asked for year
                ' -1.
                creditiEsentatiPeriodoGenerale += CDbl(IIf(numCFPEvFormParticolari(i) > GetLimiteCreditiEvFormParticolari(i, Anno), GetLimiteCreditiEvFormParticolari(i, Anno), numCFPEvFormParticolari(i)))
            Next

            ' Adds the final bucket's capped particular credits and the ordinary credits; with no
            ' valid rows, both are 0.
            p_TotCreditiComputabili += (creditiEsentatiPeriodoGenerale + TotCreditiEventi2Giorni)

            For Each irow As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows

                ' FlgCalc chooses the source: False takes the stored NumCreditiEsentati and
                ' NumCreditiEsentatiMatObl, and True takes the computed CFPCalc and CFPOblCalc.
                ' NULL amounts count as 0, but a NULL FlgCalc makes CBool throw.
                If Not CBool(irow.Item("FlgCalc")) Then

                    p_TotCreditiEsentati = p_TotCreditiEsentati + NullToDouble(irow.Item("NumCreditiEsentati"), 0)
                    p_TotCreditiEsentatiObbl = p_TotCreditiEsentatiObbl + NullToDouble(NullToDouble(irow.Item("NumCreditiEsentatiMatObl"), 0), 0)

                Else
                    'crediti esenzione calcolati

                    p_TotCreditiEsentati = p_TotCreditiEsentati + NullToDouble(irow.Item("CFPCalc"), 0)
                    p_TotCreditiEsentatiObbl = p_TotCreditiEsentatiObbl + NullToDouble(NullToDouble(irow.Item("CFPOblCalc"), 0), 0)

                End If

            Next

            ' A second pass collects annulled credits. A row counts when it is annulled, not
            ' disabled, approved and dated, with NumCrediti above 0 as an integer, so a stored 25
            ' adds 2.5 to TotCreditiAnnullati.
            For Each irow As DataRow In dsLoadData.Tables("Accrediti").Rows


                If Not IsDBNull(irow.Item("DataEvento")) And (Not IsDBNull(irow.Item("flgAnnullato")) AndAlso CBool(irow.Item("flgAnnullato")) = True) And (Not IsDBNull(irow.Item("flgDisabilitato")) AndAlso CBool(irow.Item("flgDisabilitato")) = False) And (Not IsDBNull(irow.Item("NumCrediti")) AndAlso CInt(irow.Item("NumCrediti")) > 0) And _
                            Not IsDBNull(irow.Item("DataApprovazione")) Then


                    TotCreditiAnnullati += CDbl(irow.Item("NumCrediti")) / 10

                End If
            Next


            'inizializzazione delle variabili esposte attraverso il metodo Proprieta
            p_totCreditiGradRevCont = totCredCFP_GradRevEntiLoc
            ' These are assigned with = rather than +=, so unlike the inherited p_Tot fields they
            ' reflect only the latest run.
            p_totCreditiAbilRLG_MaterieGruppoA = totCredRLG_MatGruppoA
            p_totCreditiAbilRLG_MaterieGruppoB = TotCredRLG_MatGruppoB
            p_totCreditiAbilRLG_MaterieGruppoC = TotCredRLG_MatGruppoC
            p_totCreditiAbilRLNonCaratterizzanti = TotCreditiRLGBeC
            p_totCreditiAbilRLNonUtili = TotCreditiRLGNoCaratterizzanti
            p_totCreditiCorsi_SAF = TotCreditiCFPDeonSAF
            p_totCrediti_OCC = TOT_CFP_OCC


            p_TotCreditiAnnullati = TotCreditiAnnullati

            ' p_TotAccrediti receives the summed ContEventi of the valid rows.
            p_TotAccrediti = numTotEventiValidi

        Catch ex As Exception
            ' Rethrown to the caller, unlike the Load methods, which log and continue.
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds p_DatiVerifiche with one entry per year of the vincoli group, keyed by the year as
    ''' a string, and then a summary keyed by vincoli.Descrizione. Years before myFirstYear are not
    ''' counted; they are marked compliant and credited with a third of the triennium minima toward
    ''' the group check. The default of -1 counts every year.
    ''' </summary>
    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)
        '
        'Contatore dei crediti nel periodo
        Dim MyTotCreditiPeriodo As Double
        'Conteggio dei crediti computabili
        Dim MyTotCreditiComputabili As Double
        Dim numCFPEvFormParticolari(numEvFormParticolari) As Double
        Dim totCFPEvFormParticolari As Double
        'Totale dei crediti compessivo certificati
        Dim MyTotCreditiCertificati As Double
        'Conteggio dei crediti autocertificati
        Dim MyTotCreditiAutocertificati As Double
        'Conteggio dei crediti specifici
        Dim MyTotCreditiSpecifici As Double
        'Conteggio dei crediti esentati
        Dim MyTotCreditiEsentati As Double
        'Crediti mancanti, ovvero la differenza tra il numero minimo richiesto e quello conteggiato
        Dim MyTotCreditiMancanti As Double
        'Conteggio dei crediti esentati specifici
        Dim MyTotCreditiEsentatiSpecifici As Double
        Dim MyTotCreditiMancantiSpecifici As Double
        'totali del gruppo di anni
        Dim total_CreditiTotali_GruppoV As Double
        Dim total_CFPComputabili_GruppoV As Double
        Dim total_CrediCFP_Certificati_GruppoV As Double
        Dim total_CrediCFP_Autocertificati_GruppoV As Double
        Dim total_CrediCFP_Obbligatori_GruppoV As Double
        Dim total_CFPEsentati_GruppoV As Double
        Dim total_CreditiMancanti_GruppoV As Double
        Dim total_CFPEsentatiObbl_GruppoV As Double
        Dim total_CreditiMancantiSpecifici_GruppoV As Double
        Dim CreditiMancantiAnni As Double
        Dim CreditiMancantiAnniSpecifici As Double
        Dim total_CFPComputabili_SAF As Double
        Dim total_CFPComputabili_SAF_GruppoV As Double
        Dim PeriodoCompleto As Boolean
        Dim indice As Integer

        'ODCEC
        Dim dcert As modDataStructures.DatiEcVerificheStruct

        Try

            ' Built from IDVingoloGruppoAnni. If CheckBondOnPeriod rejects the year range, the
            ' method returns before touching p_DatiVerifiche, which keeps its previous contents.
            vincoli = New clsVincoliGruppoPeriodi(connection, IDVingoloGruppoAnni)

            If Not vincoli.CheckBondOnPeriod(yearFrom, yearTo) Then
                Return
            End If

            PeriodoCompleto = True

            ' Ripulisco la travel
            p_DatiVerifiche = Nothing
            ' A fresh table on each run, so keys from earlier runs cannot collide with the
            ' Hashtable.Add calls below.
            p_DatiVerifiche = New Hashtable

            dcert = New modDataStructures.DatiEcVerificheStruct
            dcert.CleanData()

            '- ciclo di ANNO in ANNO
            MyTotCreditiPeriodo = 0
            MyTotCreditiComputabili = 0
            ' numEvFormParticolari + 1 is the full array length, so every slot is cleared,
            ' including the unused slot 0.
            Array.Clear(numCFPEvFormParticolari, 0, numEvFormParticolari + 1)
            totCFPEvFormParticolari = 0

            MyTotCreditiCertificati = 0
            MyTotCreditiAutocertificati = 0
            MyTotCreditiSpecifici = 0
            MyTotCreditiEsentati = 0
            MyTotCreditiMancanti = 0
            MyTotCreditiEsentatiSpecifici = 0
            MyTotCreditiMancantiSpecifici = 0

            total_CreditiTotali_GruppoV = 0
            total_CFPComputabili_GruppoV = 0
            total_CrediCFP_Certificati_GruppoV = 0
            total_CrediCFP_Autocertificati_GruppoV = 0
            total_CrediCFP_Obbligatori_GruppoV = 0
            total_CFPEsentati_GruppoV = 0
            total_CreditiMancanti_GruppoV = 0
            total_CFPEsentatiObbl_GruppoV = 0
            total_CreditiMancantiSpecifici_GruppoV = 0
            CreditiMancantiAnni = 0
            CreditiMancantiAnniSpecifici = 0
            total_CFPComputabili_SAF = 0
            total_CFPComputabili_SAF_GruppoV = 0

            ' vincoliSingoloAnno is enumerated here and also indexed by the year as a string
            ' below, to read NumMinCrediti.
            For Each vPeriodo As clsVincoliPeriodo In vincoli.vincoliSingoloAnno

                If vPeriodo.Anno >= myFirstYear Then

                    ' Exempted credits are counted per year whether or not the year has any
                    ' accredited events.
                    MyTotCreditiEsentati += GetCreditiEsentatiPerAnno(vPeriodo.Anno)
                    MyTotCreditiEsentatiSpecifici += GetCreditiEsentatiPerAnnoSpecifici(vPeriodo.Anno)

                    ' The whole Accrediti table is scanned for every year, matching on the year of
                    ' the event date. Row order therefore does not matter here, unlike in
                    ' ConteggioComplessivoPeriodo.
                    For Each vRow As DataRow In dsLoadData.Tables("Accrediti").Rows
                        If Not IsDBNull(vRow("DataEvento")) AndAlso CDate(vRow("DataEvento")).Year = vPeriodo.Anno Then


                            ' The label is set from the first row dated in the year, before that
                            ' row's validity is tested.
                            If dcert.Periodo = Nothing Then

                                dcert.Periodo = vPeriodo.Anno.ToString

                            End If

                            'controllo che l'evento sia stato accreditato e si sia svolto e non sia disabilitato

                            If Not IsDBNull(vRow.Item("DataEvento")) And (Not IsDBNull(vRow.Item("flgAnnullato")) AndAlso CBool(vRow.Item("flgAnnullato")) = False) And (Not IsDBNull(vRow.Item("flgDisabilitato")) AndAlso CBool(vRow.Item("flgDisabilitato")) = False) And _
                            Not IsDBNull(vRow.Item("NumCrediti")) And _
                            Not IsDBNull(vRow.Item("DataApprovazione")) Then


                                ' The year's total credits, converted from tenths, before
                                ' exemptions or caps are applied.
                                MyTotCreditiPeriodo += (CDbl(vRow.Item("NumCrediti")) / 10)

                                '-PROFESSIONISTI----------
                                If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.creditiComputabiliDuranteEsenzioneCNDCEC, False, False) Then

                                    If Not IsDBNull(vRow.Item("IDEvFormParticolare")) AndAlso CInt(vRow.Item("IDEvFormParticolare")) > 0 AndAlso CInt(vRow.Item("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
                                        numCFPEvFormParticolari(CInt(vRow.Item("IDEvFormParticolare"))) += CDbl(vRow.Item("NumCrediti")) / 10
                                    End If

                                    If IsDBNull(vRow.Item("IDEvFormParticolare")) OrElse CInt(vRow.Item("IDEvFormParticolare")) = 0 OrElse CInt(vRow.Item("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                                        MyTotCreditiComputabili += CDbl(vRow.Item("NumCrediti")) / 10

                                    End If
                                ElseIf Not IsPersonExemptedForDate(CDate(vRow.Item("DataEvento"))) Then
                                    'quando il cliente ODCEC sarà settato per la gestione dell'esenzione nel modo con tabella "PersonePeriodi", allora verrà installato un metodo chiamato FpcConfig.GetOptionValue(... "creditiComputabiliDuranteEsenzioneCNDCEC" ...) che restituisce vero se viene verificata una determinata condizione.
                                    If Not IsDBNull(vRow.Item("IDEvFormParticolare")) AndAlso CInt(vRow.Item("IDEvFormParticolare")) > 0 AndAlso CInt(vRow.Item("IDEvFormParticolare")) <> ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
                                        numCFPEvFormParticolari(CInt(vRow.Item("IDEvFormParticolare"))) += CDbl(vRow.Item("NumCrediti")) / 10
                                    End If

                                    If IsDBNull(vRow.Item("IDEvFormParticolare")) OrElse CInt(vRow.Item("IDEvFormParticolare")) = 0 OrElse CInt(vRow.Item("IDEvFormParticolare")) = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then
                                        MyTotCreditiComputabili += CDbl(vRow.Item("NumCrediti")) / 10
                                    End If
                                Else
                                    ' An R-quality row on an exempted date counts in full even
                                    ' when it has a particular ID, so it bypasses the cap.
                                    If vRow.Item("CodQualitaEvForm").ToString.Equals("R") Then

                                        MyTotCreditiComputabili += CDbl(vRow.Item("NumCrediti")) / 10

                                    End If

                                End If
                                '------------------------



                                If Not IsNothing(vRow.Item("IDEvFormParticolare")) And _
                                 Not IsDBNull(vRow.Item("IDEvFormParticolare")) Then

                                    ' The year's SAF credits follow the same rule as
                                    ' TotCreditiCFPDeonSAF, including ID 29 and carry-over rows.
                                    If CheckCFPAbilitanti(vRow, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Or CInt(vRow.Item("IDEvFormParticolare")) = 29 Then
                                        total_CFPComputabili_SAF += (CDbl(vRow.Item("NumCrediti")) / 10)
                                    End If

                                Else
                                    If CheckCFPAbilitanti(vRow, CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Then
                                        total_CFPComputabili_SAF += (CDbl(vRow.Item("NumCrediti")) / 10)
                                    End If
                                End If


                                ' The specific, certified and self-certified totals do not depend
                                ' on exemption or particular-event status.
                                If CBool(vRow.Item("flgCreditiSpecifici")) Then

                                    MyTotCreditiSpecifici += (CDbl(vRow.Item("NumCrediti")) / 10)

                                End If

                                If Not CBool(vRow.Item("flgAutocertificato")) Then

                                    MyTotCreditiCertificati += (CDbl(vRow.Item("NumCrediti")) / 10)

                                End If

                                If CBool(vRow.Item("flgAutocertificato")) Then

                                    MyTotCreditiAutocertificati += (CDbl(vRow.Item("NumCrediti")) / 10)

                                End If

                            End If

                        End If

                    Next

                    ' Caps each ID's sum for the year at that year's limit. For two IDs holding 10
                    ' credits each, with limits 6 and 999, the year gets 6 + 10 = 16.
                    For indice = 1 To (numCFPEvFormParticolari.Length - 1)
                        totCFPEvFormParticolari += CDbl(IIf(numCFPEvFormParticolari(indice) > GetLimiteCreditiEvFormParticolari(indice, vPeriodo.Anno), GetLimiteCreditiEvFormParticolari(indice, vPeriodo.Anno), numCFPEvFormParticolari(indice)))
                    Next


                    ' The group totals add up the yearly figures; computable credits enter the
                    ' group already capped year by year.
                    total_CreditiTotali_GruppoV += MyTotCreditiPeriodo
                    total_CFPEsentati_GruppoV += MyTotCreditiEsentati
                    total_CFPEsentatiObbl_GruppoV += MyTotCreditiEsentatiSpecifici
                    total_CFPComputabili_GruppoV += totCFPEvFormParticolari + MyTotCreditiComputabili
                    total_CrediCFP_Certificati_GruppoV += MyTotCreditiCertificati
                    total_CrediCFP_Autocertificati_GruppoV += MyTotCreditiAutocertificati
                    total_CrediCFP_Obbligatori_GruppoV += MyTotCreditiSpecifici
                    total_CFPComputabili_SAF_GruppoV += total_CFPComputabili_SAF

                    dcert.ConteggioCreditiTotali = MyTotCreditiPeriodo

                    'Se avevo crediti esentati li aggiungo alla memoria e li aggiungo al conteggio dei crediti computabili
                    If MyTotCreditiEsentati > 0 Or MyTotCreditiEsentatiSpecifici > 0 Then

                        ' Exemption details are written only when the year has some exempted
                        ' credits; otherwise these fields keep what CleanData set.
                        dcert.DescEsentato = "Si"
                        dcert.ConteggioCreditiEsentati = MyTotCreditiEsentati
                        dcert.ConteggioCreditiEsentatiObbligatori = MyTotCreditiEsentatiSpecifici

                    End If

                    dcert.ConteggioCreditiComputabili = totCFPEvFormParticolari + MyTotCreditiComputabili
                    dcert.ConteggioCreditiCertificati = MyTotCreditiCertificati
                    dcert.ConteggioCreditiAutocertificati = MyTotCreditiAutocertificati
                    dcert.ConteggioCreditiObbligatori = MyTotCreditiSpecifici
                    dcert._ODCEC_CFP_SAF = total_CFPComputabili_SAF

                    'Controllo se il totale dei crediti computabili per l'anno è maggiore del minimo previsto
                    If MyTotCreditiEsentati + totCFPEvFormParticolari + MyTotCreditiComputabili >= GetNumMinCFPPeriodo(CType(vincoli.vincoliSingoloAnno(vPeriodo.Anno.ToString), clsVincoliPeriodo).NumMinCrediti, vPeriodo.Anno) Then

                        ' The computable check compares exempted plus capped particular plus
                        ' ordinary credits against the year's minimum. With a minimum of 20, 5
                        ' exempted, 3 particular and 10 ordinary, the total is 18 and 2 credits
                        ' are recorded as missing.
                        dcert.flgCreditiComputabiliOk = True

                    Else
                        MyTotCreditiMancanti = MyTotCreditiMancanti + (GetNumMinCFPPeriodo(CType(vincoli.vincoliSingoloAnno(vPeriodo.Anno.ToString), clsVincoliPeriodo).NumMinCrediti, vPeriodo.Anno) - (MyTotCreditiEsentati + totCFPEvFormParticolari + MyTotCreditiComputabili))

                    End If


                    'Controllo se il totale dei crediti obbligatori per l'anno è maggiore del minimo previsto
                    If MyTotCreditiEsentatiSpecifici + MyTotCreditiSpecifici >= GetNumMinCFPObblPeriodo(CType(vincoli.vincoliSingoloAnno(vPeriodo.Anno.ToString), clsVincoliPeriodo).NumMinCrediti, vPeriodo.Anno) Then

                        ' GetNumMinCFPObblPeriodo returns 0, so this test holds whenever the
                        ' specific and exempted-specific sums are not negative.
                        dcert.flgCreditiObbligatoriOk = True

                    Else

                        MyTotCreditiMancantiSpecifici = MyTotCreditiMancantiSpecifici + (GetNumMinCFPObblPeriodo(CType(vincoli.vincoliSingoloAnno(vPeriodo.Anno.ToString), clsVincoliPeriodo).NumMinCrediti, vPeriodo.Anno) - (MyTotCreditiSpecifici + MyTotCreditiEsentatiSpecifici))

                    End If


                    'Imposto la validità dell'anno generale e anche della verifica complessiva
                    If dcert.flgCreditiComputabiliOk And dcert.flgCreditiObbligatoriOk Then

                        dcert.flgPeriodoOk = True

                    Else
                        ' One failing year sets PeriodoCompleto to False, which keeps
                        ' flgVerificaComplessivaOk unset even if the group totals pass.
                        PeriodoCompleto = False
                    End If


                    'incremento una copia dei crediti mancanti
                    dcert.ConteggioCreditiMancanti = MyTotCreditiMancanti
                    'incremento una copia dei crediti mancanti
                    dcert.ConteggioCreditiMancantiSpecifici = MyTotCreditiMancantiSpecifici

                    ' The per-year accumulators are reset so the next year starts at 0; the group
                    ' totals keep accumulating.
                    MyTotCreditiPeriodo = 0
                    MyTotCreditiComputabili = 0
                    Array.Clear(numCFPEvFormParticolari, 0, numEvFormParticolari + 1)
                    totCFPEvFormParticolari = 0


                    MyTotCreditiCertificati = 0
                    MyTotCreditiAutocertificati = 0
                    MyTotCreditiSpecifici = 0
                    MyTotCreditiEsentati = 0
                    MyTotCreditiEsentatiSpecifici = 0
                    MyTotCreditiMancanti = 0
                    MyTotCreditiMancantiSpecifici = 0
                    total_CFPComputabili_SAF = 0


                Else

                    ' Years before myFirstYear are marked compliant. They add a third of the
                    ' triennium minima to the allowances used in the group check, as if those
                    ' credits had been earned.
                    dcert.flgCreditiComputabiliOk = True
                    dcert.flgCreditiObbligatoriOk = True
                    dcert.flgPeriodoOk = True

                    CreditiMancantiAnni += ISIConstants.minCFPTriennio_ODCEC / 3
                    CreditiMancantiAnniSpecifici += ISIConstants.minCFPObblTriennio_ODCEC / 3

                End If


                ' The regulation minima are recorded for counted and skipped years alike.
                dcert.CreditiMinimiDaRegolamento = GetNumMinCFPPeriodo(CType(vincoli.vincoliSingoloAnno(vPeriodo.Anno.ToString), clsVincoliPeriodo).NumMinCrediti, vPeriodo.Anno)
                dcert.CreditiObbligatoriMinimiDaRegolamento = GetNumMinCFPObblPeriodo(CType(vincoli.vincoliSingoloAnno(vPeriodo.Anno.ToString), clsVincoliPeriodo).NumMinCrediti, vPeriodo.Anno)

                ' Hashtable.Add throws ArgumentException on a repeated key, so the year strings
                ' and vincoli.Descrizione must all differ. CleanData then resets dcert for the
                ' next year.
                p_DatiVerifiche.Add(vPeriodo.Anno.ToString, dcert)
                dcert.CleanData()

            Next


            '*** RIEPILOGO / TRIENNIO / PERIODO

            dcert.CleanData()


            ' The summary entry for the whole group of years, built from the accumulators after
            ' the yearly loop.
            dcert.Periodo = vincoli.Descrizione
            dcert.ConteggioCreditiTotali = total_CreditiTotali_GruppoV



            dcert.ConteggioCreditiEsentati = total_CFPEsentati_GruppoV
            dcert.ConteggioCreditiEsentatiObbligatori = total_CFPEsentatiObbl_GruppoV

            dcert.ConteggioCreditiComputabili = total_CFPComputabili_GruppoV
            dcert.ConteggioCreditiCertificati = total_CrediCFP_Certificati_GruppoV
            dcert.ConteggioCreditiAutocertificati = total_CrediCFP_Autocertificati_GruppoV
            dcert.ConteggioCreditiObbligatori = total_CrediCFP_Obbligatori_GruppoV


            dcert._ODCEC_CFP_SAF = total_CFPComputabili_SAF_GruppoV

            'Controllo se il totale dei crediti computabili per il periodo è maggiore del minimo previsto
            If total_CFPEsentati_GruppoV + total_CFPComputabili_GruppoV + CreditiMancantiAnni >= GetNumMinCFPGruppoPeriodi(vincoli.NumMinCrediti) Then
                ' The group computable check compares exempted plus computable credits, plus the
                ' allowance for skipped years, against GetNumMinCFPGruppoPeriodi. When it fails,
                ' the gap is recorded as missing credits.
                dcert.flgCreditiComputabiliOk = True
            Else
                total_CreditiMancanti_GruppoV += (GetNumMinCFPGruppoPeriodi(vincoli.NumMinCrediti) - (total_CFPComputabili_GruppoV + total_CFPEsentati_GruppoV + CreditiMancantiAnni))
            End If


            'Controllo se il totale dei crediti obbligatori per il periodo è maggiore del minimo previsto
            If total_CFPEsentatiObbl_GruppoV + total_CrediCFP_Obbligatori_GruppoV + CreditiMancantiAnniSpecifici >= GetNumMinCFPObblGruppoPeriodi(vincoli.NunMinCreditiObl) Then

                ' The group specific check compares the specific totals, plus the skipped-year
                ' allowance, against GetNumMinCFPObblGruppoPeriodi.
                dcert.flgCreditiObbligatoriOk = True

            Else

                total_CreditiMancantiSpecifici_GruppoV += (GetNumMinCFPObblGruppoPeriodi(vincoli.NunMinCreditiObl) - (total_CFPEsentatiObbl_GruppoV + total_CrediCFP_Obbligatori_GruppoV + CreditiMancantiAnniSpecifici))

            End If


            'Imposto il controllo dei crediti minimi
            'Imposto la validità della verifica complessiva
            If dcert.flgCreditiComputabiliOk And dcert.flgCreditiObbligatoriOk Then

                dcert.flgPeriodoOk = True

            Else

                PeriodoCompleto = False

            End If


            If PeriodoCompleto Then

                ' Set only if every counted year and the group itself passed both checks.
                dcert.flgVerificaComplessivaOk = True

            End If

            'incremento una copia dei crediti mancanti
            dcert.ConteggioCreditiMancanti = total_CreditiMancanti_GruppoV
            'incremento una copia dei crediti mancanti
            dcert.ConteggioCreditiMancantiSpecifici = total_CreditiMancantiSpecifici_GruppoV

            dcert.CreditiMinimiDaRegolamento = GetNumMinCFPGruppoPeriodi(vincoli.NumMinCrediti)
            dcert.CreditiObbligatoriMinimiDaRegolamento = GetNumMinCFPObblGruppoPeriodi(vincoli.NunMinCreditiObl)
            ' Stored under the group description, so the same duplicate-key rule of Hashtable.Add
            ' applies.
            p_DatiVerifiche.Add(vincoli.Descrizione, dcert)

            dcert.CleanData()

        Catch ex As Exception
            ' A plain Throw keeps the original stack trace.
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Returns the cap on credits for one particular-event type in a year. The base cap is the
    ''' MaxCrediti of the first L_EvFormParticolari row with that ID. Only the
    ''' IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC ID gets further rules, which
    ''' depend on the year and on the person's periods, exemptions, age and invalidity.
    ''' </summary>
    Public Overrides Function GetLimiteCreditiEvFormParticolari(ByVal idEvFormPart As Integer, Optional ByVal parCurrYear As Integer = -1) As Double
        Dim limiteCreditiTemp As Double
        Dim flgValid2023 As Boolean


        Try

            ' A missing row makes the index (0) throw, and a NULL MaxCrediti makes CDbl throw.
            ' Both are logged and rethrown, which ends the calling count.
            limiteCreditiTemp = CDbl(dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0)("MaxCrediti"))


            ' Any year other than 2016, including the default -1, gives this ID a cap of 999
            ' instead of MaxCrediti.
            If idEvFormPart = ISIConstants.IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC Then

                Dim rowsValidoElencoSpeciale() As DataRow
                Dim rowsValidoEsenzione() As DataRow
                Dim rowsAnnoNoEsercizioProfessione() As DataRow
                Dim rowsGravidanza() As DataRow
                Dim startDateEsenzione As Object

                ' For 2016 the rules run in order and each match overwrites the cap, so the last
                ' applicable one wins. A person in an ElencoSpeciale period for whom
                ' IsInvalidoPermanente is True ends at 30. One with a Gravidanza period who passes
                ' the age test, and is not invalid, ends at 6.
                If parCurrYear = 2016 Then

                    'Per l'anno 2016 il limite è 30 (Con le vecchie regole).
                    'Poi con la condizione dopo, se la data di fine Elenco Specile o la data di fine 
                    'Esenzione perm ternità) è entro l'anno in oggetto, il limite rimane a 30.

                    rowsValidoElencoSpeciale = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPElencoSpeciale_ODCEC.ToString)
                    For Each iRow As DataRow In rowsValidoElencoSpeciale
                        ' A period covers the year when it starts in or before that year and
                        ' either has no end or ends in or after it. A period from 2014 to 2015
                        ' does not cover 2016.
                        If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year Then
                            If IsDBNull(iRow("DataFinePeriodo")) Then
                                limiteCreditiTemp = 6
                            Else
                                If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year And parCurrYear <= CDate(iRow("DataFinePeriodo")).Year Then
                                    limiteCreditiTemp = 6
                                End If
                            End If
                        End If
                    Next

                    rowsAnnoNoEsercizioProfessione = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPNonEsercitaProfessione_ODCEC.ToString)
                    For Each iRow As DataRow In rowsAnnoNoEsercizioProfessione
                        If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year Then
                            If IsDBNull(iRow("DataFinePeriodo")) Then
                                limiteCreditiTemp = 6
                            Else
                                If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year And parCurrYear <= CDate(iRow("DataFinePeriodo")).Year Then
                                    limiteCreditiTemp = 6
                                End If
                            End If
                        End If
                    Next


                    flgValid2023 = False
                    ' Only the first IDEsenzionePerMaternita_ODCEC exemption row is examined.
                    rowsValidoEsenzione = dsLoadData.Tables("PersoneEsenzioni").Select("IDEsenzione = " & ISIConstants.IDEsenzionePerMaternita_ODCEC.ToString)

                    If rowsValidoEsenzione.Length > 0 Then
                        startDateEsenzione = rowsValidoEsenzione(0)("DataInizioEsenzione")
                        If Not IsNullOrNothing(startDateEsenzione) Then
                            ' An exemption starting at most two years before the year sets the cap
                            ' to 30. For 2016, a start in 2014 qualifies, while a start in 2013
                            ' falls through to the Gravidanza check. A NULL start also falls
                            ' through.
                            If CDate(startDateEsenzione).Year + 2 >= parCurrYear Then
                                limiteCreditiTemp = 30
                            Else
                                flgValid2023 = True
                            End If
                        Else
                            flgValid2023 = True
                        End If
                    Else
                        flgValid2023 = True
                    End If

                    ' Gravidanza periods are checked only when the exemption did not already set
                    ' 30.
                    If flgValid2023 Then

                        rowsGravidanza = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPGravidanza_ODCEC.ToString)
                        For Each iRow As DataRow In rowsGravidanza
                            If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year Then
                                If IsDBNull(iRow("DataFinePeriodo")) Then
                                    limiteCreditiTemp = 30
                                Else
                                    If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year And parCurrYear <= CDate(iRow("DataFinePeriodo")).Year Then
                                        limiteCreditiTemp = 30
                                    End If
                                End If
                            End If
                        Next

                    End If


                    ' Unlike the other age checks in this class, this one uses only dateFrom.
                    If DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Then
                        limiteCreditiTemp = 6
                    End If

                    ' Evaluated last, so a True result sets 30 over every earlier rule.
                    If IsInvalidoPermanente(IDPersonaReport) Then
                        limiteCreditiTemp = 30
                    End If

                Else
                    'Dal 2017 al 2022, fino all'entrata in vigore della nuova formazione 2023, la normativa sulla formazione remota del Commercialisti non prevedeva limiti per anni.
                    limiteCreditiTemp = 999
                End If


            End If

            GetLimiteCreditiEvFormParticolari = limiteCreditiTemp

        Catch ex As Exception
            Call ErrorLog.Log(ex, False, "", True, True)

            ' Rethrown after logging, so callers see the failure.
            Throw
        End Try
    End Function


    'metodi verifiche periodo/gruppo anni
    Function GetNumMinCFPPeriodo(ByVal parNumMinCFPDefault As Double, ByVal parCurrYear As Integer) As Double
        Dim numMinCFP As Double
        Dim isSpecialCase As Boolean

        Try

            numMinCFP = parNumMinCFPDefault


            If parCurrYear = 2016 Then

                isSpecialCase = False

                'CHECK1 over 65
                If DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Or
                    DateDiff(DateInterval.Year, DataNascita, dateTo) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Then
                    isSpecialCase = True

                    ' GetMinCFP_ODCEC takes the configured option when it is 0 or more, and
                    ' otherwise the constant.
                    numMinCFP = GetMinCFP_ODCEC(FpcConfig.enOption.minCFPAnnoOver65_ODCEC, ISIConstants.minCFPAnnoOver65_ODCEC)
                End If

                'CHECK2 Non Esercitante Professione 

                If Not isSpecialCase Then

                    Dim rowsAnnoNoEsercizioProfessione() As DataRow = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPNonEsercitaProfessione_ODCEC.ToString)

                    For Each iRow As DataRow In rowsAnnoNoEsercizioProfessione
                        If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year Then
                            If IsDBNull(iRow("DataFinePeriodo")) Then
                                isSpecialCase = True
                            ElseIf parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year And parCurrYear <= CDate(iRow("DataFinePeriodo")).Year Then
                                isSpecialCase = True
                            End If
                        End If
                    Next
                    If isSpecialCase = True Then

                        numMinCFP = GetMinCFP_ODCEC(FpcConfig.enOption.minCFPAnnoNonEsercitaProfessione_ODCEC, ISIConstants.minCFPAnnoNonEsercitaProfessione_ODCEC)
                    End If

                End If


                'CHECK3: elenco speciale
                If Not isSpecialCase Then
                    Dim rowsElencoSpeciale() As DataRow = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPElencoSpeciale_ODCEC.ToString)
                    For Each iRow As DataRow In rowsElencoSpeciale
                        If parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year Then
                            If IsDBNull(iRow("DataFinePeriodo")) Then
                                isSpecialCase = True
                            ElseIf parCurrYear >= CDate(iRow("DataInizioPeriodo")).Year And parCurrYear <= CDate(iRow("DataFinePeriodo")).Year Then
                                isSpecialCase = True
                            End If
                        End If
                    Next
                    If isSpecialCase = True Then
                        numMinCFP = GetMinCFP_ODCEC(FpcConfig.enOption.minCFPAnnoElencoSpeciale_ODCEC, ISIConstants.minCFPAnnoElencoSpeciale_ODCEC)
                    End If
                End If

            ElseIf parCurrYear >= 2017 And parCurrYear <= 2022 Then

                isSpecialCase = False

                'CHECK1 over 65
                If DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Or
                    DateDiff(DateInterval.Year, DataNascita, dateTo) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Then
                    isSpecialCase = True

                    numMinCFP = GetMinCFP_ODCEC(FpcConfig.enOption.minCFPAnnoOver65_ODCEC, ISIConstants.minCFPAnnoOver65_ODCEC)
                End If

            ElseIf parCurrYear >= 2023 Then

                isSpecialCase = False

                'CHECK1 over 65
                If DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Or
                    DateDiff(DateInterval.Year, DataNascita, dateTo) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Then
                    isSpecialCase = True
                    ' A year or ODCEC_OVER_65 key missing from vincoliParticolariSingoloAnno
                    ' throws. The handler logs and rethrows, so the caller receives the exception,
                    ' not -1.
                    numMinCFP = vincoli.vincoliParticolariSingoloAnno(parCurrYear)(ISIConstants.ODCEC_OVER_65).numMinimoCrediti

                End If

            End If


            GetNumMinCFPPeriodo = numMinCFP

        Catch ex As Exception

            Call ReallyCommonCommand.Log(ex, False, "", True, True)
            GetNumMinCFPPeriodo = -1
            Throw

        End Try

    End Function

    Function GetNumMinCFPObblPeriodo(ByVal parNumMinCFPDefault As Double, ByVal parCurrYear As Integer) As Double

        ' Returns 0 whatever the arguments, so the yearly specific-credit checks in
        ' ConteggiVerifiche pass with non-negative totals.
        Return 0

    End Function

    ''' <summary>
    ''' Computes the minimum for the group of years. When p_IDVingoloGruppoAnni is 11 or more, it
    ''' uses vincoliParticolariGruppoAnni in the age case and otherwise the default. Lower values
    ''' sum a third of a triennium minimum for each year from yearFrom to yearTo, and only 2016 can
    ''' take the NonEsercitaProfessione or ElencoSpeciale value.
    ''' </summary>
    Function GetNumMinCFPGruppoPeriodi(ByVal parNumMinCFPDefault As Double) As Double
        Dim numMinCFP As Double
        Dim minCreditiAnnoTemp As Double
        Dim minCreditiIntero As Double
        Dim minCreditiAnniAnnualizzati As Double

        Dim isSpecialCase As Boolean

        Try


            isSpecialCase = False
            minCreditiAnnoTemp = 0
            minCreditiIntero = 0
            numMinCFP = parNumMinCFPDefault

            'CHECK1 over 65
            If DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Or
                DateDiff(DateInterval.Year, DataNascita, dateTo) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Then
                isSpecialCase = True
            End If

            If p_IDVingoloGruppoAnni >= 11 Then

                If isSpecialCase Then
                    minCreditiIntero = vincoli.vincoliParticolariGruppoAnni(ISIConstants.ODCEC_OVER_65).numMinimoCrediti
                End If

            Else
                If isSpecialCase Then

                    ' In the age case, each year adds a third of the configured triennium over-65
                    ' minimum, so three years sum to the full triennium value.
                    For i As Integer = Me.yearFrom To yearTo
                        minCreditiAnnoTemp = 0
                        minCreditiAnnoTemp = GetMinCFP_ODCEC(FpcConfig.enOption.minCFPTriennioOver65_ODCEC, ISIConstants.minCFPTriennioOver65_ODCEC) / 3
                        minCreditiIntero += minCreditiAnnoTemp
                    Next

                Else

                    'in caso di anno singolo o anni in scaletta verifico se e stata selezionata una abilitazione per questo trienno prendendo 
                    'come riferimento il piu vecchio anno gestito in scaletta.
                    For i As Integer = Me.yearFrom To yearTo

                        'CHECK2 Non Esercitante Professione 

                        isSpecialCase = False
                        minCreditiAnnoTemp = 0

                        ' Only 2016 checks the periods; other years take parNumMinCFPDefault / 3.
                        ' With a default of 60 over 2016 to 2018 and a configured
                        ' NonEsercitaProfessione triennium minimum of 30 for 2016, the sum is 10 +
                        ' 20 + 20 = 50.
                        If i = 2016 AndAlso Not isSpecialCase Then

                            Dim rowsAnnoNoEsercizioProfessione() As DataRow = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPNonEsercitaProfessione_ODCEC.ToString)

                            For Each iRow As DataRow In rowsAnnoNoEsercizioProfessione
                                If i >= CDate(iRow("DataInizioPeriodo")).Year Then
                                    If IsDBNull(iRow("DataFinePeriodo")) Then
                                        isSpecialCase = True
                                    ElseIf i >= CDate(iRow("DataInizioPeriodo")).Year And i <= CDate(iRow("DataFinePeriodo")).Year Then
                                        isSpecialCase = True
                                    End If
                                End If
                            Next
                        End If
                        If isSpecialCase Then
                            minCreditiAnnoTemp = GetMinCFP_ODCEC(FpcConfig.enOption.minCFPTriennioNonEsercitaProfessione_ODCEC, ISIConstants.minCFPTriennioNonEsercitaProfessione_ODCEC) / 3
                        Else
                            minCreditiAnnoTemp = parNumMinCFPDefault / 3
                        End If


                        'CHECK3: elenco speciale
                        If Not isSpecialCase Then
                            If i = 2016 Then
                                Dim rowsElencoSpeciale() As DataRow = dsLoadData.Tables("PersonePeriodiCondizionamentoCFP").Select("IDTipoPeriodoCondizionamentoCFP = " & ISIConstants.IDPeriodoCondizionamentoCFPElencoSpeciale_ODCEC.ToString)
                                For Each iRow As DataRow In rowsElencoSpeciale
                                    If i >= CDate(iRow("DataInizioPeriodo")).Year Then
                                        If IsDBNull(iRow("DataFinePeriodo")) Then
                                            isSpecialCase = True
                                        ElseIf i >= CDate(iRow("DataInizioPeriodo")).Year And i <= CDate(iRow("DataFinePeriodo")).Year Then
                                            isSpecialCase = True
                                        End If
                                    End If
                                Next
                            End If
                            If isSpecialCase Then
                                minCreditiAnnoTemp = GetMinCFP_ODCEC(FpcConfig.enOption.minCFPTriennioElencoSpeciale_ODCEC, ISIConstants.minCFPTriennioElencoSpeciale_ODCEC) / 3
                            Else
                                minCreditiAnnoTemp = parNumMinCFPDefault / 3
                            End If
                        End If

                        minCreditiIntero += minCreditiAnnoTemp

                    Next

                End If

            End If


            ' A sum of 0 falls back to the default. This happens with an empty year range, or with
            ' a group value of 11 or more outside the age case.
            If minCreditiIntero > 0 Then
                minCreditiAnniAnnualizzati = minCreditiIntero
            Else
                minCreditiAnniAnnualizzati = numMinCFP
            End If


            GetNumMinCFPGruppoPeriodi = minCreditiAnniAnnualizzati

        Catch ex As Exception

            Call ReallyCommonCommand.Log(ex, False, "", True, True)
            ' Logs the error and returns -1 without rethrowing, unlike GetNumMinCFPPeriodo. A
            ' minimum of -1 is met by any non-negative total in the group check.
            GetNumMinCFPGruppoPeriodi = -1

        End Try

    End Function

    ''' <summary>
    ''' Computes the specific-credit minimum for the group. Values of 11 or more read the age-case
    ''' specific minimum or vincoli.NunMinCreditiObl. Lower values sum parNumMinCFPDefault / 3 per
    ''' year, so three years give the default and an empty range gives 0. There is no handler, so a
    ''' missing dictionary key propagates to ConteggiVerifiche.
    ''' </summary>
    Function GetNumMinCFPObblGruppoPeriodi(ByVal parNumMinCFPDefault As Double) As Double
        Dim minCreditiAnnoTemp As Double
        Dim minCreditiIntero As Double
        Dim flgOver65 As Boolean = False

        If DateDiff(DateInterval.Year, DataNascita, dateFrom) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Or
            DateDiff(DateInterval.Year, DataNascita, dateTo) >= ISIConstants.etaPerRiduzioneCFP_ODCEC Then
            flgOver65 = True
        End If

        If p_IDVingoloGruppoAnni >= 11 Then

            If flgOver65 Then
                minCreditiIntero = vincoli.vincoliParticolariGruppoAnni(ISIConstants.ODCEC_OVER_65).numMinimoCreditiObbl
            Else
                minCreditiIntero = vincoli.NunMinCreditiObl
            End If

        Else

            'in caso di anno singolo o anni in scaletta verifico se e stata selezionata una abilitazione per questo trienno prendendo 
            'come riferimento il piu vecchio anno gestito in scaletta.
            For i As Integer = Me.yearFrom To yearTo
                minCreditiAnnoTemp = 0
                minCreditiAnnoTemp = parNumMinCFPDefault / 3
                minCreditiIntero = minCreditiIntero + minCreditiAnnoTemp
            Next

        End If

        GetNumMinCFPObblGruppoPeriodi = minCreditiIntero
    End Function

    ''' <summary>
    ''' funzione che verifica se l'ambito con passato di parametro è abilitante
    ''' </summary>
    ''' <param name="parMyRow">riga su cuui effettuare la verifica</param>
    ''' <param name="parAbil">tipo ambito da verificare</param>
    ''' <returns>boolena</returns>
    ''' <remarks></remarks>
    Public Overridable Function CheckCFPAbilitanti(ByVal parMyRow As DataRow, ByVal parAbil As String) As Boolean


        If parMyRow.Item("CodTipoAbilitazione").ToString.ToUpper.Equals(parAbil) Or _
                parMyRow.Item("CodTipoAbilitazione2").ToString.ToUpper.Equals(parAbil) Or _
                parMyRow.Item("CodTipoAbilitazione3").ToString.ToUpper.Equals(parAbil) Or _
                parMyRow.Item("CodTipoAbilitazione4").ToString.ToUpper.Equals(parAbil) Or _
                parMyRow.Item("CodTipoAbilitazione5").ToString.ToUpper.Equals(parAbil) Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' A SAF carry-over is a row whose CodQualitaEvForm is R and whose first CodTipoAbilitazione
    ''' column holds the SAF code; when IDEvFormParticolare has a value, an ID of 29 also qualifies.
    ''' Only the first column is checked, so an R row with SAF in CodTipoAbilitazione2 is not a
    ''' carry-over yet still counts as SAF for CheckCFPAbilitanti.
    ''' </summary>
    Public Overridable Function IsRiportoSAF(ByVal parMyRow As DataRow) As Boolean

        If Not IsNothing(parMyRow.Item("IDEvFormParticolare")) And _
            Not IsDBNull(parMyRow.Item("IDEvFormParticolare")) Then

            If parMyRow.Item("CodQualitaEvForm").ToString.ToUpper.Equals("R") And (parMyRow.Item("CodTipoAbilitazione").ToString.ToUpper.Equals(CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Or CInt(parMyRow.Item("IDEvFormParticolare")) = 29) Then
                Return True
            Else
                Return False
            End If
        Else
            If parMyRow.Item("CodQualitaEvForm").ToString.ToUpper.Equals("R") And parMyRow.Item("CodTipoAbilitazione").ToString.ToUpper.Equals(CodTipoAbilitazione.cCFPCorsi_SAF.ToUpper) Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the person query. IsInvalidoPermanente filters a Persone table on IDCategoria, the
    ''' column this query supplies from the joined category rows.
    ''' </summary>
    Protected Overrides Function GetSqlToLoadPersonData() As String

        Dim sqlReport As String

        Try

            ' Eta and Over65 are computed against today's date rather than the checked period,
            ' in completed years and with a fixed 65. The derived query joins only the
            ' permanent-disability category, so IDCategoria is non-null only for those persons.
            ' Rows whose surname is '(Nuovo)' are excluded.
            sqlReport = "SELECT Persone.Nome, Persone.Cognome, query_invalidita.IDCategoria, Persone.CodiceFiscale, Persone.DataNascita, " & _
                        "DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0) AS Eta, " & _
                        "IIf(DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0)>=65,True,False) As Over65, " & _
                          "Persone.Sesso, Persone.AppellativoEsteso, Persone.TitoloOnEsteso, L_SezioneSettore.Nome AS TitoloProfessionale, p_IndirizziPersonePredefiniti.Presso, " & _
                                        "p_IndirizziPersonePredefiniti.Indirizzo, p_IndirizziPersonePredefiniti.Comune, " & _
                                        "p_IndirizziPersonePredefiniti.Localita, p_IndirizziPersonePredefiniti.Prov, " & _
                                        "p_IndirizziPersonePredefiniti.CAP, p_IndirizziPersonePredefiniti.CodStato, " & _
                                        "p_IndirizziPersonePredefiniti.Nazione, p_IndirizziPersonePredefiniti.IndComplML, " & _
                                        "Q_Posizioni.DataIscrizione, Q_Posizioni.DataPrimaIscrizione, " & _
                                        "Q_Posizioni.DataAnzianita, Q_Posizioni.Ambito AS CodAmbito, " & _
                                        "Q_CodStatoPersona.IscrittoOrdineDi " & _
                    "FROM ((((Persone LEFT JOIN p_IndirizziPersonePredefiniti " & _
                                    "ON Persone.IDPersona = p_IndirizziPersonePredefiniti.ID) " & _
                                    "LEFT JOIN Q_Posizioni " & _
                                    "ON Persone.IDPersona = Q_Posizioni.IDPersona) " & _
                                    "LEFT JOIN Q_CodStatoPersona " & _
                                    "ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) " & _
                                    "LEFT JOIN L_SezioneSettore " & _
                                    "ON Q_Posizioni.IDSezioneSettore = L_SezioneSettore.IDSezioneSettore)" & _
                                    " LEFT JOIN( SELECT CategorieAppartenenzaPersone.IDPersona, CategorieAppartenenzaPersone.IDCategoria FROM CategorieAppartenenzaPersone WHERE (((CategorieAppartenenzaPersone.IDCategoria) = " & ISIConstants.IDCategoriaDisabilitaPermanente_ODCEC.ToString & ") )) " & _
                                    "As query_invalidita On Persone.IDPersona = query_invalidita.IDPersona " & _
                    "WHERE (Persone.IDPersona = " & IDPersonaReport.ToString & ") And (Persone.Cognome <> '(Nuovo)')"

        Catch ex As Exception

            Call ErrorLog.Log(ex, False, "", True, True)
            ' On failure, the empty string is returned after logging.
            sqlReport = ""

        End Try

        Return sqlReport

    End Function
    ''' <summary>
    ''' Reads a numeric option with -1 as its default. A missing option or a negative value yields
    ''' the constant, while 0 is accepted and returned.
    ''' </summary>
    Function GetMinCFP_ODCEC(ByVal parOption As FpcConfig.enOption, ByVal parDefaultConst As Double) As Double
        Dim minCFPFromDB As Double = 0

        minCFPFromDB = FpcConfig.GetOptionValue(connection, parOption, -1, False)

        If minCFPFromDB < 0 Then
            'se non trovato nessuna option o valore <0, allora prende il valore minCFP di default dato dalla costante
            Return parDefaultConst
        Else
            Return minCFPFromDB
        End If


    End Function

    ''' <summary>
    ''' Returns True when the Persone table has any row whose IDCategoria equals
    ''' IDCategoriaDisabilitaPermanente_ODCEC. If the table is absent the Select fails, and the
    ''' handler logs the error and returns False.
    ''' </summary>
    Public Function IsInvalidoPermanente(parIDPersona As Integer) As Boolean
        Try

            Dim flgOdcec_Invalido As Boolean = False

            If dsLoadData.Tables("Persone").Select("IDCategoria = " & ISIConstants.IDCategoriaDisabilitaPermanente_ODCEC.ToString).Length > 0 Then
                flgOdcec_Invalido = True
            End If

            Return flgOdcec_Invalido

        Catch ex As Exception

            Call ReallyCommonCommand.Log(ex, False, "", True, True)

            Return False

        End Try
    End Function

#End Region


End Class
