' Loads one person's data, credit entries, special-event limits and exemptions into a shared
' DataSet, and gives derived classes the loaded tables, the total fields and the exemption helpers
' to build their counts on. Init drives the sequence: it gives the optional cache the period
' bounds, replaces the DataSet, and then LoadData runs LoadPersonData, LoadCredits and the two
' overridden loaders in that order. Person and credit rows come either from SQL over the OleDb
' connection or from a clsCreditsCache when one is set. The exemption helpers spread exempted
' credits per day and keep the share that falls in a year or in the instance period, counting both
' end days.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Text

Public MustInherit Class clsComputeCredits
    ''' <summary>
    ''' Holds the tables this class reads by name: Persone, Accrediti, PersoneEsenzioni,
    ''' AccreditiMaster and L_EvFormParticolari. It is Nothing until Init creates it, so any
    ''' property that reads it throws before then.
    ''' </summary>
    Protected dsLoadData As DataSet
    Protected daLoadData As OleDbDataAdapter
    ''' <summary>
    ''' Rebuilt in Init around the current connection, with the three True flags passed through to
    ''' DataLoadBkg as they are.
    ''' </summary>
    Protected BkgLoader As DataLoadBkg
    Protected p_connection As OleDbConnection
    Protected p_AskingForm As Form
    Protected p_IDPersonaReport As Integer
    Protected p_IDVingoloGruppoAnni As Integer
    ''' <summary>
    ''' This class never assigns the period totals below. Callers can only read them through
    ''' read-only properties, and only derived classes can write them because the fields are
    ''' Protected.
    ''' </summary>
    Protected p_TotCreditiPeriodo As Double
    Protected p_TotCreditiComputabili As Double
    Protected p_TotCreditiObbl As Double
    Protected p_TotCreditiEsentati As Double
    Protected p_TotCreditiEsentatiObbl As Double
    Protected p_TotCreditiCertificati As Double
    Protected p_TotCreditiAutocertificati As Double
    Protected p_TotCreditiAnnullati As Double
    Protected p_TotAccrediti As Double
    ''' <summary>
    ''' Returned as it is by DatiVerifiche; nothing in this class fills it.
    ''' </summary>
    Protected p_DatiVerifiche As Hashtable
    ''' <summary>
    ''' When set, person and credit rows are taken from this cache instead of the database, and Init
    ''' copies the period bounds onto it before any load.
    ''' </summary>
    Protected p_CreditsCache As clsCreditsCache
    Protected vincoli As clsVincoliGruppoPeriodi
    Protected p_Category As String
    ''' <summary>
    ''' A dateFrom of Nothing (Date.MinValue) or a dateTo of Date.MaxValue means no period: the
    ''' credit SQL then has no date filter, and GetExemptionsCreditsData keeps every exemption
    ''' without spreading its credits.
    ''' </summary>
    Protected p_dateFrom As Date
    Protected p_dateTo As Date
    Protected p_yearFrom As Integer
    Protected p_yearTo As Integer
    Protected p_numEvFormParticolari As Integer
    Protected p_DataInizioNonEsercizioProfessione As Date
    Protected p_DataFineNonEsercizioProfessione As Date
    ''' <summary>
    ''' Stays -1 until a caller sets IDRegolamento.
    ''' </summary>
    Protected p_IDRegolamento As Integer = -1
    Protected p_totCreditiFAD As Double
    Protected p_totCreditiFADObbl As Double
    Protected p_PercentualeCreditiFADTriennio As Double
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Protected p_dicituraRiduzioneCFPOver65_ODCEC As String = ""

    ''' <summary>
    ''' Must add an L_EvFormParticolari table to dsLoadData. Init reads its row count right after
    ''' LoadData, and the special-event lookups below select from it by IDEvFormParticolare.
    ''' </summary>
    Public MustOverride Sub LoadDataEvFormParticolari()
    ''' <summary>
    ''' Must fill PersoneEsenzioni with the columns the exemption helpers read: DataInizioEsenzione,
    ''' DataFineEsenzione, NumCreditiEsentati, NumCreditiEsentatiMatObl and DescrizioneEsenzione.
    ''' </summary>
    Public MustOverride Sub LoadExemptions()
    Public MustOverride Sub LoadCreditsMaster()
    ''' <summary>
    ''' The counting steps belong to derived classes; the base class supplies the loaded tables, the
    ''' total fields and the exemption helpers.
    ''' </summary>
    Public MustOverride Sub ConteggioComplessivoPeriodo()
    Public MustOverride Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)

    Public Property Category() As String
        Get
            Return p_Category
        End Get
        Set(ByVal Value As String)
            p_Category = Value
        End Set
    End Property
    Public ReadOnly Property dateFrom() As Date
        Get
            Return p_dateFrom
        End Get
    End Property
    Public ReadOnly Property dateTo() As Date
        Get
            Return p_dateTo
        End Get
    End Property
    Public ReadOnly Property yearFrom() As Integer
        Get
            Return p_yearFrom

        End Get
    End Property
    Public ReadOnly Property yearTo() As Integer
        Get
            Return p_yearTo

        End Get
    End Property
    ''' <summary>
    ''' The setter rejects Nothing with an exception, but the getter returns Nothing until a
    ''' connection is set, and Init passes whatever it holds to DataLoadBkg and to the SQL loads.
    ''' </summary>
    Public Property connection() As OleDbConnection
        Get
            Return p_connection
        End Get
        Set(ByVal Value As OleDbConnection)
            If Not IsNothing(Value) Then
                p_connection = Value
            Else
                Throw New Exception("Attenzione!!! Connessione OleDB non valida.")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nothing is ignored without error, and the previous form is kept.
    ''' </summary>
    Public Property askingForm() As Form
        Get
            Return p_AskingForm
        End Get
        Set(ByVal Value As Form)
            If Not IsNothing(Value) Then
                p_AskingForm = Value
            End If
        End Set
    End Property
    Public Property IDPersonaReport() As Integer
        Get
            Return p_IDPersonaReport
        End Get
        Set(ByVal Value As Integer)
            p_IDPersonaReport = Value
        End Set
    End Property
    Public Property IDVingoloGruppoAnni() As Integer
        Get
            Return p_IDVingoloGruppoAnni
        End Get
        Set(ByVal Value As Integer)
            p_IDVingoloGruppoAnni = Value
        End Set
    End Property
    ''' <summary>
    ''' These return Nothing when the named table was never added, because the table collection's
    ''' lookup by name gives Nothing for a missing name.
    ''' </summary>
    Public ReadOnly Property TabellaAccrediti() As DataTable
        Get
            Return dsLoadData.Tables("Accrediti")
        End Get
    End Property
    Public ReadOnly Property TabellaEsenzioni() As DataTable
        Get
            Return dsLoadData.Tables("PersoneEsenzioni")
        End Get
    End Property
    Public ReadOnly Property TabellaAccreditiMaster() As DataTable
        Get
            Return dsLoadData.Tables("AccreditiMaster")
        End Get
    End Property
    Public ReadOnly Property TabellaL_EvFormParticolari() As DataTable
        Get
            Return dsLoadData.Tables("L_EvFormParticolari")
        End Get
    End Property
    Public ReadOnly Property numEvFormParticolari() As Integer
        Get
            Return p_numEvFormParticolari
        End Get
    End Property
    Public ReadOnly Property TotCreditiPeriodo() As Double
        Get
            Return p_TotCreditiPeriodo
        End Get
    End Property
    Public ReadOnly Property TotCreditiComputabili() As Double
        Get
            Return p_TotCreditiComputabili
        End Get
    End Property
    Public ReadOnly Property TotCreditiObbl() As Double
        Get
            Return p_TotCreditiObbl
        End Get
    End Property
    Public ReadOnly Property TotCreditiEsentati() As Double
        Get
            Return p_TotCreditiEsentati
        End Get
    End Property
    Public ReadOnly Property TotCreditiEsentatiObbl() As Double
        Get
            Return p_TotCreditiEsentatiObbl
        End Get
    End Property
    Public ReadOnly Property TotCreditiCertificati() As Double
        Get
            Return p_TotCreditiCertificati
        End Get
    End Property
    Public ReadOnly Property TotCreditiAutocertificati() As Double
        Get
            Return p_TotCreditiAutocertificati
        End Get
    End Property
    Public ReadOnly Property TotCreditiAnnullati() As Double
        Get
            Return p_TotCreditiAnnullati
        End Get
    End Property
    Public ReadOnly Property TotAccrediti() As Double
        Get
            Return p_TotAccrediti
        End Get
    End Property
    ''' <summary>
    ''' Every person property follows one pattern: Nothing (or False, -1, Date.MinValue) when no
    ''' Persone table exists, otherwise a value from its first row. ToString turns a database null
    ''' into an empty string. A Persone table with no rows makes Rows(0) throw.
    ''' </summary>
    Public ReadOnly Property Appellativo() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("AppellativoEsteso").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Titolo() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("TitoloOnEsteso").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property TitoloProfessionale() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("TitoloProfessionale").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Nome() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Nome").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Cognome() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Cognome").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property CodiceFiscale() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("CodiceFiscale").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Sesso() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Sesso").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Presso() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Presso").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Indirizzo() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Indirizzo").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Comune() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Comune").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Localita() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Localita").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Prov() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Prov").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property CAP() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("CAP").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property CodStato() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("CodStato").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Nazione() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("Nazione").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property IndirizzoCompleto() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("IndComplML").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' NullToDate receives Nothing as its fallback; for a Date, Nothing is Date.MinValue, which is
    ''' also what the branch for a missing table returns.
    ''' </summary>
    Public ReadOnly Property DataPrimaIscrizione() As DateTime
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return NullToDate(dsLoadData.Tables("Persone").Rows(0)("DataPrimaIscrizione"), Nothing)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property DataAnzianita() As DateTime
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return NullToDate(dsLoadData.Tables("Persone").Rows(0)("DataAnzianita"), Nothing)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property EnteDiAppartenenza() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("IscrittoOrdineDi").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads the Over65 column, which the person SQL computes at load time when the data comes from
    ''' the database. CType throws if the column holds a database null.
    ''' </summary>
    Public ReadOnly Property IsOver65Now() As Boolean
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return CType(dsLoadData.Tables("Persone").Rows(0)("Over65"), Boolean)
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' -1 marks a missing Persone table; otherwise the Eta column is returned.
    ''' </summary>
    Public ReadOnly Property EtàNow() As Integer
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return CType(dsLoadData.Tables("Persone").Rows(0)("Eta"), Integer)
            Else
                Return -1
            End If
        End Get
    End Property
    Public ReadOnly Property DataNascita() As Date
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                ' A stored birth date is used when present. Only when it is null is one derived
                ' from the CodiceFiscale column by IXVEBEX.CodiceFiscale.GetDataNascita.
                If Not IsNullOrNothing(dsLoadData.Tables("Persone").Rows(0)("DataNascita")) Then
                    Return dsLoadData.Tables("Persone").Rows(0)("DataNascita")
                Else
                    Return IXVEBEX.CodiceFiscale.GetDataNascita(dsLoadData.Tables("Persone").Rows(0)("CodiceFiscale").ToString, True)
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property CodAmbito() As String
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return dsLoadData.Tables("Persone").Rows(0)("CodAmbito").ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property DataIscrizione() As DateTime
        Get
            If Not IsNothing(dsLoadData.Tables("Persone")) Then
                Return NullToDate(dsLoadData.Tables("Persone").Rows(0)("DataIscrizione"), Nothing)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Read-only to callers; only derived classes can assign the Protected fields behind these two
    ''' properties.
    ''' </summary>
    Public ReadOnly Property DataInizioNonEsercizioProfessione() As Date
        Get
            Return p_DataInizioNonEsercizioProfessione
        End Get
    End Property
    Public ReadOnly Property DataFineNonEsercizioProfessione() As Date
        Get
            Return p_DataFineNonEsercizioProfessione
        End Get
    End Property
    Public ReadOnly Property DatiVerifiche() As Hashtable
        Get
            Return p_DatiVerifiche
        End Get
    End Property
    ''' <summary>
    ''' LoadPersonData and LoadCredits test this on each call, so it must be set before Init for the
    ''' cache to be used.
    ''' </summary>
    Public Property CreditsDataCache() As clsCreditsCache
        Get
            Return p_CreditsCache
        End Get
        Set(ByVal Value As clsCreditsCache)
            p_CreditsCache = Value
        End Set
    End Property
    Public Property IDRegolamento() As Integer
        Get
            Return p_IDRegolamento
        End Get
        Set(ByVal Value As Integer)
            p_IDRegolamento = Value
        End Set
    End Property
    Public ReadOnly Property TotCreditiFAD() As Double
        Get
            Return p_totCreditiFAD
        End Get
    End Property
    Public ReadOnly Property TotCreditiFADObbl() As Double
        Get
            Return p_totCreditiFADObbl
        End Get
    End Property
    Public ReadOnly Property PercentualeCreditiFADTriennio() As Double
        Get
            Return p_PercentualeCreditiFADTriennio
        End Get
    End Property
    Public Property dicituraRiduzioneCFPOver65_ODCEC() As String
        Get
            Return p_dicituraRiduzioneCFPOver65_ODCEC
        End Get
        Set(ByVal value As String)
            p_dicituraRiduzioneCFPOver65_ODCEC = value
        End Set

    End Property
    ''' <summary>
    ''' Prepares a fresh load for the current person and period. Any error is logged and swallowed,
    ''' so a failed step leaves in place whatever tables were added before it.
    ''' </summary>
    Protected Sub Init()
        Try
            ' The cache gets the period bounds before LoadData asks it for rows.
            If Not IsNothing(p_CreditsCache) Then
                p_CreditsCache.DataStart = p_dateFrom
                p_CreditsCache.DataStop = p_dateTo
            End If

            ' The old DataSet is cleared and dropped so that tables from an earlier load do not
            ' remain. The Tables.Add calls on the cache path would otherwise find the names
            ' already present and throw.
            If Not IsNothing(dsLoadData) Then
                dsLoadData.Clear()
                dsLoadData = Nothing
            End If
            dsLoadData = New DataSet
            daLoadData = New OleDbDataAdapter

            BkgLoader = New DataLoadBkg(connection, True, True, True)

            LoadData()

            ' Throws if LoadDataEvFormParticolari added no table; the catch only logs it, and
            ' numEvFormParticolari keeps its previous value.
            p_numEvFormParticolari = dsLoadData.Tables("L_EvFormParticolari").Rows.Count
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' The two loads shown here catch their own errors, so a failure in one does not stop the next.
    ''' Only exceptions that escape the overridden loaders reach this catch, and they skip the
    ''' remaining steps.
    ''' </summary>
    Public Sub LoadData()
        Try
            LoadPersonData()
            LoadCredits()
            LoadDataEvFormParticolari()
            LoadExemptions()
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Without a cache, the person SQL is run through LoadSchemaAndData into Persone. With a cache,
    ''' an empty Persone table is added and the cache fills it for IDPersonaReport. That Add throws
    ''' if Persone already exists, so the cache path needs the fresh DataSet from Init.
    ''' </summary>
    Public Sub LoadPersonData()
        Try
            If IsNothing(p_CreditsCache) Then
                LoadSchemaAndData(connection, dsLoadData, "Persone", daLoadData, GetSqlToLoadPersonData, "", False, CommandType.Text, Nothing)
            Else
                dsLoadData.Tables.Add(New DataTable("Persone"))
                p_CreditsCache.GetPersonData(IDPersonaReport, dsLoadData.Tables("Persone"))
            End If
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same two paths to fill Accrediti, and the cache path needs the same fresh DataSet.
    ''' On the SQL path the rows are limited to the period when one is set.
    ''' </summary>
    Public Sub LoadCredits()
        Try
            If IsNothing(p_CreditsCache) Then
                LoadSchemaAndData(connection, dsLoadData, "Accrediti", daLoadData, GetSqlToLoadCredits, "", False, CommandType.Text, Nothing)
            Else
                dsLoadData.Tables.Add(New DataTable("Accrediti"))
                p_CreditsCache.GetCreditsData(IDPersonaReport, dsLoadData.Tables("Accrediti"))
            End If
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Checks whole years: an exemption counts if its start year is at most year and its end year
    ''' is at least year, so a single day of exemption marks the whole year. Example: 15 Nov 2019 to
    ''' 10 Jan 2020 matches both 2019 and 2020. An empty table gives False, and so does a missing
    ''' one, through the catch.
    ''' </summary>
    Public Overridable Function IsPersonExemptedForYear(ByVal year As Integer) As Boolean
        Try
            Dim flgEs As Boolean = False

            For Each objRow As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                ' An exemption matches when year lies between its start and end years. And
                ' evaluates both sides, so a null in either date column throws, and the result
                ' is False.
                If CDate(objRow("DataInizioEsenzione")).Year <= year And CDate(objRow("DataFineEsenzione")).Year >= year Then
                    flgEs = True
                    Exit For
                End If
            Next

            Return flgEs
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Compares exact dates, inclusive at both ends, on full date-time values, so a time part in
    ''' pDate or in the stored dates changes the result at the edges. No match, an empty table or
    ''' any error gives False.
    ''' </summary>
    Public Overridable Function IsPersonExemptedForDate(ByVal pDate As Date) As Boolean
        Try
            Dim flgEs As Boolean = False

            For Each objRow As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                If pDate >= CDate(objRow("DataInizioEsenzione")) And pDate <= CDate(objRow("DataFineEsenzione")) Then
                    flgEs = True
                    Exit For
                End If
            Next

            Return flgEs
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns MaxCrediti from the first row whose IDEvFormParticolare equals the id, and the
    ''' Object is converted to Double implicitly. If no row matches, (0) throws, and unlike the
    ''' other lookups the error is logged and then rethrown to the caller.
    ''' </summary>
    Public Overridable Function GetLimiteCreditiEvFormParticolari(ByVal idEvFormPart As Integer, Optional ByVal parCurrYear As Integer = -1) As Double
        Try
            Return dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0)("MaxCrediti")
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty string both when no row matches and when the lookup fails. The filter runs
    ''' twice: once to test for a match and once to read Descrizione.
    ''' </summary>
    Public Overridable Function GetDescrizioneEvFormParticolare(ByVal idEvFormPart As Integer) As String
        Try
            Return If(dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString).Length > 0, CStr(dsLoadData.Tables("L_EvFormParticolari").Select("IDEvFormParticolare = " & idEvFormPart.ToString)(0)("Descrizione")), "")
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Sums the exempted credits that fall in one calendar year and returns the matching
    ''' exemptions' descriptions through pDescription. Each exemption is tested against four cases
    ''' in order; rows entirely outside the year match none and add nothing.
    ''' </summary>
    Public Overridable Function GetCreditiEsentatiPerAnno(ByVal year As Integer, Optional ByRef pDescription As String = Nothing) As Double
        Try
            Dim sbDescription As New StringBuilder
            Dim encEsPeriod As Double = 0
            ' The year bounds are built from text in day/month/year order, and dTo is midnight at
            ' the start of 31 December.
            Dim dFrom As Date = "01/01/" & year.ToString
            Dim dTo As Date = "31/12/" & year.ToString
            'Per l'anno corrente, che sarebbe meglio analizzare mese per mese, per ora lascio in sospeso per problemi di tempo...
            '...deve essere corretta l'interpretazione: il periodo lo prende tutto, ma i crediti per le varie categorie sono 
            '"distribuiti" nel corso del'anno, dato che vanno calcolati in relazione al numero di giorni.
            For Each objRow As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                Dim tmpFrom As Date
                Dim tmpTo As Date
                Dim encPeriod As Double
                ' An exemption wholly inside the year, including one from 1 January to 31
                ' December, counts its full NumCreditiEsentati without rounding. This branch is
                ' tested first, so such rows never reach the per-day spreading below.
                If CDate(objRow("DataInizioEsenzione")) >= dFrom And CDate(objRow("DataFineEsenzione")) <= dTo Then
                    tmpFrom = CDate(objRow("DataInizioEsenzione"))
                    tmpTo = CDate(objRow("DataFineEsenzione"))
                    encPeriod = CDbl(objRow("NumCreditiEsentati"))
                    encEsPeriod += encPeriod
                    sbDescription.Append(objRow("DescrizioneEsenzione").ToString & " - ")
                ElseIf CDate(objRow("DataInizioEsenzione")) <= dFrom And CDate(objRow("DataFineEsenzione")) >= dTo Then
                    tmpFrom = dFrom
                    tmpTo = dTo
                    Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentati"))
                    Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                    Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)
                    ' The exemption covers the whole year. Like the branches below, both spans
                    ' add 1 to count both ends, so the year has 365 days, or 366 in a leap year.
                    ' Example: 30 credits over an exemption of 1096 days give 30 / 1096 × 365
                    ' ≈ 9.99, rounded to 10. Rounding is to whole credits with ties to even, so
                    ' 2.5 gives 2 and 3.5 gives 4.
                    encPeriod = Math.Round(creditiSpalmati / (giorniIniziali.TotalDays + 1) * (giorniCalcolati.TotalDays + 1), 0, MidpointRounding.ToEven)
                    encEsPeriod += encPeriod
                    sbDescription.Append(objRow("DescrizioneEsenzione").ToString & " - ")
                ElseIf (CDate(objRow("DataInizioEsenzione")) >= dFrom And CDate(objRow("DataInizioEsenzione")) <= dTo) And CDate(objRow("DataFineEsenzione")) >= dTo Then
                    tmpFrom = CDate(objRow("DataInizioEsenzione"))
                    tmpTo = dTo
                    Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentati"))
                    Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                    Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)
                    ' Days takes only the whole-day part of the span, where the other branches use
                    ' TotalDays; the two agree when the dates carry no time of day.
                    encPeriod = Math.Round(creditiSpalmati / (giorniIniziali.TotalDays + 1) * (giorniCalcolati.Days + 1), 0, MidpointRounding.ToEven)
                    encEsPeriod += encPeriod
                    sbDescription.Append(objRow("DescrizioneEsenzione").ToString & " - ")
                ElseIf CDate(objRow("DataFineEsenzione")) >= dFrom And (CDate(objRow("DataFineEsenzione")) <= dTo And CDate(objRow("DataInizioEsenzione")) <= dFrom) Then
                    tmpFrom = dFrom
                    tmpTo = CDate(objRow("DataFineEsenzione"))
                    Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentati"))
                    Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                    Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)
                    encPeriod = Math.Round(creditiSpalmati / (giorniIniziali.TotalDays + 1) * (giorniCalcolati.Days + 1), 0, MidpointRounding.ToEven)
                    encEsPeriod += encPeriod
                    sbDescription.Append(objRow("DescrizioneEsenzione").ToString & " - ")
                End If
            Next
            ' Each description was appended with " - " after it, and the last two characters are
            ' cut, so descriptions A and B give "A - B " with one trailing space. With no match,
            ' pDescription becomes an empty string.
            If sbDescription.ToString.Length >= 2 AndAlso sbDescription.ToString.EndsWith("- ") Then
                pDescription = sbDescription.ToString.Substring(0, sbDescription.ToString.Length - 2)
            Else
                pDescription = sbDescription.ToString
            End If
            Return encEsPeriod
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            ' On error the result is 0, and pDescription keeps whatever value the caller passed
            ' in.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Uses the same four cases as GetCreditiEsentatiPerAnno, but sums NumCreditiEsentatiMatObl,
    ''' builds no description, and uses TotalDays in every branch that spreads credits. Exemptions
    ''' wholly inside the year add their full value.
    ''' </summary>
    Public Overridable Function GetCreditiEsentatiPerAnnoSpecifici(ByVal year As Integer) As Double 'Per esentazioni di CFP specifici
        Try
            Dim encEsPeriod As Double = 0
            Dim dFrom As Date = "01/01/" & year.ToString
            Dim dTo As Date = "31/12/" & year.ToString
            'Per l'anno corrente, che sarebbe meglio analizzare mese per mese, per ora lascio in sospeso per problemi di tempo...
            '...deve essere corretta l'interpretazione: il periodo lo prende tutto, ma i crediti per le varie categorie sono 
            '"distribuiti" nel corso del'anno, dato che vanno calcolati in relazione al numero di giorni.
            For Each objRow As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                Dim tmpFrom As Date
                Dim tmpTo As Date
                Dim encPeriod As Double
                If CDate(objRow("DataInizioEsenzione")) >= dFrom And CDate(objRow("DataFineEsenzione")) <= dTo Then
                    tmpFrom = CDate(objRow("DataInizioEsenzione"))
                    tmpTo = CDate(objRow("DataFineEsenzione"))
                    ' A database null in NumCreditiEsentatiMatObl makes CDbl throw, and the catch
                    ' then turns the whole result into 0.
                    encPeriod = CDbl(objRow("NumCreditiEsentatiMatObl"))
                    encEsPeriod += encPeriod
                ElseIf CDate(objRow("DataInizioEsenzione")) <= dFrom And CDate(objRow("DataFineEsenzione")) >= dTo Then
                    tmpFrom = dFrom
                    tmpTo = dTo
                    Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentatiMatObl"))
                    Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                    Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)
                    encPeriod = Math.Round(creditiSpalmati / (giorniIniziali.TotalDays + 1) * (giorniCalcolati.TotalDays + 1), 0, MidpointRounding.ToEven)
                    encEsPeriod += encPeriod
                ElseIf (CDate(objRow("DataInizioEsenzione")) >= dFrom And CDate(objRow("DataInizioEsenzione")) <= dTo) And CDate(objRow("DataFineEsenzione")) >= dTo Then
                    tmpFrom = CDate(objRow("DataInizioEsenzione"))
                    tmpTo = dTo
                    Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentatiMatObl"))
                    Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                    Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)
                    encPeriod = Math.Round(creditiSpalmati / (giorniIniziali.TotalDays + 1) * (giorniCalcolati.TotalDays + 1), 0, MidpointRounding.ToEven)
                    encEsPeriod += encPeriod
                ElseIf CDate(objRow("DataFineEsenzione")) >= dFrom And (CDate(objRow("DataFineEsenzione")) <= dTo And CDate(objRow("DataInizioEsenzione")) <= dFrom) Then
                    tmpFrom = dFrom
                    tmpTo = CDate(objRow("DataFineEsenzione"))
                    Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentatiMatObl"))
                    Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                    Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)
                    encPeriod = Math.Round(creditiSpalmati / (giorniIniziali.TotalDays + 1) * (giorniCalcolati.TotalDays + 1), 0, MidpointRounding.ToEven)
                    encEsPeriod += encPeriod
                End If
            Next

            Return encEsPeriod
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Copies one person's exemption rows into parDestTable with five computed columns. With a
    ''' period set, only exemptions that overlap it are kept, and both credit figures are cut down
    ''' to the days inside it. Without a period, every row for the person is kept with zero computed
    ''' credits and FlgCalc False. parDestTable must not already have any of these column names,
    ''' because Columns.Add throws on a duplicate.
    ''' </summary>
    Public Sub GetExemptionsCreditsData(ByVal parIDPersona As Integer, ByRef parSourceTable As DataTable, ByRef parDestTable As DataTable)
        Try
            ' Columns are recreated from Caption, which equals ColumnName unless set otherwise,
            ' and type, in source order. The source ItemArray therefore lines up with the first
            ' columns, and the five computed columns follow them.
            For Each objCol As DataColumn In parSourceTable.Columns
                parDestTable.Columns.Add(New DataColumn(objCol.Caption, objCol.DataType))
            Next

            parDestTable.Columns.Add(New DataColumn("CFPCalc", GetType(System.Double)))
            parDestTable.Columns.Add(New DataColumn("CFPOblCalc", GetType(System.Double)))
            parDestTable.Columns.Add(New DataColumn("DIECalc", GetType(System.DateTime)))
            parDestTable.Columns.Add(New DataColumn("DFECalc", GetType(System.DateTime)))
            parDestTable.Columns.Add(New DataColumn("FlgCalc", GetType(System.Boolean)))

            ' Only rows whose IDPersona equals parIDPersona are taken; rows for other people are
            ' skipped.
            For Each objRow As DataRow In parSourceTable.Select("IDPersona = " & parIDPersona.ToString)
                Dim tmpFrom As Date
                Dim tmpTo As Date
                Dim tmpCFP As Double
                Dim tmpCFPObbl As Double

                Dim flgCalc As Boolean = False
                Dim flgDest As Boolean = True
                Dim newCFP As Double = 0
                Dim newCFPObbl As Double = 0

                Dim newRow As DataRow = Nothing
                newRow = parDestTable.NewRow()

                ' Both bounds must be real for the credits to be cut to the period; otherwise the
                ' Else below keeps the row with zero computed credits.
                If Me.dateFrom <> Nothing And Me.dateTo <> Date.MaxValue Then
                    ' An exemption wholly inside the period copies both figures whole, and its own
                    ' dates become DIECalc and DFECalc.
                    If CDate(objRow("DataInizioEsenzione")) >= Me.dateFrom And CDate(objRow("DataFineEsenzione")) <= Me.dateTo Then
                        'Acquisisco le date ed elaboro
                        tmpFrom = CDate(objRow("DataInizioEsenzione"))
                        tmpTo = CDate(objRow("DataFineEsenzione"))
                        tmpCFP = CDbl(objRow("NumCreditiEsentati"))
                        tmpCFPObbl = CDbl(objRow("NumCreditiEsentatiMatObl"))

                        newCFP = tmpCFP
                        newCFPObbl = tmpCFPObbl
                        flgCalc = True
                        newRow.Item("CFPCalc") = newCFP
                        newRow.Item("CFPOblCalc") = newCFPObbl
                        newRow.Item("DIECalc") = tmpFrom
                        newRow.Item("DFECalc") = tmpTo
                        newRow.Item("FlgCalc") = flgCalc
                    ElseIf CDate(objRow("DataInizioEsenzione")) <= Me.dateFrom And CDate(objRow("DataFineEsenzione")) >= Me.dateTo Then
                        'Acquisisco le date e ripartisco microperiodo
                        tmpFrom = Me.dateFrom
                        tmpTo = Me.dateTo
                        tmpCFP = CDbl(objRow("NumCreditiEsentati"))
                        tmpCFPObbl = CDbl(objRow("NumCreditiEsentatiMatObl"))

                        Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentati"))
                        Dim creditiObblSpalmati As Double = CDbl(objRow("NumCreditiEsentatiMatObl"))
                        Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                        Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)

                        ' Here the exemption covers the whole period. Like the branches below,
                        ' both day differences add one to count both ends, and the result is
                        ' rounded to one decimal, not to whole credits as in the yearly
                        ' functions. Example: 30 credits over 1096 days and a period of 365 days
                        ' give ≈ 9.99, stored as 10.0.
                        Dim creditiPeriod As Double = creditiSpalmati / (giorniIniziali.TotalDays + 1)
                        Dim creditiObblPeriod As Double = creditiObblSpalmati / (giorniIniziali.TotalDays + 1)

                        newCFP = Math.Round(creditiPeriod * (giorniCalcolati.TotalDays + 1), 1, MidpointRounding.ToEven)
                        newCFPObbl = Math.Round(creditiObblPeriod * (giorniCalcolati.TotalDays + 1), 1, MidpointRounding.ToEven)
                        flgCalc = True
                        newRow.Item("CFPCalc") = newCFP
                        newRow.Item("CFPOblCalc") = newCFPObbl
                        newRow.Item("DIECalc") = tmpFrom
                        newRow.Item("DFECalc") = tmpTo
                        newRow.Item("FlgCalc") = flgCalc
                    ElseIf CDate(objRow("DataInizioEsenzione")) >= Me.dateFrom And (CDate(objRow("DataInizioEsenzione")) <= Me.dateTo And CDate(objRow("DataFineEsenzione")) >= Me.dateTo) Then
                        'Acquisisco le date e ripartisco
                        tmpFrom = CDate(objRow("DataInizioEsenzione"))
                        tmpTo = Me.dateTo
                        tmpCFP = CDbl(objRow("NumCreditiEsentati"))
                        tmpCFPObbl = CDbl(objRow("NumCreditiEsentatiMatObl"))

                        Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentati"))
                        Dim creditiObblSpalmati As Double = CDbl(objRow("NumCreditiEsentatiMatObl"))
                        Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                        Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)

                        Dim creditiPeriod As Double = creditiSpalmati / (giorniIniziali.TotalDays + 1)
                        Dim creditiObblPeriod As Double = creditiObblSpalmati / (giorniIniziali.TotalDays + 1)

                        newCFP = Math.Round(creditiPeriod * (giorniCalcolati.TotalDays + 1), 1, MidpointRounding.ToEven)
                        newCFPObbl = Math.Round(creditiObblPeriod * (giorniCalcolati.TotalDays + 1), 1, MidpointRounding.ToEven)

                        flgCalc = True
                        newRow.Item("CFPCalc") = newCFP
                        newRow.Item("CFPOblCalc") = newCFPObbl
                        newRow.Item("DIECalc") = tmpFrom
                        newRow.Item("DFECalc") = tmpTo
                        newRow.Item("FlgCalc") = flgCalc
                    ElseIf CDate(objRow("DataFineEsenzione")) >= Me.dateFrom And (CDate(objRow("DataFineEsenzione")) <= Me.dateTo And CDate(objRow("DataInizioEsenzione")) <= Me.dateFrom) Then
                        'Acquisisco le date e ripartisco
                        tmpFrom = Me.dateFrom
                        tmpTo = CDate(objRow("DataFineEsenzione"))
                        tmpCFP = CDbl(objRow("NumCreditiEsentati"))
                        tmpCFPObbl = CDbl(objRow("NumCreditiEsentatiMatObl"))

                        Dim creditiSpalmati As Double = CDbl(objRow("NumCreditiEsentati"))
                        Dim creditiObblSpalmati As Double = CDbl(objRow("NumCreditiEsentatiMatObl"))
                        Dim giorniIniziali As TimeSpan = CDate(objRow("DataFineEsenzione")).Subtract(CDate(objRow("DataInizioEsenzione")))
                        Dim giorniCalcolati As TimeSpan = tmpTo.Subtract(tmpFrom)

                        Dim creditiPeriod As Double = creditiSpalmati / (giorniIniziali.TotalDays + 1)
                        Dim creditiObblPeriod As Double = creditiObblSpalmati / (giorniIniziali.TotalDays + 1)

                        newCFP = Math.Round(creditiPeriod * (giorniCalcolati.TotalDays + 1), 1, MidpointRounding.ToEven)
                        newCFPObbl = Math.Round(creditiObblPeriod * (giorniCalcolati.TotalDays + 1), 1, MidpointRounding.ToEven)
                        flgCalc = True
                        newRow.Item("CFPCalc") = newCFP
                        newRow.Item("CFPOblCalc") = newCFPObbl
                        newRow.Item("DIECalc") = tmpFrom
                        newRow.Item("DFECalc") = tmpTo
                        newRow.Item("FlgCalc") = flgCalc
                    Else
                        flgDest = False
                    End If
                Else
                    ' With no period, the computed credits are 0 and FlgCalc is False, while
                    ' DIECalc and DFECalc stay unset.
                    newRow.Item("CFPCalc") = newCFP
                    newRow.Item("CFPOblCalc") = newCFPObbl
                    newRow.Item("FlgCalc") = flgCalc
                    flgDest = True
                End If

                If flgDest Then
                    ' The source values fill the copied columns by position. The array is only as
                    ' long as the source column count, so the computed values set above stay in
                    ' the later columns.
                    newRow.ItemArray = objRow.ItemArray

                    parDestTable.Rows.Add(newRow)
                End If

                newRow = Nothing
            Next

        Catch ex As Exception
            ' An error is logged and ends the copy; rows already added stay in parDestTable.
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
#Region "Load Functions"
    ''' <summary>
    ''' The person id goes into the text as a number. The LEFT JOINs keep the person row when
    ''' address, position, status or section data are missing, with nulls in those columns. If the
    ''' joins give several rows for the person, the properties above read only the first.
    ''' </summary>
    Protected Overridable Function GetSqlToLoadPersonData() As String
        Try
            ' In this SQL, DateDiff('yyyy') counts calendar-year boundaries crossed, and one is
            ' taken off while this year's birthday is still ahead, so Eta is completed years and
            ' Over65 follows it. The Cognome filter drops rows named
            ' '(Nuovo)', which leaves Persone empty for them.
            Dim objSqlStr As String = "SELECT Persone.Nome, Persone.Cognome, Persone.CodiceFiscale, Persone.DataNascita, " & _
                                            "DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0) AS Eta, " & _
                                            "IIf(DateDiff('yyyy',Persone.[DataNascita],Now())-IIf(Format(Persone.[DataNascita],'mmdd')>Format(Now(),'mmdd'),1,0)>=65,True,False) As Over65, " & _
                                            "Persone.Sesso, Persone.AppellativoEsteso, " & _
                                            "Persone.TitoloOnEsteso, " & _
                                            "L_SezioneSettore.Nome AS TitoloProfessionale, " & _
                                            "p_IndirizziPersonePredefiniti.Presso, " & _
                                            "p_IndirizziPersonePredefiniti.Indirizzo, " & _
                                            "p_IndirizziPersonePredefiniti.Comune, " & _
                                            "p_IndirizziPersonePredefiniti.Localita, " & _
                                            "p_IndirizziPersonePredefiniti.Prov, " & _
                                            "p_IndirizziPersonePredefiniti.CAP, " & _
                                            "p_IndirizziPersonePredefiniti.CodStato, " & _
                                            "p_IndirizziPersonePredefiniti.Nazione, " & _
                                            "p_IndirizziPersonePredefiniti.IndComplML, " & _
                                            "Q_Posizioni.DataIscrizione, Q_Posizioni.DataPrimaIscrizione, Q_Posizioni.DataAnzianita, " & _
                                            "Q_Posizioni.Ambito AS CodAmbito, " & _
                                            "Q_CodStatoPersona.IscrittoOrdineDi " & _
                                        "FROM (((Persone LEFT JOIN p_IndirizziPersonePredefiniti ON Persone.IDPersona = p_IndirizziPersonePredefiniti.ID) LEFT JOIN Q_Posizioni ON Persone.IDPersona = Q_Posizioni.IDPersona) LEFT JOIN Q_CodStatoPersona ON Persone.IDPersona = Q_CodStatoPersona.IDPersona) LEFT JOIN L_SezioneSettore ON Q_Posizioni.IDSezioneSettore = L_SezioneSettore.IDSezioneSettore " & _
                                        "WHERE (Persone.IDPersona = " & Me.IDPersonaReport.ToString & ") And (Persone.Cognome <> '(Nuovo)')"

            Return objSqlStr
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function
    Protected Function GetSqlToLoadCredits() As String
        Try
            ' Selects the person's credit rows together with the edition type and master flag from
            ' Edizioni and the cancellation name. Both LEFT JOINs keep credits that have no
            ' edition or no cancellation type, and the constant 1 As ContEventi gives every row a
            ' count of one.
            Dim objSqlStr As String = "Select Accrediti.flgDisabilitato, Accrediti.IDEdizione, Edizioni.TipoEdizione, Accrediti.TitoloEdizione, " & _
                                              "Accrediti.NumCrediti, Accrediti.AnnoAccredito, Accrediti.CodQualitaEvForm, " & _
                                              "Accrediti.DataEvento, " & _
                                              "Accrediti.DataApprovazione, Accrediti.IDEvFormParticolare, " & _
                                              "Accrediti.flgCreditiSpecifici, Accrediti.flgAutocertificato, " & _
                                              "Accrediti.flgAnnullato, " & _
                                              "Accrediti.CodTipoAbilitazione, Accrediti.CodTipoAbilitazione2, " & _
                                              "Accrediti.CodTipoAbilitazione3, Accrediti.CodTipoAbilitazione4, " & _
                                              "Accrediti.CodTipoAbilitazione5, Accrediti.CodiceMateria, " & _
                                              "Accrediti.CodiceMateria2, " & _
                                              "Accrediti.CodiceMateria3, Accrediti.CodiceMateria4, " & _
                                              "Accrediti.CodiceMateria5, " & _
                                              "Accrediti.CodiciMateriaMEF, Accrediti.CodiceAccreditamentoEventoCN, " & _
                                              "Edizioni.flgMaster, " & _
                                              "LC_AccreditiTipiAnnullamenti.NomeAnnullamento, " & _
                                              "Accrediti.CodTipoOrdine, Accrediti.ComuneOrdine, 1 As ContEventi, " & _
                                              "Accrediti.AttPartCitta, Accrediti.AttPartSedeUnivIstTecnico, Accrediti.AttPartCorsoUniversitario, Accrediti.AttPartTipoIncaricoContratto, Accrediti.AttPartEsameSostenuto, Accrediti.AttPartCFUConseguiti, Accrediti.AttPartCommissioneOrganismo, Accrediti.AttPartDataRiunione, Accrediti.AttPartNomeRivista, Accrediti.AttPartTitoloPubblicazione, Accrediti.AttPartNomeCuratore, Accrediti.AttPartEditore, Accrediti.AttPartAnnoPubblicazione, Accrediti.AttPartNumCart1500Battute " & _
                                        "FROM (Accrediti LEFT JOIN Edizioni On Accrediti.IDEdizione = Edizioni.IDEdizione) LEFT JOIN LC_AccreditiTipiAnnullamenti On Accrediti.TipoAnnullamento = LC_AccreditiTipiAnnullamenti.IDAnnullamento " & _
                                        "WHERE ("

            ' The date clause is added only for a real period and is inclusive at both ends. The
            ' dates go into the text through Date.ToString and are turned back into dates by CDate
            ' inside the query. The clause ends with And, so the IDPersona condition completes it.
            If Me.dateFrom <> Nothing And Me.dateTo <> Date.MaxValue Then
                objSqlStr &= "( (Accrediti.DataEvento >= CDate('" & Me.dateFrom.ToString & "')) And (Accrediti.DataEvento <= CDate('" & Me.dateTo.ToString & "')))And "
            End If

            ' Closes the parenthesis opened after WHERE, and ordering by DataEvento leaves the
            ' Accrediti rows in event-date order.
            objSqlStr &= "(Accrediti.IDPersona = " & Me.IDPersonaReport.ToString & ") " & _
                                                ") " & _
                                        "ORDER BY Accrediti.DataEvento"

            Return objSqlStr
        Catch ex As Exception
            ' On error an empty SQL string is returned.
            ErrorLog.Log(ex, False, "", True, True)
            Return ""
        End Try
    End Function
#End Region
End Class
