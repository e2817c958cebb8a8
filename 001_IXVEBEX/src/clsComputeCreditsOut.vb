''' <summary>
''' Turns the results of a credit computation for one person into rows of an in-memory dataset whose
''' tables mirror tables reached through connTempDB, and leaves the computing steps to derived
''' classes. Once connTempDB is set, InitSystemDataManagement builds the empty tables and their
''' adapters. A derived class then supplies cComputeCredits, the output process id and the
''' p_DatiEc... collections. For each person FillPersonDataDTable must run first, because it saves
''' the PersoneEC row and reads back the IDEC that every other Fill... method stamps on its rows.
''' The public non-Fill methods only forward to a MustOverride ...Internal counterpart and rethrow,
''' so the real work sits in the derived class.
''' </summary>
Public MustInherit Class clsComputeCreditsOut
    '---------------------------------------------------------
    '	TYPE FIELD LIST
    '---------------------------------------------------------

    '---------------------------------------------------------
    ' data member
    '---------------------------------------------------------
    ' data fields
    ' Dataset
    Protected dsReportOut As Data.DataSet

    ' Data Adapters
    Protected daReportOutProcessiEC As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Like the adapter above, each of these is created in InitSystemDataManagement with the schema
    ''' of one table in connTempDB. Within this class only daReportOutPersoneEC is sent Update, so
    ''' rows added to the other tables stay in dsReportOut unless other code writes them.
    ''' </summary>
    Protected daReportOutPersoneEC As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutConteggioComplessivoPeriodo As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutConteggiAnnuali As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutConteggiListaRiassuntiva As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutDettaglioCreditiCertificati As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutDettaglioCreditiCertificatiEvParticolari As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutDettaglioCreditiAutocertificati As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutDettaglioCreditiAutocertificatiEvParticolari As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutDettaglioCreditiAnnullati As System.Data.OleDb.OleDbDataAdapter
    Protected daReportOutConteggiEsenzioni As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' InitSystemDataManagement loads the DatiEcVerifiche schema for this adapter, but no method of
    ''' this class adds rows to that table; FillVerifiche hands the work to FillVerificheInternal.
    ''' </summary>
    Protected daReportOutConteggiVerifiche As System.Data.OleDb.OleDbDataAdapter

    ' other var
    Protected cComputeCredits As clsComputeCredits

    ''' <summary>
    ''' Read by the FpcConfig lookups for the customer code, the order title and the name-order
    ''' option. The output tables use connTempDB instead, so the two connections may point to
    ''' different databases. Nothing in this class assigns it.
    ''' </summary>
    Protected connection As OleDb.OleDbConnection
    Protected IDRegolamento As Integer

    ''' <summary>
    ''' Backing field for connTempDB. It stays Nothing until the setter runs, and
    ''' InitSystemDataManagement, GetPrintProcessID and GetPrintIDEC all use it, so it must be
    ''' assigned first.
    ''' </summary>
    Protected p_connTempDB As OleDb.OleDbConnection

    '---------------------------------------------------------
    ' public property
    '---------------------------------------------------------


    Public Property connTempDB() As OleDb.OleDbConnection
        Get
            Return p_connTempDB
        End Get

        Set(ByVal Value As OleDb.OleDbConnection)
            ' Only a non-Nothing connection is accepted. A Nothing value raises an exception and
            ' leaves the previous connection in place. Whether the connection is open is not
            ' checked here.
            If Not IsNothing(Value) Then
                p_connTempDB = Value
            Else
                Throw New Exception("Attenzione!!! Connessione OleDB non valida.")
            End If
        End Set
    End Property


    ' data fields
    Protected p_DatiEcConteggiAnnuali As Collection
    ''' <summary>
    ''' These collections are read-only to callers, and nothing in this class creates their
    ''' protected backing fields. A derived class must assign each one before the matching
    ''' Fill...DataDTable runs, because For Each over a Nothing collection throws a
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property DatiEcConteggiAnnuali() As Collection
        Get
            Return p_DatiEcConteggiAnnuali

        End Get
    End Property

    Protected p_DatiEcConteggiListaRiassuntiva As Collection
    Public ReadOnly Property DatiEcConteggiListaRiassuntiva() As Collection
        Get
            Return p_DatiEcConteggiListaRiassuntiva
        End Get
    End Property

    Protected p_DatiEcDettaglioCreditiCertificati As Collection
    Public ReadOnly Property DatiEcDettaglioCreditiCertificati() As Collection
        Get
            Return p_DatiEcDettaglioCreditiCertificati
        End Get
    End Property

    Protected p_DatiEcDettaglioCreditiCertificatiEvParticolari As Collection
    ''' <summary>
    ''' Returns the same collection that FillDettaglioCreditiCeritifcatiEvParticolariDataDTable
    ''' reads.
    ''' </summary>
    Public ReadOnly Property DatiEcDettaglioCreditiCeritifcatiEvParticolari() As Collection
        Get
            Return p_DatiEcDettaglioCreditiCertificatiEvParticolari
        End Get
    End Property

    Protected p_DatiEcDettaglioCreditiAutocertificati As Collection
    Public ReadOnly Property DatiEcDettaglioCreditiAutocertificati() As Collection
        Get
            Return p_DatiEcDettaglioCreditiAutocertificati
        End Get
    End Property

    Protected p_DatiEcDettaglioCreditiAutocertificatiEvParticolari As Collection
    Public ReadOnly Property DatiEcDettaglioCreditiAutocertificatiEvParticolari() As Collection
        Get
            Return p_DatiEcDettaglioCreditiAutocertificatiEvParticolari
        End Get
    End Property

    Protected p_DatiEcDettaglioCreditiAnnullati As Collection
    Public ReadOnly Property DatiEcDettaglioCreditiAnnullati() As Collection
        Get
            Return p_DatiEcDettaglioCreditiAnnullati
        End Get
    End Property

    Protected p_DatiEsenzioni As Collection
    Public ReadOnly Property DatiEsenzioni() As Collection
        Get
            Return p_DatiEsenzioni
        End Get
    End Property

    ''' <summary>
    ''' Stamped on the PersoneEC row and used as the filter in GetPrintIDEC. Nothing here assigns
    ''' it, so derived code must set it before FillPersonDataDTable; otherwise it stays 0.
    ''' </summary>
    Protected p_IDOutputProcess As Integer
    Public ReadOnly Property IDOutputProcess() As Integer
        Get
            Return p_IDOutputProcess

        End Get
    End Property

    ''' <summary>
    ''' Set only by FillPersonDataDTable, from GetPrintIDEC, and 0 before that call. Every later
    ''' Fill... method copies it into the IDEC column, so rows added before the person row would
    ''' carry 0 or the previous person's IDEC.
    ''' </summary>
    Protected p_IDEC As Integer
    Public ReadOnly Property IDEC() As Integer
        Get
            Return p_IDEC
        End Get
    End Property

    Protected p_PrintEnteApp As Boolean
    ''' <summary>
    ''' When True, FillPersonDataDTable copies EnteDiAppartenenza into the EnteAppartenenza column;
    ''' when False, that column gets an empty string.
    ''' </summary>
    Public Property PrintEnteApp() As Boolean
        Get
            Return p_PrintEnteApp
        End Get
        Set(ByVal Value As Boolean)
            p_PrintEnteApp = Value
        End Set
    End Property

    Protected p_VerificaFineGruppoPeriodi As Boolean
    ''' <summary>
    ''' Only stored here. No method of this class reads it, so its effect lies in derived code.
    ''' </summary>
    Public Property VerificaFineGruppoPeriodi() As Boolean
        Get
            Return p_VerificaFineGruppoPeriodi
        End Get
        Set(ByVal Value As Boolean)
            p_VerificaFineGruppoPeriodi = Value
        End Set
    End Property

    Protected p_ContinueToOuting As Boolean = False
    ''' <summary>
    ''' False by default and read-only to callers; only derived code can change p_ContinueToOuting.
    ''' </summary>
    Public ReadOnly Property ContinueToOuting() As Boolean
        Get
            Return p_ContinueToOuting
        End Get
    End Property

    Protected p_cacheCredits As clsCreditsCache
    ''' <summary>
    ''' Unlike connTempDB, this setter accepts Nothing, and this class never reads the value itself.
    ''' </summary>
    Public Property cacheCredits() As clsCreditsCache
        Get
            Return p_cacheCredits
        End Get
        Set(ByVal value As clsCreditsCache)
            p_cacheCredits = value
        End Set
    End Property

    '---------------------------------------------------------
    ' public methods
    '---------------------------------------------------------
    Public Sub ConteggiAnnuali()
        ' Every public step has this shape: call the MustOverride ...Internal counterpart, then
        ' rethrow with a bare Throw. That keeps the original stack trace, and the Catch adds no
        ' handling, so exceptions reach the caller unchanged.
        Try
            ConteggiAnnualiInternal()

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub ConteggiListaRiassuntiva()
        Try
            ConteggiListaRiassuntivaInternal()
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub DettaglioCreditiCertificati()
        Try
            DettaglioCreditiCertificatiInternal()

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub DettaglioCreditiCeritifcatiEvParticolari()
        Try
            DettaglioCreditiCertificatiEvParticolariInternal()
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub DettaglioCreditiAutocertificati()
        Try
            DettaglioCreditiAutocertificatiInternal()
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub DettaglioCreditiAutocertificatiEvParticolari()
        Try
            DettaglioCreditiAutocertificatiEvParticolariInternal()
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub DettaglioCreditiAnnullati()
        Try
            DettaglioCreditiAnnullatiInternal()
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub ConteggiEsenzioni()
        Try
            ConteggiEsenzioniInternal()
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' There are two overloads, one without arguments and one taking an ECSection Hashtable. Each
    ''' is forwarded to the ComputeCreditsInternal overload with the same signature, and the keys
    ''' the table holds are up to the derived class.
    ''' </summary>
    Public Sub ComputeCredits()
        Try
            ComputeCreditsInternal()

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub ComputeCredits(ByVal ECSection As Hashtable)
        Try
            ComputeCreditsInternal(ECSection)
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub FillAllDataDTable()
        Try
            'Legge tutte le informazioni necessarie per gli estratti conto
            FillAllDataDTableInternal()

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The ECSection table is passed on unchanged, the same way the ComputeCredits overload passes
    ''' it.
    ''' </summary>
    Public Sub FillAllDataDTable(ByVal ECSection As Hashtable)
        Try
            FillAllDataDTableInternal(ECSection)
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    Public Sub FlushAllDataDTable()
        Try
            FlushAllDataDTableInternal()

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' IDProcess is ByRef, so the id that CreateProcessForPrintInternal assigns reaches the caller
    ''' through the same variable.
    ''' </summary>
    Public Sub CreateProcessForPrint(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer)
        Try
            CreateProcessForPrintInternal(description, processType, IDProcess)

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When omitted, IDPeriodoPubblicazione defaults to -1 and NomePeriodoPubblicazione to Nothing.
    ''' Both are passed on as they arrive, so the derived class decides how to treat -1.
    ''' </summary>
    Public Sub CreateProcessForExportToWeb(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)
        Try
            CreateProcessForExportToWebInternal(description, processType, IDProcess, IDPeriodoPubblicazione, NomePeriodoPubblicazione)

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Must be the first fill for each person. It is the only method here that writes to the
    ''' database, and the only one that sets p_IDEC, which all the other fills read.
    ''' </summary>
    Public Sub FillPersonDataDTable()
        Try
            Dim rowCurrentPerson As Data.DataRow
            rowCurrentPerson = dsReportOut.Tables("PersoneEC").NewRow


            ' This ties the row to the current process; GetPrintIDEC filters on the same value to
            ' find the row again.
            rowCurrentPerson("IDProcesso") = IDOutputProcess

            ' Every value in this row comes from cComputeCredits, which must already hold the
            ' computed person before this call.
            rowCurrentPerson("IDPersona") = cComputeCredits.IDPersonaReport

            ' ArticoloTitoloCompleto comes from GetArticoloTitoloCompleto. TitoloCompleto, on the
            ' next line, is built directly as Appellativo, one space, Titolo: Appellativo
            ' "Egregio" with Titolo T gives "Egregio T".
            rowCurrentPerson("ArticoloTitoloCompleto") = GetArticoloTitoloCompleto()
            rowCurrentPerson("TitoloCompleto") = cComputeCredits.Appellativo + " " + cComputeCredits.Titolo
            rowCurrentPerson("TitoloProfessionale") = cComputeCredits.TitoloProfessionale

            ' NomeCompleto follows the name-order option through GetNomeCompleto, while Nome and
            ' Cognome are also stored separately further down.
            rowCurrentPerson("NomeCompleto") = GetNomeCompleto()
            rowCurrentPerson("IndirizzoCompleto") = cComputeCredits.IndirizzoCompleto
            ' IIf evaluates both branches, so EnteDiAppartenenza is read even when PrintEnteApp is
            ' False; only the stored value depends on the flag.
            rowCurrentPerson("EnteAppartenenza") = IIf(PrintEnteApp, cComputeCredits.EnteDiAppartenenza, "")

            rowCurrentPerson("DataDa") = cComputeCredits.dateFrom
            rowCurrentPerson("DataA") = cComputeCredits.dateTo

            rowCurrentPerson("Titolo") = cComputeCredits.Titolo
            rowCurrentPerson("Appellativo") = cComputeCredits.Appellativo
            rowCurrentPerson("Nome") = cComputeCredits.Nome
            rowCurrentPerson("Cognome") = cComputeCredits.Cognome
            rowCurrentPerson("DataNascita") = cComputeCredits.DataNascita
            rowCurrentPerson("Sesso") = cComputeCredits.Sesso
            rowCurrentPerson("CodiceFiscale") = cComputeCredits.CodiceFiscale

            rowCurrentPerson("Presso") = cComputeCredits.Presso
            rowCurrentPerson("Indirizzo") = cComputeCredits.Indirizzo
            rowCurrentPerson("Comune") = cComputeCredits.Comune
            rowCurrentPerson("Localita") = cComputeCredits.Localita
            rowCurrentPerson("Prov") = cComputeCredits.Prov
            rowCurrentPerson("CAP") = cComputeCredits.CAP
            rowCurrentPerson("CodStato") = cComputeCredits.CodStato
            rowCurrentPerson("Nazione") = cComputeCredits.Nazione

            ' A new row starts not printed, not published, without error and with zero attempts.
            rowCurrentPerson("flgStampato") = False
            rowCurrentPerson("flgPubblicato") = False
            rowCurrentPerson("flgErrore") = False

            rowCurrentPerson("Tentativi") = 0

            rowCurrentPerson("over65ODCEC") = cComputeCredits.dicituraRiduzioneCFPOver65_ODCEC

            dsReportOut.Tables("PersoneEC").Rows.Add(rowCurrentPerson)
            ' Only PersoneEC is sent to the database here, because IDEC is read back from the
            ' database in the next step rather than set in the row. GetPrintIDEC takes the highest
            ' IDEC for this process, which is this row only while no other writer adds a PersoneEC
            ' row for the same process in between.
            daReportOutPersoneEC.Update(dsReportOut, "PersoneEC")

            ' Recupera id Estratto conto
            p_IDEC = GetPrintIDEC()

            ' Clearing the variable only drops the local reference; the row stays in the PersoneEC
            ' table.
            rowCurrentPerson = Nothing

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row of whole-period totals taken straight from cComputeCredits. Unlike
    ''' FillPersonDataDTable, it does not call Update.
    ''' </summary>
    Public Sub FillConteggioComplessivoPeriodoDataDtable()
        Try
            Dim rowConteggio As Data.DataRow
            rowConteggio = dsReportOut.Tables("DatiEcConteggiComplessivi").NewRow
            rowConteggio("IDEC") = IDEC
            rowConteggio("IDPersona") = cComputeCredits.IDPersonaReport
            ' Periodo joins the two years with a hyphen: yearFrom 2020 and yearTo 2022 give
            ' "2020-2022".
            rowConteggio("Periodo") = cComputeCredits.yearFrom.ToString & "-" & cComputeCredits.yearTo.ToString
            rowConteggio("ConteggioCreditiTotali") = cComputeCredits.TotCreditiPeriodo
            rowConteggio("ConteggioCreditiComputabili") = cComputeCredits.TotCreditiComputabili
            rowConteggio("ConteggioCreditiCertificati") = cComputeCredits.TotCreditiCertificati
            rowConteggio("ConteggioCreditiAutocertificati") = cComputeCredits.TotCreditiAutocertificati
            rowConteggio("ConteggioCreditiObbligatori") = cComputeCredits.TotCreditiObbl
            rowConteggio("ConteggioCreditiEsentati") = cComputeCredits.TotCreditiEsentati
            rowConteggio("ConteggioCreditiEsentatiObbligatori") = cComputeCredits.TotCreditiEsentatiObbl
            dsReportOut.Tables("DatiEcConteggiComplessivi").Rows.Add(rowConteggio)
            rowConteggio = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one DatiEcConteggiAnnuali row per item, in collection order. The For Each casts each
    ''' item to DatiEcConteggiAnnualiStruct, so an item of another type raises an
    ''' InvalidCastException and the rows added before it stay in the table.
    ''' </summary>
    Public Sub FillConteggiAnnualiDataDTable()
        Dim i As Integer
        Dim rowConteggio As Data.DataRow

        Try
            i = 0
            For Each rowEcConteggiAnnuali As IXVEBEX.modDataStructures.DatiEcConteggiAnnualiStruct In p_DatiEcConteggiAnnuali
                rowConteggio = dsReportOut.Tables("DatiEcConteggiAnnuali").NewRow
                rowConteggio("IDEC") = IDEC
                rowConteggio("IDPersona") = cComputeCredits.IDPersonaReport
                rowConteggio("Anno") = rowEcConteggiAnnuali.Anno
                rowConteggio("ConteggioCreditiTotali") = rowEcConteggiAnnuali.ConteggioCreditiTotali
                rowConteggio("ConteggioCreditiComputabili") = rowEcConteggiAnnuali.ConteggioCreditiComputabili
                rowConteggio("ConteggioCreditiCertificati") = rowEcConteggiAnnuali.ConteggioCreditiCertificati
                rowConteggio("ConteggioCreditiAutocertificati") = rowEcConteggiAnnuali.ConteggioCreditiAutocertificati
                rowConteggio("ConteggioCreditiObbligatori") = rowEcConteggiAnnuali.ConteggioCreditiObbligatori
                rowConteggio("ConteggioCreditiEsentati") = rowEcConteggiAnnuali.ConteggioCreditiEsentati
                rowConteggio("ConteggioCreditiEsentatiObbligatori") = rowEcConteggiAnnuali.ConteggioCreditiEsentatiObbligatori
                ' Struct fields named ConteggioCreditiCom... feed columns named
                ' ConteggioCreditiAbilitanti..., and ConteggioCreditiCorsiOCC feeds
                ' ConteggioCreditiOCC. Renaming either side means keeping this mapping in step.
                rowConteggio("ConteggioCreditiAbilitantiREL") = rowEcConteggiAnnuali.ConteggioCreditiComREL
                rowConteggio("ConteggioCreditiAbilitantiRLGruppoA") = rowEcConteggiAnnuali.ConteggioCreditiComRLGruppoA
                rowConteggio("ConteggioCreditiAbilitantiRLGruppoB") = rowEcConteggiAnnuali.ConteggioCreditiComRLGruppoB
                rowConteggio("ConteggioCreditiAbilitantiRLGruppoC") = rowEcConteggiAnnuali.ConteggioCreditiComRLGruppoC
                rowConteggio("ConteggioCreditiAbilitantiRLGruppoD") = rowEcConteggiAnnuali.ConteggioCreditiComRLGruppoD
                rowConteggio("ConteggioCreditiAbilitantiRLNonCaratterizzanti") = rowEcConteggiAnnuali.ConteggioCreditiComRLNonCaratterizzanti
                rowConteggio("ConteggioCreditiCorsiSAF") = rowEcConteggiAnnuali.ConteggioCreditiCorsiSAF
                rowConteggio("ConteggioCreditiOCC") = rowEcConteggiAnnuali.ConteggioCreditiCorsiOCC
                dsReportOut.Tables("DatiEcConteggiAnnuali").Rows.Add(rowConteggio)
                i = i + 1
                rowConteggio = Nothing
            Next
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' One row per summary item; an empty collection adds no rows and raises no error.
    ''' </summary>
    Public Sub FillConteggiListaRiassuntivaDataDTable()
        Dim i As Integer
        Dim rowConteggio As Data.DataRow

        Try
            i = 0
            For Each rowEcConteggiListaRiassuntiva As IXVEBEX.modDataStructures.DatiEcConteggiListaRiassuntivaStruct In p_DatiEcConteggiListaRiassuntiva
                rowConteggio = dsReportOut.Tables("DatiEcConteggiListaRiassuntiva").NewRow
                rowConteggio("IDEC") = IDEC
                rowConteggio("IDPersona") = cComputeCredits.IDPersonaReport
                rowConteggio("Anno") = rowEcConteggiListaRiassuntiva.Anno
                ' Descrizione goes through Utils.TruncateLongString with a limit of 254 and the
                ' suffix "...". The Annullati and Esenzioni fills do the same, but the certificati
                ' and autocertificati detail fills copy Descrizione as is.
                rowConteggio("Descrizione") = Utils.TruncateLongString(rowEcConteggiListaRiassuntiva.Descrizione, 254, "...")
                rowConteggio("ConteggioCreditiTotali") = rowEcConteggiListaRiassuntiva.ConteggioCreditiTotali
                rowConteggio("ConteggioCreditiComputabili") = rowEcConteggiListaRiassuntiva.ConteggioCreditiComputabili
                rowConteggio("ConteggioCreditiCertificati") = rowEcConteggiListaRiassuntiva.ConteggioCreditiCertificati
                rowConteggio("ConteggioCreditiAutocertificati") = rowEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificati
                rowConteggio("ConteggioCreditiObbligatori") = rowEcConteggiListaRiassuntiva.ConteggioCreditiObbligatori
                dsReportOut.Tables("DatiEcConteggiListaRiassuntiva").Rows.Add(rowConteggio)
                i = i + 1
                rowConteggio = Nothing
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each item is copied field by field, including the three running totals, the five
    ''' codTipoAbilitazione codes and flgTotali.
    ''' </summary>
    Public Sub FillDettaglioCreditiCertificatiDataDTable()
        Dim i As Integer
        Dim rowDettaglioCrediti As Data.DataRow

        Try
            i = 0
            For Each rowEcDettaglioCrediti As IXVEBEX.modDataStructures.DatiEcDettaglioCreditiCertificatiStruct In p_DatiEcDettaglioCreditiCertificati
                rowDettaglioCrediti = dsReportOut.Tables("DatiEcDettaglioCreditiCertificati").NewRow
                rowDettaglioCrediti("IDEC") = IDEC
                rowDettaglioCrediti("IDPersona") = cComputeCredits.IDPersonaReport
                rowDettaglioCrediti("DataEvento") = rowEcDettaglioCrediti.DataEvento
                rowDettaglioCrediti("TipoEvento") = rowEcDettaglioCrediti.TipoEvento
                rowDettaglioCrediti("Descrizione") = rowEcDettaglioCrediti.Descrizione
                rowDettaglioCrediti("Crediti") = rowEcDettaglioCrediti.Crediti
                rowDettaglioCrediti("flgCreditiObbligatori") = rowEcDettaglioCrediti.flgCreditiObbligatori
                rowDettaglioCrediti("TotCreditiTotali") = rowEcDettaglioCrediti.TotCreditiTotali
                rowDettaglioCrediti("TotCreditiComputabili") = rowEcDettaglioCrediti.TotCreditiComputabili
                rowDettaglioCrediti("TotCreditiObbligatori") = rowEcDettaglioCrediti.TotCreditiObbligatori
                rowDettaglioCrediti("codTipoAbilitazione") = rowEcDettaglioCrediti.codTipoAbilitazione
                rowDettaglioCrediti("codTipoAbilitazione2") = rowEcDettaglioCrediti.codTipoAbilitazione2
                rowDettaglioCrediti("codTipoAbilitazione3") = rowEcDettaglioCrediti.codTipoAbilitazione3
                rowDettaglioCrediti("codTipoAbilitazione4") = rowEcDettaglioCrediti.codTipoAbilitazione4
                rowDettaglioCrediti("codTipoAbilitazione5") = rowEcDettaglioCrediti.codTipoAbilitazione5
                rowDettaglioCrediti("flgTotali") = rowEcDettaglioCrediti.flgTotali
                dsReportOut.Tables("DatiEcDettaglioCreditiCertificati").Rows.Add(rowDettaglioCrediti)
                i = i + 1
                rowDettaglioCrediti = Nothing
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The Count test means an empty collection adds nothing, but the collection must still exist,
    ''' since Count on Nothing throws. These rows carry IDTipoEventoParticolare and
    ''' TipoEventoParticolare in place of TipoEvento.
    ''' </summary>
    Public Sub FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
        Dim i As Integer
        Dim rowDettaglioCrediti As Data.DataRow

        Try
            i = 0
            If (p_DatiEcDettaglioCreditiCertificatiEvParticolari.Count > 0) Then
                For Each rowEcDettaglioCrediti As IXVEBEX.modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct In p_DatiEcDettaglioCreditiCertificatiEvParticolari
                    rowDettaglioCrediti = dsReportOut.Tables("DatiEcDettaglioCreditiCertificatiEvParticolari").NewRow
                    rowDettaglioCrediti("IDEC") = IDEC
                    rowDettaglioCrediti("IDPersona") = cComputeCredits.IDPersonaReport
                    rowDettaglioCrediti("DataEvento") = rowEcDettaglioCrediti.DataEvento
                    rowDettaglioCrediti("IDTipoEventoParticolare") = rowEcDettaglioCrediti.IDTipoEventoParticolare
                    rowDettaglioCrediti("TipoEventoParticolare") = rowEcDettaglioCrediti.TipoEventoParticolare
                    rowDettaglioCrediti("Descrizione") = rowEcDettaglioCrediti.Descrizione
                    rowDettaglioCrediti("Crediti") = rowEcDettaglioCrediti.Crediti
                    rowDettaglioCrediti("flgCreditiObbligatori") = rowEcDettaglioCrediti.flgCreditiObbligatori
                    rowDettaglioCrediti("TotCreditiTotali") = rowEcDettaglioCrediti.TotCreditiTotali
                    rowDettaglioCrediti("TotCreditiComputabili") = rowEcDettaglioCrediti.TotCreditiComputabili
                    rowDettaglioCrediti("TotCreditiObbligatori") = rowEcDettaglioCrediti.TotCreditiObbligatori
                    rowDettaglioCrediti("codTipoAbilitazione") = rowEcDettaglioCrediti.codTipoAbilitazione
                    rowDettaglioCrediti("codTipoAbilitazione2") = rowEcDettaglioCrediti.codTipoAbilitazione2
                    rowDettaglioCrediti("codTipoAbilitazione3") = rowEcDettaglioCrediti.codTipoAbilitazione3
                    rowDettaglioCrediti("codTipoAbilitazione4") = rowEcDettaglioCrediti.codTipoAbilitazione4
                    rowDettaglioCrediti("codTipoAbilitazione5") = rowEcDettaglioCrediti.codTipoAbilitazione5
                    rowDettaglioCrediti("flgTotali") = rowEcDettaglioCrediti.flgTotali
                    dsReportOut.Tables("DatiEcDettaglioCreditiCertificatiEvParticolari").Rows.Add(rowDettaglioCrediti)
                    i = i + 1
                    rowDettaglioCrediti = Nothing
                Next
            End If
        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same columns and steps as the certificati detail fill, applied to the autocertificati table
    ''' and struct type.
    ''' </summary>
    Public Sub FillDettaglioCreditiAutocertificatiDataDTable()
        Dim i As Integer
        Dim rowDettaglioCrediti As Data.DataRow

        Try
            i = 0
            For Each rowEcDettaglioCrediti As IXVEBEX.modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct In p_DatiEcDettaglioCreditiAutocertificati
                rowDettaglioCrediti = dsReportOut.Tables("DatiEcDettaglioCreditiAutocertificati").NewRow
                rowDettaglioCrediti("IDEC") = IDEC
                rowDettaglioCrediti("IDPersona") = cComputeCredits.IDPersonaReport
                rowDettaglioCrediti("DataEvento") = rowEcDettaglioCrediti.DataEvento
                rowDettaglioCrediti("TipoEvento") = rowEcDettaglioCrediti.TipoEvento
                rowDettaglioCrediti("Descrizione") = rowEcDettaglioCrediti.Descrizione
                rowDettaglioCrediti("Crediti") = rowEcDettaglioCrediti.Crediti
                rowDettaglioCrediti("flgCreditiObbligatori") = rowEcDettaglioCrediti.flgCreditiObbligatori
                rowDettaglioCrediti("TotCreditiTotali") = rowEcDettaglioCrediti.TotCreditiTotali
                rowDettaglioCrediti("TotCreditiComputabili") = rowEcDettaglioCrediti.TotCreditiComputabili
                rowDettaglioCrediti("TotCreditiObbligatori") = rowEcDettaglioCrediti.TotCreditiObbligatori
                rowDettaglioCrediti("codTipoAbilitazione") = rowEcDettaglioCrediti.codTipoAbilitazione
                rowDettaglioCrediti("codTipoAbilitazione2") = rowEcDettaglioCrediti.codTipoAbilitazione2
                rowDettaglioCrediti("codTipoAbilitazione3") = rowEcDettaglioCrediti.codTipoAbilitazione3
                rowDettaglioCrediti("codTipoAbilitazione4") = rowEcDettaglioCrediti.codTipoAbilitazione4
                rowDettaglioCrediti("codTipoAbilitazione5") = rowEcDettaglioCrediti.codTipoAbilitazione5
                rowDettaglioCrediti("flgTotali") = rowEcDettaglioCrediti.flgTotali
                dsReportOut.Tables("DatiEcDettaglioCreditiAutocertificati").Rows.Add(rowDettaglioCrediti)
                i = i + 1
                rowDettaglioCrediti = Nothing
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the certificati special-events fill, with the same Count guard, for the
    ''' autocertificati collection.
    ''' </summary>
    Public Sub FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
        Dim i As Integer
        Dim rowDettaglioCrediti As Data.DataRow

        Try
            i = 0
            If (p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Count > 0) Then
                For Each rowEcDettaglioCrediti As IXVEBEX.modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct In p_DatiEcDettaglioCreditiAutocertificatiEvParticolari
                    rowDettaglioCrediti = dsReportOut.Tables("DatiEcDettaglioCreditiAutocertificatiEvParticolari").NewRow
                    rowDettaglioCrediti("IDEC") = IDEC
                    rowDettaglioCrediti("IDPersona") = cComputeCredits.IDPersonaReport
                    rowDettaglioCrediti("DataEvento") = rowEcDettaglioCrediti.DataEvento
                    rowDettaglioCrediti("IDTipoEventoParticolare") = rowEcDettaglioCrediti.IDTipoEventoParticolare
                    rowDettaglioCrediti("TipoEventoParticolare") = rowEcDettaglioCrediti.TipoEventoParticolare
                    rowDettaglioCrediti("Descrizione") = rowEcDettaglioCrediti.Descrizione
                    rowDettaglioCrediti("Crediti") = rowEcDettaglioCrediti.Crediti
                    rowDettaglioCrediti("flgCreditiObbligatori") = rowEcDettaglioCrediti.flgCreditiObbligatori
                    rowDettaglioCrediti("TotCreditiTotali") = rowEcDettaglioCrediti.TotCreditiTotali
                    rowDettaglioCrediti("TotCreditiComputabili") = rowEcDettaglioCrediti.TotCreditiComputabili
                    rowDettaglioCrediti("TotCreditiObbligatori") = rowEcDettaglioCrediti.TotCreditiObbligatori
                    rowDettaglioCrediti("codTipoAbilitazione") = rowEcDettaglioCrediti.codTipoAbilitazione
                    rowDettaglioCrediti("codTipoAbilitazione2") = rowEcDettaglioCrediti.codTipoAbilitazione2
                    rowDettaglioCrediti("codTipoAbilitazione3") = rowEcDettaglioCrediti.codTipoAbilitazione3
                    rowDettaglioCrediti("codTipoAbilitazione4") = rowEcDettaglioCrediti.codTipoAbilitazione4
                    rowDettaglioCrediti("codTipoAbilitazione5") = rowEcDettaglioCrediti.codTipoAbilitazione5
                    rowDettaglioCrediti("flgTotali") = rowEcDettaglioCrediti.flgTotali
                    dsReportOut.Tables("DatiEcDettaglioCreditiAutocertificatiEvParticolari").Rows.Add(rowDettaglioCrediti)
                    i = i + 1
                    rowDettaglioCrediti = Nothing
                Next
            End If

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Cancelled items carry TipoAnnullamento, the credit value and the mandatory flag only; no
    ''' running totals or abilitazione codes are copied.
    ''' </summary>
    Public Sub FillDettaglioCreditiAnnullatiDataDTable()
        Dim i As Integer
        Dim rowDettaglioCrediti As Data.DataRow

        Try
            i = 0
            For Each rowEcDettaglioCrediti As IXVEBEX.modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct In p_DatiEcDettaglioCreditiAnnullati
                rowDettaglioCrediti = dsReportOut.Tables("DatiEcDettaglioCreditiAnnullati").NewRow
                rowDettaglioCrediti("IDEC") = IDEC
                rowDettaglioCrediti("IDPersona") = cComputeCredits.IDPersonaReport
                rowDettaglioCrediti("DataEvento") = rowEcDettaglioCrediti.DataEvento
                rowDettaglioCrediti("TipoEvento") = rowEcDettaglioCrediti.TipoEvento
                rowDettaglioCrediti("TipoAnnullamento") = rowEcDettaglioCrediti.TipoAnnullamento
                rowDettaglioCrediti("Descrizione") = Utils.TruncateLongString(rowEcDettaglioCrediti.Descrizione, 254, "...")
                rowDettaglioCrediti("Crediti") = rowEcDettaglioCrediti.Crediti
                rowDettaglioCrediti("flgCreditiObbligatori") = rowEcDettaglioCrediti.flgCreditiObbligatori
                dsReportOut.Tables("DatiEcDettaglioCreditiAnnullati").Rows.Add(rowDettaglioCrediti)
                i = i + 1
                rowDettaglioCrediti = Nothing
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Despite the variable name, these are exemption rows: Periodo, a truncated Descrizione and
    ''' the two exempted-credit values, one DatiEcEsenzioni row per item of p_DatiEsenzioni.
    ''' </summary>
    Public Sub FillConteggiEsenzioniDataDTable()
        Dim i As Integer
        Dim rowDettaglioCrediti As Data.DataRow

        Try
            i = 0
            For Each rowEcEsenzioni As IXVEBEX.modDataStructures.DatiEcEsenzioniStruct In p_DatiEsenzioni
                rowDettaglioCrediti = dsReportOut.Tables("DatiEcEsenzioni").NewRow
                rowDettaglioCrediti("IDEC") = IDEC

                rowDettaglioCrediti("IDPersona") = cComputeCredits.IDPersonaReport

                rowDettaglioCrediti("Periodo") = rowEcEsenzioni.Periodo
                rowDettaglioCrediti("Descrizione") = Utils.TruncateLongString(rowEcEsenzioni.Descrizione, 254, "...")
                rowDettaglioCrediti("CreditiEsentati") = rowEcEsenzioni.CreditiEsentati
                rowDettaglioCrediti("CreditiEsentatiObbligatori") = rowEcEsenzioni.CreditiEsentatiObbligatori

                dsReportOut.Tables("DatiEcEsenzioni").Rows.Add(rowDettaglioCrediti)
                i = i + 1
                rowDettaglioCrediti = Nothing
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other Fill methods, this one has no body of its own here; all the work for the
    ''' verification data lies in FillVerificheInternal.
    ''' </summary>
    Public Sub FillVerifiche()
        Try
            FillVerificheInternal()

        Catch ex As System.Exception
            Throw
        End Try
    End Sub

    '---------------------------------------------------------
    ' protected methods
    '---------------------------------------------------------
    Protected Function GetECtitoloOrdineConArticolo() As String
        ' Builds the order title with a leading article from two configuration values read through
        ' connection. A customer code starting with "COM" gives "dall'" plus the title, and one
        ' starting with "AVV" gives "dal" plus the title with no space between. Any other code
        ' returns an empty string. The customer code is fetched again for the second test.
        Dim titoloOrdineDaStampare As String 'dall'Ordine INGEGNERI...

        ' inserzione articolo nel titolo ordine
        Try
            titoloOrdineDaStampare = ""
            If FpcConfig.GetCodCliente(connection, False, Nothing).StartsWith("COM") Then
                ' Replace doubles every double-quote character, so a title containing one quote
                ' comes back with two at that spot.
                titoloOrdineDaStampare = "dall'" & FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
            ElseIf FpcConfig.GetCodCliente(connection, False, Nothing).StartsWith("AVV") Then
                titoloOrdineDaStampare = "dal" & FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
            End If
            Return titoloOrdineDaStampare

        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' With the StampaEstrattoContoPrimaNomePoiCognome option on, Nome "A" and Cognome "B" give "A
    ''' B"; otherwise the result is "B A". The option is read through connection on every call.
    ''' </summary>
    Protected Function GetNomeCompleto() As String
        Dim NomeCompleto As String

        'Selezionare se il nome va stampato prima del cognome
        Try
            If FpcConfig.GetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoPrimaNomePoiCognome, False, False) Then
                NomeCompleto = cComputeCredits.Nome + " " + cComputeCredits.Cognome
            Else
                NomeCompleto = cComputeCredits.Cognome + " " + cComputeCredits.Nome
            End If
            Return NomeCompleto

        Catch ex As System.Exception
            Throw
        End Try
    End Function

    '--------------------------------------------------------------------------------
    ' Normalizza l'articolo per il titolo in base all'articolo e al sesso
    ' impostati per lbl "Appellativo"
    Protected Function GetArticoloTitoloCompleto() As String
        ' Equals is case-sensitive, so only the exact words tested below match. Any other
        ' Appellativo, including a different capitalisation, returns an empty string. Appellativo
        ' must not be Nothing, since Equals is called on it.
        Dim artTitle As String

        Try
            artTitle = ""

            If cComputeCredits.Appellativo.Equals("Egregio") Or cComputeCredits.Appellativo.Equals("Egregia") Then
                ' Egregio and Egregia both take "L'" whatever Sesso is: Egregia with Titolo T
                ' gives "L'Egregia T".
                artTitle = "L'" + cComputeCredits.Appellativo + " " + cComputeCredits.Titolo
            ElseIf cComputeCredits.Appellativo.Equals("Gentile") Then
                ' Only Sesso exactly "M" picks "Il"; any other value, empty included, picks "La".
                ' The article is joined straight to Appellativo, so "Il" and "Gentile" give
                ' "IlGentile", followed by a space and Titolo.
                If cComputeCredits.Sesso.Equals("M") Then
                    artTitle = "Il" + cComputeCredits.Appellativo + " " + cComputeCredits.Titolo
                Else
                    artTitle = "La" + cComputeCredits.Appellativo + " " + cComputeCredits.Titolo
                End If
            ElseIf cComputeCredits.Appellativo.Equals("Spettabile") Then
                ' Spettabile uses the same Sesso test, with "Lo" for "M" and "La" otherwise,
                ' joined the same way.
                If cComputeCredits.Sesso.Equals("M") Then
                    artTitle = "Lo" + cComputeCredits.Appellativo + " " + cComputeCredits.Titolo
                Else
                    artTitle = "La" + cComputeCredits.Appellativo + " " + cComputeCredits.Titolo
                End If
            End If

            Return artTitle
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest IDProcesso in ProcessiEC, read through connTempDB. It points at the
    ''' newest process only while ids grow with each insert.
    ''' </summary>
    Protected Function GetPrintProcessID() As Integer
        Try
            Return CInt(SQLUtils.ExecSqlScalar("SELECT TOP 1 ProcessiEC.IDProcesso FROM ProcessiEC ORDER BY ProcessiEC.IDProcesso DESC", connTempDB, "", Nothing, False, True))
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads back the largest IDEC among PersoneEC rows of the current process. Called right after
    ''' the PersoneEC Update, that is the row just inserted. The integer process id is concatenated
    ''' into the SQL text.
    ''' </summary>
    Protected Function GetPrintIDEC() As Integer
        Try
            Return CInt(SQLUtils.ExecSqlScalar("SELECT TOP 1 PersoneEC.IDEC FROM PersoneEC WHERE (PersoneEC.IDProcesso = " & p_IDOutputProcess & ") ORDER BY PersoneEC.IDEC DESC", connTempDB, "", Nothing, False, True))
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Must run after connTempDB is set and before any Fill method, since it creates dsReportOut
    ''' and every adapter. Calling it again replaces the dataset and drops any rows not yet written.
    ''' </summary>
    Protected Sub InitSystemDataManagement()
        Try
            ' dsReportOut holds a typed dsEstrattiConto as a plain DataSet, so tables are reached
            ' by name strings. Those names must match the ones used in LoadSchema below and in the
            ' Fill methods.
            dsReportOut = New dsEstrattiConto

            ' Dataset ProcessiEC
            daReportOutProcessiEC = New System.Data.OleDb.OleDbDataAdapter
            ' WHERE (1=0) matches no row, so LoadSchema brings in only the column layout and the
            ' table starts empty. The command builder call then prepares the adapter so a later
            ' Update can insert the added rows, as the PersoneEC Update relies on.
            DataUtils.LoadSchema(connTempDB, dsReportOut, "ProcessiEC", daReportOutProcessiEC, "SELECT ProcessiEC.* FROM ProcessiEC WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutProcessiEC, True, False)

            ' Dataset PersoneEC
            daReportOutPersoneEC = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "PersoneEC", daReportOutPersoneEC, "SELECT PersoneEC.* FROM PersoneEC WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutPersoneEC, True, False)

            ' Every table below follows the same two steps. Adapter names do not always match
            ' table names: DatiEcConteggiComplessivi uses daReportOutConteggioComplessivoPeriodo,
            ' and DatiEcEsenzioni uses daReportOutConteggiEsenzioni.
            daReportOutConteggioComplessivoPeriodo = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcConteggiComplessivi", daReportOutConteggioComplessivoPeriodo, "SELECT DatiEcConteggiComplessivi.* FROM DatiEcConteggiComplessivi WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutConteggioComplessivoPeriodo, True, False)

            ' Dataset Conteggi annuali
            daReportOutConteggiAnnuali = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcConteggiAnnuali", daReportOutConteggiAnnuali, "SELECT DatiEcConteggiAnnuali.* FROM DatiEcConteggiAnnuali WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutConteggiAnnuali, True, False)

            ' Dataset Conteggi lista riassuntiva
            daReportOutConteggiListaRiassuntiva = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcConteggiListaRiassuntiva", daReportOutConteggiListaRiassuntiva, "SELECT DatiEcConteggiListaRiassuntiva.* FROM DatiEcConteggiListaRiassuntiva WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutConteggiListaRiassuntiva, True, False)

            ' Dataset Dettaglio crediti certificati
            daReportOutDettaglioCreditiCertificati = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcDettaglioCreditiCertificati", daReportOutDettaglioCreditiCertificati, "SELECT DatiEcDettaglioCreditiCertificati.* FROM DatiEcDettaglioCreditiCertificati WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutDettaglioCreditiCertificati, True, False)

            ' Dataset Dettaglio crediti ev. particolari certificati
            daReportOutDettaglioCreditiCertificatiEvParticolari = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcDettaglioCreditiCertificatiEvParticolari", daReportOutDettaglioCreditiCertificatiEvParticolari, "SELECT DatiEcDettaglioCreditiCertificatiEvParticolari.* FROM DatiEcDettaglioCreditiCertificatiEvParticolari WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutDettaglioCreditiCertificatiEvParticolari, True, False)

            ' Dataset Dettaglio crediti autocertificati
            daReportOutDettaglioCreditiAutocertificati = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcDettaglioCreditiAutocertificati", daReportOutDettaglioCreditiAutocertificati, "SELECT DatiEcDettaglioCreditiAutocertificati.* FROM DatiEcDettaglioCreditiAutocertificati WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutDettaglioCreditiAutocertificati, True, False)

            ' Dataset Dettaglio crediti ev. particolari autocertificati
            daReportOutDettaglioCreditiAutocertificatiEvParticolari = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcDettaglioCreditiAutocertificatiEvParticolari", daReportOutDettaglioCreditiAutocertificatiEvParticolari, "SELECT DatiEcDettaglioCreditiAutocertificatiEvParticolari.* FROM DatiEcDettaglioCreditiAutocertificatiEvParticolari WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutDettaglioCreditiAutocertificatiEvParticolari, True, False)

            ' Dataset Dettaglio crediti annullati
            daReportOutDettaglioCreditiAnnullati = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcDettaglioCreditiAnnullati", daReportOutDettaglioCreditiAnnullati, "SELECT DatiEcDettaglioCreditiAnnullati.* FROM DatiEcDettaglioCreditiAnnullati WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutDettaglioCreditiAnnullati, True, False)

            ' Dataset Conteggi esenzioni
            daReportOutConteggiEsenzioni = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcEsenzioni", daReportOutConteggiEsenzioni, "SELECT DatiEcEsenzioni.* FROM DatiEcEsenzioni WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutConteggiEsenzioni, True, False)

            ' Dataset Verifiche
            daReportOutConteggiVerifiche = New System.Data.OleDb.OleDbDataAdapter
            DataUtils.LoadSchema(connTempDB, dsReportOut, "DatiEcVerifiche", daReportOutConteggiVerifiche, "SELECT DatiEcVerifiche.* FROM DatiEcVerifiche WHERE (1=0)", False, CommandType.Text)
            DataUtils.SetUpStandardCommandBuilder(daReportOutConteggiVerifiche, True, False)
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
#Region "Abstract Methods Area"
    ''' <summary>
    ''' Derived classes supply these steps; each public wrapper above forwards to one of them with
    ''' the same arguments.
    ''' </summary>
    Protected MustOverride Sub ConteggiAnnualiInternal()
    Protected MustOverride Sub ConteggiListaRiassuntivaInternal()
    Protected MustOverride Sub DettaglioCreditiCertificatiInternal()
    Protected MustOverride Sub DettaglioCreditiCertificatiEvParticolariInternal()
    Protected MustOverride Sub DettaglioCreditiAutocertificatiInternal()
    Protected MustOverride Sub DettaglioCreditiAutocertificatiEvParticolariInternal()
    Protected MustOverride Sub DettaglioCreditiAnnullatiInternal()
    Protected MustOverride Sub ConteggiEsenzioniInternal()
    Protected MustOverride Sub ComputeCreditsInternal()
    Protected MustOverride Sub ComputeCreditsInternal(ByVal ECSection As Hashtable)
    Protected MustOverride Sub FillAllDataDTableInternal()
    Protected MustOverride Sub FillAllDataDTableInternal(ByVal ECSection As Hashtable)
    Protected MustOverride Sub FillVerificheInternal()
    Protected MustOverride Sub FlushAllDataDTableInternal()
    Protected MustOverride Sub CreateProcessForPrintInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer)
    ''' <summary>
    ''' The wrapper always passes explicit values for both optional parameters, so the defaults that
    ''' take effect for outside callers are the wrapper's -1 and Nothing, not these.
    ''' </summary>
    Protected MustOverride Sub CreateProcessForExportToWebInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)
#End Region
End Class
