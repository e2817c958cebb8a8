' Serves as the shared base for account-statement reports. It holds the calling form, the OLE DB
' connection, the date range, the formula field names and the person IDs, and it builds the Access
' SQL for each numbered data block for derived classes to use. A caller binds form and connection
' through Init, then calls LoadReportData, which raises StartReport, stores the inputs and hands
' off to the derived LoadReportDataInternal; on failure it raises StopReport carrying the
' exception. HandleDataLoaded4Report then picks MakeSingleReport or MakeMultiReport from the
' singleReport flag, and that same flag decides whether each query in GetSqlReportByPoints is
' narrowed to IDPersonaReport.
Imports IXVEBEX.clsUtility
Imports IXVEBEX.dsReportLavori
Imports IXVEBEX.ErrorLog
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win
Imports System.Drawing
''' <summary>
''' Derived classes must supply the three MustOverride members; the shared state, the events and the
''' query catalogue all live here.
''' </summary>
Public MustInherit Class ReportEstrattiConto
  Implements IPrintReport
  ' *****************************************************************************
  ' Implements IPrintReport
  '
  ' [Classe Base astratta per tutti gli Estratti Conto]
  '
  ' Thread: NO
  ' *****************************************************************************


#Region "Gestione Evento: StartReport"

  ' definizione dell'Evento di inizio gestione dati
  Public Event StartReport(ByVal sender As IPrintReport, ByVal LastException As Exception) Implements IPrintReport.StartReport

  ' Nota che la subroutine è dichiarata PROTECTED, non PRIVATE! 
  ' In questo modo solo la classe e le sue derivate possono
  ' utilizzarla. 
  Protected Overridable Sub OnStartReport(ByVal sender As IPrintReport, ByVal LastException As Exception)
    ' An exception thrown by any subscriber's handler lands in the Catch below and is only logged,
    ' so a faulty listener cannot break the caller. The sender parameter is not used: the event
    ' always reports Me as its source.
    Try
      ' StartReportEvent is the hidden delegate field that Visual Basic generates for the
      ' StartReport event. It is Nothing while no handler is attached, and that case is logged
      ' instead of raised.
      If Not IsNothing(StartReportEvent) Then
        ' Richiama tutti gli interessati...
        RaiseEvent StartReport(Me, LastException)
      Else
        ' A missing handler is written to the log but is not an error, so the report run continues
        ' without anyone observing its start.
        Log("OnDataLoaded: Errore! Non è stato associato nessun handler all'evento StartReport.", Nothing, False, "", True, False, False)
      End If
    Catch ex As Exception
      ' Log errore!
      Log("Errore OnStartReport", ex, False, "", False, True, False)
    End Try
  End Sub

#End Region

#Region "Gestione Evento: StopReport"

  ' definizione dell'Evento di fine gestione dati
  Public Event StopReport(ByVal sender As IPrintReport, ByVal LastException As Exception) Implements IPrintReport.StopReport


  ' Nota che la subroutine è dichiarata PROTECTED, non PRIVATE! 
  ' In questo modo solo la classe e le sue derivate possono
  ' utilizzarla. 
  Protected Overridable Sub OnStopReport(ByVal sender As IPrintReport, ByVal LastException As Exception)
    ' As in OnStartReport, handler exceptions are caught and logged here, and Me replaces the
    ' sender argument.
    Try
      ' StopReportEvent is the generated delegate field behind StopReport, which is Nothing when
      ' nobody has subscribed.
      If Not IsNothing(StopReportEvent) Then
        ' Richiama tutti gli interessati...
        RaiseEvent StopReport(Me, LastException)
      Else
        ' Without a subscriber, the exception passed in LastException is not delivered anywhere by
        ' this method; only this notice reaches the log.
        Log("OnDataLoaded: Errore! Non è stato associato nessun handler all'evento StopReport.", Nothing, False, "", True, False, False)
      End If
    Catch ex As Exception
      ' Log errore!
      Log("Errore OnStopReport", ex, False, "", False, True, False)
    End Try
  End Sub

#End Region

#Region "Gestione Evento: ECDone"
  ''' <summary>
  ''' Unlike StartReport and StopReport, this event carries two counters, numEC and totNumEC, which
  ''' OnECDone passes through unchanged.
  ''' </summary>
  Public Event ECDone(ByVal sender As IPrintReport, ByVal LastException As Exception, ByVal numEC As Integer, ByVal totNumEC As Integer) Implements IPrintReport.ECDone

  ' Nota che la subroutine è dichiarata PROTECTED, non PRIVATE! 
  ' In questo modo solo la classe e le sue derivate possono
  ' utilizzarla. 
  Protected Overridable Sub OnECDone(ByVal sender As IPrintReport, ByVal LastException As Exception, ByVal numEC As Integer, ByVal totNumEC As Integer)
    ' Handler exceptions are swallowed after logging, so a failing listener does not interrupt the
    ' producer that raised the event.
    Try
      ' ECDoneEvent is the generated delegate field for ECDone; Nothing means no handler.
      If Not IsNothing(ECDoneEvent) Then
        ' Richiama tutti gli interessati...
        RaiseEvent ECDone(Me, LastException, numEC, totNumEC)
      Else
        ' The counters are dropped when no one listens; only this notice is logged.
        Log("OnDataLoaded: Errore! Non è stato associato nessun handler all'evento ECDone.", Nothing, False, "", True, False, False)
      End If
    Catch ex As Exception
      ' Log errore!
      Log("Errore OnECDone", ex, False, "", False, True, False)
    End Try
  End Sub
#End Region


  ''' <summary>
  ''' Selects the one-person path or the many-person path. HandleDataLoaded4Report dispatches on it,
  ''' and each case of GetSqlReportByPoints adds the IDPersonaReport filter only when it is True
  ''' (case 9 passes -1 instead).
  ''' </summary>
  Protected singleReport As Boolean

  ''' <summary>
  ''' Recreated as an empty DataSet by Init, which clears any previous contents first.
  ''' </summary>
  Protected dsReport As DataSet ' rapporto
  ''' <summary>
  ''' Built in Init from the connection property, so it refers to the connection that was current
  ''' when Init ran.
  ''' </summary>
  Protected BkgLoader As DataLoadBkg  ' gestore della connessione

  ''' <summary>
  ''' Set by LoadReportData before LoadReportDataInternal runs, together with dateTo, so the derived
  ''' loader can read the requested range; GetSqlReportByPoints takes its own date parameters
  ''' instead.
  ''' </summary>
  Protected dateFrom As Date          ' data inizio 
  Protected dateTo As Date            ' data fine
  ''' <summary>
  ''' A private String array copied from the fields argument of LoadReportData and replaced on every
  ''' call.
  ''' </summary>
  Protected fieldsFormula As Array    ' nomi campi su cui gira la formula

  ''' <summary>
  ''' Read only by case 9 of GetSqlReportByPoints, which forwards it to
  ''' GeneratoreSQLVerificheVincoliCrediti.MakeQueryControlliTriennio; it stays -1 unless the caller
  ''' sets it.
  ''' </summary>
  Public IDVingoloGruppoAnni As Integer = -1 ' Filtro opzionale: Id Vincolo gruppo anni
  ''' <summary>
  ''' Also forwarded only by case 9, with False as its default.
  ''' </summary>
  Public VerificaSoloSingoliAnni As Boolean = False  ' Filtro opzionale: Guarda solo Singoli Anni ?

  ' Interfaccia classe BusinessLogic
  Protected p_connection As OleDb.OleDbConnection ' riferimento alla connessione corrente
  ''' <summary>
  ''' Written through askingForm, whose setter ignores Nothing, so once a form is assigned it is
  ''' never cleared through the property.
  ''' </summary>
  Protected p_AskingForm As System.Windows.Forms.Form ' riferimento al form chiamante
  ''' <summary>
  ''' Used as the person filter when singleReport is True; the integer is concatenated into the SQL
  ''' as its plain decimal text.
  ''' </summary>
  Protected p_IDPersonaReport As Integer
  ''' <summary>
  ''' Filled only through the arrayIDPersonaReport setter, which stores its own Int32 copy.
  ''' </summary>
  Protected p_arrayIDPersonaReport As Array

  ' questa sub ha il compito di caricare i dati necessari al report. Può essere o complessa o semplice, ma di sicuro
  ' è qualcosa che NON deve MAI toccare la grafica al di fuori delle opportune readonly sub di collegamento con dll
  ' grafiche esterne.
  Protected MustOverride Sub LoadReportDataInternal()

  ' Le 2 sub successive hanno il compito di creare i report che il caller chiederà.
  Protected MustOverride Sub MakeSingleReport()
  ''' <summary>
  ''' item4Print receives whatever HandleDataLoaded4Report was given, which is 400 when the caller
  ''' omits the argument.
  ''' </summary>
  Protected MustOverride Sub MakeMultiReport(ByVal item4Print As Integer)



  ''' <summary>
  ''' The setter refuses Nothing with an exception, so this property cannot be set back to Nothing
  ''' once a connection is assigned. Init depends on it before building BkgLoader.
  ''' </summary>
  Public Property connection() As OleDb.OleDbConnection
    Get
      Return p_connection
    End Get
    Set(ByVal Value As OleDb.OleDbConnection)
      If Not IsNothing(Value) Then
        p_connection = Value
      Else
        ' When reached from Init, this throw aborts Init after askingForm is set but before
        ' dsReport and BkgLoader are rebuilt.
        Throw New Exception("Attenzione!!! Connessione OleDB non valida.")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Unlike connection, this setter silently ignores Nothing and keeps the previous form.
  ''' </summary>
  Public Property askingForm() As System.Windows.Forms.Form
    Get
      Return p_AskingForm
    End Get
    Set(ByVal Value As System.Windows.Forms.Form)
      If Not IsNothing(Value) Then
        p_AskingForm = Value
      End If
    End Set
  End Property
  ''' <summary>
  ''' No validation is done: any integer, including 0 or a negative value, is stored and later
  ''' written into the SQL filters.
  ''' </summary>
  Public Property IDPersonaReport() As Integer
    Get
      Return p_IDPersonaReport
    End Get
    Set(ByVal Value As Integer)
      p_IDPersonaReport = Value
    End Set
  End Property
  ''' <summary>
  ''' The getter returns the stored array itself, not a copy, so writing into it changes the IDs
  ''' held here.
  ''' </summary>
  Public Property arrayIDPersonaReport() As Array
    Get
      Return p_arrayIDPersonaReport
    End Get
    Set(ByVal Value As Array)
      If Not IsNothing(Value) Then
        ' Any previous array is zeroed and released before the new one is built.
        If Not IsNothing(p_arrayIDPersonaReport) Then
          System.Array.Clear(p_arrayIDPersonaReport, 0, p_arrayIDPersonaReport.Length)
          p_arrayIDPersonaReport = Nothing
        End If
        ' A fresh Int32 array of the same length receives the values, so later changes to the
        ' caller's array do not reach this object. Array.Copy throws when the source elements
        ' cannot be stored as Int32. For example, an Object array holding 12 and 40 becomes an
        ' Int32 array of length 2 holding 12 and 40.
        p_arrayIDPersonaReport = System.Array.CreateInstance(System.Type.GetType("System.Int32"), Value.Length)
        System.Array.Copy(Value, p_arrayIDPersonaReport, Value.Length)

      Else
        ' Only Nothing is refused; an empty array is accepted and stored as a zero-length copy.
        Throw New Exception("Attenzione!!! Array IDPersona non valido.")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Derived classes call this to bind the report to a form and a connection. Calling it again
  ''' discards the previous DataSet and loader.
  ''' </summary>
  Protected Sub Init(ByVal askingForm As Form, ByVal conn As OleDb.OleDbConnection)
    ' Assigning through the properties applies their rules: a Nothing form is ignored, and a
    ' Nothing connection throws on the next line, leaving dsReport and BkgLoader untouched.
    Me.askingForm = askingForm
    Me.connection = conn

    ' The old DataSet is emptied before the reference is dropped, so a second Init never reuses
    ' stale tables.
    If Not IsNothing(dsReport) Then
      dsReport.Clear()
      dsReport = Nothing
    End If
    dsReport = New DataSet()

    ' The connection property is read here, so it must be assigned first. Reordering the lines
    ' would build the loader on the previous connection, or on Nothing the first time.
    BkgLoader = New DataLoadBkg(connection, True, True, True)
  End Sub

  ''' <summary>
  ''' Loading entry point: StartReport fires, the range and fields are stored, and the derived
  ''' loader runs. Any exception, including one from LoadReportDataInternal, raises StopReport with
  ''' that exception and is logged. On success this method raises no StopReport of its own.
  ''' </summary>
  Public Sub LoadReportData(ByVal dateFrom As Date, ByVal dateTo As Date, ByVal fields As Array)
    Try
      ' The event fires before any argument is touched, so listeners see StartReport even for a
      ' call that fails at once. For example, fields = Nothing makes fields.Length throw below,
      ' which then produces StopReport.
      OnStartReport(Me, Nothing)
      ' The parameters shadow the fields of the same name, hence the explicit Me.
      Me.dateFrom = dateFrom
      Me.dateTo = dateTo
      ' The previous names are cleared and released so the new copy does not mix with them.
      If Not IsNothing(fieldsFormula) Then
        ' effettua le clear
        System.Array.Clear(fieldsFormula, 0, fieldsFormula.Length)
        fieldsFormula = Nothing
      End If

      ' CreateInstance with System.String gives a String array of the same length. Copying keeps
      ' the stored names independent of the caller's array; three names in give a three-slot
      ' String array with the same three values.
      fieldsFormula = System.Array.CreateInstance(System.Type.GetType("System.String"), fields.Length)
      System.Array.Copy(fields, fieldsFormula, fields.Length)
      ' Runs last so the derived loader finds dateFrom, dateTo and fieldsFormula already set.
      LoadReportDataInternal()
    Catch ex As Exception
      ' Listeners receive the exception first and the error is logged afterwards; nothing is
      ' rethrown, so the caller of LoadReportData sees no exception.
      OnStopReport(Me, ex)
      Log("Errore in caricamento dati per Report.", ex, False, "", True, True, False)
    End Try

  End Sub

  ''' <summary>
  ''' Dispatches on singleReport. item4block is passed only to MakeMultiReport and has no effect for
  ''' a single report.
  ''' </summary>
  Public Sub HandleDataLoaded4Report(Optional ByVal item4block As Integer = 400)
    If singleReport Then
      MakeSingleReport()
    Else
      MakeMultiReport(item4block)
    End If
  End Sub

  ''' <summary>
  ''' Returns the SQL text for one numbered block: 0 people, 1 credit totals, 2 exemptions, 3 to 8
  ''' detail lists, and 9 built by GeneratoreSQLVerificheVincoliCrediti. Any other number matches no
  ''' case and returns an empty string.
  ''' </summary>
  Protected Function GetSqlReportByPoints(ByVal numPunto As Integer, ByVal DataDa As Date, ByVal DataA As Date) As String
    Dim result As String = ""
    Try  'Periodi
      ' This is the day-count origin. Bounds become whole days since 1 Jan 1980 and are compared
      ' with DateDiff('d', CDate('1/1/1980'), DataEvento), so they travel as plain integers. For
      ' example, DataDa 15 Jan 1980 gives 14 and DataA 1 Feb 1980 gives 31; BETWEEN is inclusive.
      ' .Days drops any time of day, so 2 Jan 1980 at 18:00 still counts as 1.
      Dim UnDay As Date = New Date(1980, 1, 1)


      Select Case numPunto
        ' Case 0 returns one row per person with the default address, the registration text and a
        ' flag for annulled credits.
        Case 0 'Persone
          ' The default addresses are restricted to rows whose Tabella is 'Persone', so addresses
          ' of other kinds are never joined to a person by ID.
          Dim QPrimaryTableIndirizii As String = "SELECT p_IndirizziPersonePredefiniti.ID, p_IndirizziPersonePredefiniti.Presso, p_IndirizziPersonePredefiniti." &
                                                 "Indirizzo, p_IndirizziPersonePredefiniti.Comune, p_IndirizziPersonePredefiniti.Localita, p_Indirizzi" &
                                                 "PersonePredefiniti.Prov, p_IndirizziPersonePredefiniti.CAP, p_IndirizziPersonePredefiniti.CodStato, " &
                                                 "p_IndirizziPersonePredefiniti.Nazione, p_IndirizziPersonePredefiniti.IndComplML, p_IndirizziPersone" &
                                                 "Predefiniti.IndComplSL, p_IndirizziPersonePredefiniti.Tabella FROM p_IndirizziPersonePredefiniti W" &
                                                 "HERE ((p_IndirizziPersonePredefiniti.Tabella)='Persone')"
          ' The RIGHT JOIN keeps every person even without an address, whose columns then come
          ' back Null. NessunAccreditoAnnullato is True only when the nested case 8 query returns
          ' no row for that person. That nested call uses the same singleReport, so in single mode
          ' it is narrowed too. In the registration text, a Nome starting with C or c gets 'al ',
          ' any other gets 'all'' with no space, and an empty or Null Nome or ComuneOrdine gives
          ' Null.
          result = "SELECT Persone.IDPersona AS IDPersona, Persone.Appellativo, Persone.AppellativoEsteso, Persone." &
                   "TitoloOn, Persone.TitoloOnEsteso, Persone.Cognome, Persone.Nome, Persone.DataNascita, Persone.Codi" &
                   "ceFiscale, Persone.Sesso, NomiOrdiniIscrizione.IscrittoOrdineDi, IndirizziPredefiniti.Presso, Indir" &
                   "izziPredefiniti.Indirizzo, IndirizziPredefiniti.Comune, IndirizziPredefiniti.Localita, IndirizziPre" &
                   "definiti.Prov, IndirizziPredefiniti.CAP, IndirizziPredefiniti.CodStato, IndirizziPredefiniti.Nazion" &
                   "e, IndirizziPredefiniti.IndComplML, IndirizziPredefiniti.IndComplSL, IsNull(ListaPersoneConCreditiA" &
                   "nnullati.IDPersona) As NessunAccreditoAnnullato " &
                   " FROM (((" & QPrimaryTableIndirizii & ") As IndirizziPredefiniti  RIGHT JOIN  Persone ON IndirizziPredefiniti.ID = Persone.IDPer" &
                   "sona ) LEFT JOIN  " & vbTab & "(  " & vbTab & "  SELECT DISTINCT ListaAccreditiAnnullati.IDPersona " & vbTab & "  FROM ( " & GetSqlReportByPoints(8, DataDa, DataA) & " )  As ListaAccreditiAnnullati " & vbTab & ")  AS  ListaPersoneConCreditiAnnullati  ON  Persone.IDPersona = ListaPersoneCon" &
                   "CreditiAnnullati.IDPersona )  " &
                   "LEFT JOIN (               SELECT Q_CodStatoPersona.IDPersona, 'Iscritto ' & IIf(UCase(Left([Nome],1))='C', 'al ', 'all''') & [Nome] " &
                   "& ' ' & [ComuneOrdine] AS IscrittoOrdineDi              FROM Q_CodStatoPersona INNER JOIN L_OrdineTipi ON Q_CodStatoPersona.CodTipoOrdine = L_OrdineTipi.Codice " &
                   "             WHERE ((Not (L_OrdineTipi.Nome) Is Null And (L_OrdineTipi.Nome)<>'') AND (Not (Q_CodStatoPersona.ComuneOrdine) Is Null And (Q_CodSt" &
                   "atoPersona.ComuneOrdine)<>''))            ) AS NomiOrdiniIscrizione  ON Persone.IDPersona = NomiOrdiniIscrizione.IDPersona "

          ' In multi mode no WHERE is added, so every person row is returned.
          If singleReport Then
            result &= " WHERE (Persone.IDPersona = " & IDPersonaReport.ToString & ")"
          End If

        ' Case 1 returns one row per person and year for ordinary credits, plus one per person,
        ' year and special-activity type, joined with UNION.
        Case 1 'crediti formativi
          ' NumCrediti is stored in tenths, so each Sum is divided by 10: stored values 15 and 20
          ' give 3.5. Annulled credits feed only CreditiAnnullati, and the certified and
          ' self-certified totals split on flgAutocertificato. The constant -9999 and the fixed
          ' Tipo text fill the IDEvFormParticolare and Tipo columns so both halves have the same
          ' ten columns.
          Dim normalAccrediti As String = "SELECT " &
                                          "   Accrediti.IDPersona, " &
                                          "   Year(Accrediti.DataEvento) AS AnnoEvento, " &
                                          "   -9999 AS IDEvFormParticolare, " &
                                          "   'Partecipazione ad Eventi' As Tipo, " &
                                          "   Sum(IIf((Not Accrediti.flgAutocertificato) And (Not Accrediti.flgAnnullato),Accrediti.NumCrediti,0))/10 AS CreditiCertificati, " &
                                          "   Sum(IIf((Accrediti.flgAutocertificato) And (Not Accrediti.flgAnnullato),Accrediti.NumCrediti,0))/10 AS CreditiAutocertificati, " &
                                          "   Sum(IIf((Not Accrediti.flgAnnullato),Accrediti.NumCrediti,0))/10 AS TotaleCrediti, " &
                                          "   Sum(IIf((Accrediti.flgCreditiSpecifici) And (Not Accrediti.flgAnnullato) ,Accrediti.NumCrediti,0))/10 AS CreditiMatObbl, " &
                                          "   Sum(IIf((Accrediti.flgAnnullato),Accrediti.NumCrediti,0))/10 AS CreditiAnnullati, " &
                                          "   Sum(IIf((Not Accrediti.flgAnnullato),Accrediti.NumCrediti,0))/10 AS TotaleCreditiComputabili " &
                                          " FROM Accrediti"

          ' Ordinary credits only (IDEvFormParticolare Null or 0), approved (DataApprovazione
          ' set), not disabled and inside the day range; single mode also filters by person.
          If (singleReport) Then
            normalAccrediti &= " WHERE ( ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilitato Is Null )) )  And " &
                                "       ((IsNull(Accrediti.IDEvFormParticolare)) Or (Accrediti.IDEvFormParticolare = 0)) And " &
                                "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") And " &
                                "       (Accrediti.IDPersona = " & IDPersonaReport.ToString & ")"
          Else
            normalAccrediti &= " WHERE ( ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilitato Is Null ))  )  AND " &
                                "       ((IsNull(Accrediti.IDEvFormParticolare)) Or (Accrediti.IDEvFormParticolare = 0)) AND " &
                                "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ")"
          End If

          ' Grouping by Year(DataEvento) gives a range that crosses years one row per year: a
          ' range from 2019 to 2021 yields up to three rows per person.
          normalAccrediti &= " GROUP BY Accrediti.IDPersona, Year(Accrediti.DataEvento)"

          ' The inner query sums special-activity credits per person, year and type. IIf then caps
          ' the total at MaxCrediti, so 12 credits against a MaxCrediti of 10 yield 10 in
          ' CreditiParticolariComputabili. The INNER JOIN drops types with no row in
          ' L_EvFormParticolari.
          Dim AccreditiParticolari As String = "SELECT " &
                                               "   Crediti_Particolari.IDPersona, " &
                                               "   Crediti_Particolari.AnnoEvento, " &
                                               "   Crediti_Particolari.IDEvFormParticolare, " &
                                               "   L_EvFormParticolari.Descrizione AS Tipo, " &
                                               "   Crediti_Particolari.CreditiCertificati, " &
                                               "   Crediti_Particolari.CreditiAutocertificati, " &
                                               "   Crediti_Particolari.TotaleCrediti, " &
                                               "   Crediti_Particolari.CreditiMatObbl, " &
                                               "   Crediti_Particolari.CreditiAnnullati, " &
                                               "   IIf(Crediti_Particolari.TotaleCrediti>L_EvFormParticolari.MaxCrediti,L_EvFormParticolari.MaxCrediti," &
                                               "Crediti_Particolari.TotaleCrediti) AS CreditiParticolariComputabili " &
                                               " FROM " &
                                               "L_EvFormParticolari INNER JOIN  " &
                                               "(" &
                                               "       SELECT " &
                                               "        Accrediti.IDPersona, " &
                                               "        Year([DataEvento]) AS AnnoEvento, " &
                                               "        Accrediti.IDEvFormParticolare, " &
                                               "        Sum(IIf((Not Accrediti.flgAutocertificato) And (Not Accrediti.flgAnnullato),Accrediti.NumCred" &
                                               "iti,0))/10 AS CreditiCertificati, " &
                                               "        Sum(IIf((Accrediti.flgAutocertificato) And (Not Accrediti.flgAnnullato),Accrediti.NumCredit" &
                                               "i,0))/10 AS CreditiAutocertificati, " &
                                               "        Sum(IIf((Not Accrediti.flgAnnullato),Accrediti.NumCrediti,0))/10 AS TotaleCrediti, " &
                                               "        Sum(IIf((Accrediti.flgCreditiSpecifici) And (Not Accrediti.flgAnnullato) ,Accrediti.NumCrediti" &
                                               ",0))/10 AS CreditiMatObbl, " &
                                               "        Sum(IIf((Accrediti.flgAnnullato),Accrediti.NumCrediti,0))/10 AS CreditiAnnullati " &
                                               "      FROM Accrediti " &
                                               "      WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabili" &
                                               "tato Is Null ))   AND " &
                                               "            (IsNull(Accrediti.IDEvFormParticolare) = False) AND " &
                                               "            (Accrediti.IDEvFormParticolare > 0) And " &
                                               "            ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") " &
                                               "      GROUP BY Accrediti.IDPersona, Year([DataEvento]), Accrediti.IDEvFormParticolare  " &
                                               ") AS Crediti_Particolari ON L_EvFormParticolari.IDEvFormParticolare = Crediti_Particolari." &
                                               "IDEvFormParticolare"

          ' The person filter sits on the outer query, so the inner grouping still runs over
          ' everyone before the rows are narrowed.
          If (singleReport) Then
            AccreditiParticolari &= " WHERE (Crediti_Particolari.IDPersona = " & IDPersonaReport.ToString & " ) "
          End If

          ' Column names come from the first SELECT, so the capped value is read as
          ' TotaleCreditiComputabili. UNION, unlike UNION ALL, drops rows identical in every
          ' column.
          result = normalAccrediti & " UNION " & AccreditiParticolari


        ' Case 2 compares exemptions by calendar year only. DataDa 15 Mar 2020 and DataA 10 Feb
        ' 2022 select AnnoEsenzione 2020 to 2022 inclusive, unlike the day-level ranges of the
        ' credit queries.
        Case 2 'PersoneEsenzioni
          result = "SELECT " &
                   "PersoneEsenzioni.IDPersona, " &
                   "PersoneEsenzioni.AnnoEsenzione, " &
                   "PersoneEsenzioni.NumCreditiEsentati, " &
                   "PersoneEsenzioni.NoteEsenzione, " &
                   "PersoneEsenzioni.DescrizioneEsenzione " &
                   " FROM PersoneEsenzioni"

          If (singleReport) Then
            result &= " WHERE ( PersoneEsenzioni.AnnoEsenzione Between " & DataDa.Year.ToString & "  And  " & DataA.Year.ToString & ") And (PersoneEsenzioni.IDPersona = " & IDPersonaReport.ToString & ") "
          Else
            result &= " WHERE ( PersoneEsenzioni.AnnoEsenzione Between " & DataDa.Year.ToString & "  And  " & DataA.Year.ToString & ") "
          End If

        ' Case 3 returns one row per certified, non-annulled ordinary credit. The LEFT JOINs keep
        ' credits that have no edition, body or order type; with no edition, flgMaster is Null and
        ' passes the master test below.
        Case 3 'Eventi ECM
          result = "SELECT " &
                   "Accrediti.IDPersona, " &
                   "        Accrediti.IDEdizione, " &
                   "        Edizioni.TipoEdizione, " &
                   "        Accrediti.TitoloEdizione, " &
                   "        Accrediti.NumCrediti/10 AS NumCrediti, " &
                   "        Accrediti.DataEvento, " &
                   "        Accrediti.flgCreditiSpecifici, " &
                   "        Enti.NomeEnte, " &
                   "        Accrediti.CodTipoOrdine, " &
                   "        Accrediti.ComuneOrdine, " &
                   "        L_OrdineTipi.Nome " &
                   " FROM (((Accrediti " &
                   "LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) " &
                   "LEFT JOIN Enti ON Accrediti.IDEnte = Enti.IDEnte)  " &
                   "LEFT JOIN L_OrdineTipi ON Accrediti.CodTipoOrdine = L_OrdineTipi.CodTipoOrdine)  "

          ' The two branches differ only in the trailing person filter, so a change to one
          ' condition must be made in both.
          If (singleReport) Then
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilita" &
                      "to Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=False) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( ((Edizioni.flgMaster)=False)  OR  (Edizioni.flgMaster Is Null) )  AND " &
                      "       ( ((Accrediti.IDEvFormParticolare) Is Null) OR (Accrediti.IDEvFormParticolare = 0) ) AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") AND " &
                      "       (Accrediti.IDPersona = " & IDPersonaReport.ToString & ")"
          Else
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilitato" &
                      " Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=False) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( ((Edizioni.flgMaster)=False)  OR  (Edizioni.flgMaster Is Null) )  AND " &
                      "       ( ((Accrediti.IDEvFormParticolare) Is Null) OR (Accrediti.IDEvFormParticolare = 0) ) AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") "
          End If

        ' Case 4 covers certified, non-annulled credits for special activities
        ' (IDEvFormParticolare > 0), with the activity-specific columns. Unlike case 6, it applies
        ' no master-edition test.
        Case 4 'Attivita' Particolari
          result = "SELECT Accrediti.IDPersona, " &
                   "        Accrediti.IDEvFormParticolare, " &
                   "        Accrediti.TitoloEdizione, " &
                   "        Accrediti.NumCrediti/10 AS NumCrediti, " &
                   "        Accrediti.DataEvento, " &
                   "        Accrediti.flgCreditiSpecifici, " &
                   "        L_OrdineTipi.Nome, " &
                   "        Accrediti.ComuneOrdine, " &
                   "        Accrediti.AttPartCitta, " &
                   "        Accrediti.AttPartTipoIncaricoContratto, " &
                   "        Accrediti.AttPartSedeUnivIstTecnico, " &
                   "        Accrediti.AttPartCommissioneOrganismo, " &
                   "        Accrediti.AttPartDataRiunione, " &
                   "        Accrediti.AttPartTitoloPubblicazione, " &
                   "        Accrediti.AttPartEditore, " &
                   "        Accrediti.AttPartNumCart1500Battute, " &
                   "        Accrediti.AttPartNomeRivista, " &
                   "        Accrediti.AttPartNomeCuratore, " &
                   "        Accrediti.AttPartAnnoPubblicazione, " &
                   "        Accrediti.AttPartEsameSostenuto, " &
                   "        Accrediti.AttPartCFUConseguiti, " &
                   "        Accrediti.AttPartCorsoUniversitario, " &
                   "        Enti.NomeEnte, " &
                   "        Accrediti.CodTipoOrdine " &
                   " FROM ((Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) " &
                   "LEFT JOIN L_OrdineTipi ON Accrediti.CodTipoOrdine = L_OrdineTipi.CodTipoOrdine)  " &
                   "LEFT JOIN Enti ON Accrediti.IDEnte = Enti.IDEnte"

          ' Same pair of branches as case 3; only the last person condition differs.
          If (singleReport) Then
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabili" &
                      "tato Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=False) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( Accrediti.IDEvFormParticolare > 0 )  AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") AND " &
                      "       (Accrediti.IDPersona = " & IDPersonaReport.ToString & ")"
          Else
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilitato" &
                      " Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=False) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( Accrediti.IDEvFormParticolare > 0 )  AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") "
          End If

        ' Case 5 mirrors case 3 but selects self-certified credits (flgAutocertificato = True).
        Case 5 'Autoapprendimento Eventi ECM

          result = "SELECT Accrediti.IDPersona, " &
                   "        Accrediti.IDEdizione, " &
                   "        Edizioni.TipoEdizione, " &
                   "        Accrediti.TitoloEdizione, " &
                   "        Accrediti.NumCrediti/10 AS NumCrediti, " &
                   "        Accrediti.DataEvento, " &
                   "        Accrediti.flgCreditiSpecifici, " &
                   "        Enti.NomeEnte, " &
                   "        Accrediti.CodTipoOrdine, " &
                   "        Accrediti.ComuneOrdine, " &
                   "        L_OrdineTipi.Nome " &
                   " FROM (((Accrediti " &
                   "LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) " &
                   "LEFT JOIN Enti ON Accrediti.IDEnte = Enti.IDEnte)  " &
                   "LEFT JOIN L_OrdineTipi ON Accrediti.CodTipoOrdine = L_OrdineTipi.CodTipoOrdine)"

          ' The single branch appends the person condition after the shared filters; the multi
          ' branch ends at the day range.
          If (singleReport) Then
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilita" &
                      "to Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=True) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( ((Edizioni.flgMaster)=False)  OR  (Edizioni.flgMaster Is Null) )  AND " &
                      "       ( ((Accrediti.IDEvFormParticolare) Is Null) OR (Accrediti.IDEvFormParticolare = 0) )  AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") AND " &
                      "       (Accrediti.IDPersona = " & IDPersonaReport.ToString & ")"
          Else
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilitato" &
                      " Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=True) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( ((Edizioni.flgMaster)=False)  OR  (Edizioni.flgMaster Is Null) )  AND " &
                      "       ( ((Accrediti.IDEvFormParticolare) Is Null) OR (Accrediti.IDEvFormParticolare = 0) )  AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") "
          End If

        ' Case 6 mirrors case 4 for self-certified credits and also excludes master editions. A
        ' credit with no edition still passes, because flgMaster is then Null.
        Case 6 'Autoapprendimento AttivaParticolari

          result = "SELECT Accrediti.IDPersona, " &
                   "        Accrediti.IDEvFormParticolare, " &
                   "        Accrediti.TitoloEdizione, " &
                   "        Accrediti.NumCrediti/10 AS NumCrediti, " &
                   "        Accrediti.DataEvento, " &
                   "        Accrediti.flgCreditiSpecifici, " &
                   "        L_OrdineTipi.Nome, " &
                   "        Accrediti.ComuneOrdine, " &
                   "        Accrediti.AttPartCitta, " &
                   "        Accrediti.AttPartTipoIncaricoContratto, " &
                   "        Accrediti.AttPartSedeUnivIstTecnico, " &
                   "        Accrediti.AttPartCommissioneOrganismo, " &
                   "        Accrediti.AttPartDataRiunione, " &
                   "        Accrediti.AttPartTitoloPubblicazione, " &
                   "        Accrediti.AttPartEditore, " &
                   "        Accrediti.AttPartNumCart1500Battute, " &
                   "        Accrediti.AttPartNomeRivista, " &
                   "        Accrediti.AttPartNomeCuratore, " &
                   "        Accrediti.AttPartAnnoPubblicazione, " &
                   "        Accrediti.AttPartEsameSostenuto, " &
                   "        Accrediti.AttPartCFUConseguiti, " &
                   "        Accrediti.AttPartCorsoUniversitario, " &
                   "        Enti.NomeEnte, " &
                   "        Accrediti.CodTipoOrdine " &
                   " FROM ((Accrediti LEFT JOIN Edizioni ON Accrediti.IDEdizione = Edizioni.IDEdizione) " &
                   "LEFT JOIN L_OrdineTipi ON Accrediti.CodTipoOrdine = L_OrdineTipi.CodTipoOrdine)  " &
                   "LEFT JOIN Enti ON Accrediti.IDEnte = Enti.IDEnte"

          ' As in the other cases, both branches must keep the same conditions apart from the
          ' person filter.
          If (singleReport) Then
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabili" &
                      "tato Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=True) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( ((Edizioni.flgMaster)=False)  OR  (Edizioni.flgMaster Is Null) )  AND " &
                      "       ( Accrediti.IDEvFormParticolare > 0 )  AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") AND " &
                      "       (Accrediti.IDPersona = " & IDPersonaReport.ToString & ")"
          Else
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilitato" &
                      " Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=True) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ( ((Edizioni.flgMaster)=False)  OR  (Edizioni.flgMaster Is Null) )  AND " &
                      "       ( Accrediti.IDEvFormParticolare > 0 )  AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") "
          End If

        ' Case 7 sums credits earned through master events per person and event. The INNER JOINs
        ' require an edition and an EvForm, both with flgMaster True and with
        ' flgIsAnagraficaMaster False. Here IDEvFormParticolare may be Null or <= 0, not only 0 as
        ' in the other cases.
        Case 7 'Altro 
          ' Example: stored NumCrediti 30 and 45 give TotaleCrediti 7.5, and MinDataEvento is the
          ' earliest of the grouped event dates.
          result = "SELECT Accrediti.IDPersona, " &
                   "        Sum(Accrediti.NumCrediti)/10 AS TotaleCrediti, " &
                   "        Min(Accrediti.DataEvento) AS MinDataEvento, " &
                   "        Sum(IIf((Accrediti.flgCreditiSpecifici),Accrediti.NumCrediti,0))/10 AS CreditiMatObbl, " &
                   "        EvForm.TitoloEvForm, " &
                   "        EvForm.IDEvForm " &
                   " FROM EvForm INNER JOIN (Accrediti INNER JOIN Edizioni ON Accrediti.IDEdizione = Edizioni." &
                   "IDEdizione) ON EvForm.IDEvForm = Edizioni.IDEvForm"

          ' Certified, non-annulled and approved, like case 3, but restricted to master editions
          ' rather than excluding them.
          If singleReport Then
            result = result & " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDi" &
                      "sabilitato Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=False) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ((Edizioni.flgMaster)=True) AND " &
                      "       ((EvForm.flgMaster)=True) AND " &
                      "       ((EvForm.flgIsAnagraficaMaster)=False) AND " &
                      "       ( ( Accrediti.IDEvFormParticolare IS NULL ) OR ( Accrediti.IDEvFormParticolare <= 0) ) AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") AND " &
                      "       (Accrediti.IDPersona = " & IDPersonaReport.ToString & ")"
          Else
            result = result & " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDi" &
                      "sabilitato Is Null ))  AND " &
                      "       ((Accrediti.flgAutocertificato)=False) AND " &
                      "       ((Accrediti.flgAnnullato)=False) AND " &
                      "       ((Edizioni.flgMaster)=True) AND " &
                      "       ((EvForm.flgMaster)=True) AND " &
                      "       ((EvForm.flgIsAnagraficaMaster)=False) AND " &
                      "       ( ( Accrediti.IDEvFormParticolare IS NULL ) OR ( Accrediti.IDEvFormParticolare <= 0) ) AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ")"
          End If
          ' Year(DataEvento) is grouped but not selected, so an event whose credits span two years
          ' yields two rows, told apart only by MinDataEvento.
          result = result & " GROUP BY Accrediti.IDPersona, EvForm.TitoloEvForm, EvForm.IDEvForm, Year([DataEvento]) "
        ' Case 8 lists annulled credits (flgAnnullato True) with the annulment type name. Types
        ' whose flgStampaInReport is False are left out, while credits with no matching type pass
        ' because the LEFT JOIN leaves the flag Null. Case 0 embeds this query as a subquery.
        Case 8
          result = "SELECT Accrediti.IDPersona, " &
                   "        Accrediti.IDEvFormParticolare, " &
                   "        LC_AccreditiTipiAnnullamenti.NomeAnnullamento, " &
                   "        Edizioni.TipoEdizione, " &
                   "        L_EvFormParticolari.Descrizione AS DescEvFormPart, " &
                   "        Accrediti.TitoloEdizione, " &
                   "        Accrediti.NumCrediti/10 AS NumCrediti, " &
                   "        Accrediti.DataEvento, " &
                   "        Accrediti.flgCreditiSpecifici, " &
                   "        L_OrdineTipi.Nome, " &
                   "        Accrediti.ComuneOrdine, " &
                   "        Accrediti.AttPartCitta, " &
                   "        Accrediti.AttPartTipoIncaricoContratto, " &
                   "        Accrediti.AttPartSedeUnivIstTecnico, " &
                   "        Accrediti.AttPartCommissioneOrganismo, " &
                   "        Accrediti.AttPartDataRiunione, " &
                   "        Accrediti.AttPartTitoloPubblicazione, " &
                   "        Accrediti.AttPartEditore, " &
                   "        Accrediti.AttPartNumCart1500Battute, " &
                   "        Accrediti.AttPartNomeRivista, " &
                   "        Accrediti.AttPartNomeCuratore, " &
                   "        Accrediti.AttPartAnnoPubblicazione, " &
                   "        Accrediti.AttPartEsameSostenuto, " &
                   "        Accrediti.AttPartCFUConseguiti, " &
                   "        Accrediti.AttPartCorsoUniversitario, " &
                   "        Enti.NomeEnte, " &
                   "        Accrediti.CodTipoOrdine " &
                   " FROM ((((Accrediti LEFT JOIN L_OrdineTipi ON Accrediti.CodTipoOrdine = L_OrdineTipi.CodTipo" &
                   "Ordine) LEFT JOIN L_EvFormParticolari ON Accrediti.IDEvFormParticolare = L_EvFormParticolar" &
                   "i.IDEvFormParticolare) LEFT JOIN LC_AccreditiTipiAnnullamenti ON Accrediti.TipoAnnullamento" &
                   " = LC_AccreditiTipiAnnullamenti.IDAnnullamento) LEFT JOIN Edizioni ON Accrediti.IDEdizione " &
                   "= Edizioni.IDEdizione) LEFT JOIN Enti ON Accrediti.IDEnte = Enti.IDEnte"

          ' Only annulled credits that were approved and not disabled are shown, within the same
          ' day range as the other cases.
          If (singleReport) Then
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilita" &
                      "to Is Null ))  AND " &
                      "       ((Accrediti.flgAnnullato)=True) AND " &
                      "       ( ((LC_AccreditiTipiAnnullamenti.flgStampaInReport)=True) OR (  (LC_AccreditiTipiAnnulla" &
                      "menti.flgStampaInReport) Is Null  )) AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ") AND " &
                      "       (Accrediti.IDPersona = " & IDPersonaReport.ToString & ")"
          Else
            result &= " WHERE ((Accrediti.DataApprovazione Is Not Null)  AND  ( flgDisabilitato = False  OR  FlgDisabilita" &
                      "to Is Null ))  AND " &
                      "       ((Accrediti.flgAnnullato)=True) AND " &
                      "       ( ((LC_AccreditiTipiAnnullamenti.flgStampaInReport)=True) OR (  (LC_AccreditiTipiAnnulla" &
                      "menti.flgStampaInReport) Is Null  )) AND " &
                      "       ( DateDiff('d', CDate('1/1/1980'), Accrediti.DataEvento) Between " & DataDa.Subtract(UnDay.Date).Days.ToString & "  And  " & DataA.Subtract(UnDay.Date).Days.ToString & ")"
          End If
        ' Case 9 ignores DataDa and DataA; its other inputs are the public fields
        ' IDVingoloGruppoAnni and VerificaSoloSingoliAnni.
        Case 9 '02)	Tipo Vincolo
          If singleReport = True Then
            result = GeneratoreSQLVerificheVincoliCrediti.MakeQueryControlliTriennio(IDVingoloGruppoAnni, VerificaSoloSingoliAnni, True, IDPersonaReport, Nothing)
          Else
            ' Multi mode passes -1 in the person position instead of IDPersonaReport.
            result = GeneratoreSQLVerificheVincoliCrediti.MakeQueryControlliTriennio(IDVingoloGruppoAnni, VerificaSoloSingoliAnni, True, -1, Nothing)
          End If

      End Select


    Catch ex As Exception
      ' The error is logged and then rethrown with its original stack, so callers still see the
      ' failure. For case 0, a failure in the nested case 8 call is logged twice, once at each
      ' level.
      Log("Errore nella generazione delle query per il report degli estratti conto.", ex, False, "", True, True, False)
      Throw
    End Try
    ' Reached only when no exception occurred; result is the empty string when numPunto matched no
    ' case.
    Return result
  End Function


End Class
