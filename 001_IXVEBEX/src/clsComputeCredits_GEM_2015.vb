' Computes a person's credit totals for a date range from DataSet tables and builds per-year and
' whole-group verification records. Four thin subclasses forward their constructor arguments
' unchanged to the clsComputeCreditsOut base classes. clsComputeCredits_GEM_2015 stores the
' connection, person, dates and optional cache, then calls Init. Its loaders fill dsLoadData from
' the database when no clsCreditsCache is given, or from the cache otherwise.
' ConteggioComplessivoPeriodo and ConteggiVerifiche then read the Accrediti and PersoneEsenzioni
' tables, so both tables must be loaded before either count runs; Option Compare Text makes string
' comparisons here case-insensitive.
Option Compare Text

Imports System.Data.OleDb

''' <summary>
''' Adds nothing to its base: every argument, including the optional form, cache and regulation ID,
''' is passed through as received, and the three wrappers below follow the same pattern against
''' their own base classes.
''' </summary>
Public Class clsComputeCreditsToPrint_GEM_2015
    Inherits clsComputeCreditsOut_GEM_2015

    Public Sub New(conn As OleDbConnection,
                   connTempDB As OleDbConnection,
                   IDPersona As Integer,
                   dateStart As Date,
                   dateStop As Date,
                   pIDVincoloGruppoAnni As Integer,
                   Optional askingForm As Form = Nothing,
                   Optional parCacheCreditsData As clsCreditsCache = Nothing,
                   Optional parIDRegolamento As Integer = 0)
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData, parIDRegolamento)
    End Sub

End Class

Public Class clsComputeCreditsToPrint_GEM
    Inherits clsComputeCreditsOut_GEM

    Public Sub New(conn As OleDbConnection,
                   connTempDB As OleDbConnection,
                   IDPersona As Integer,
                   dateStart As Date,
                   dateStop As Date,
                   pIDVincoloGruppoAnni As Integer,
                   Optional askingForm As Form = Nothing,
                   Optional parCacheCreditsData As clsCreditsCache = Nothing,
                   Optional parIDRegolamento As Integer = 0)
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData, parIDRegolamento)
    End Sub


End Class

Public Class clsComputeCreditsToWeb_GEM_2015
    Inherits clsComputeCreditsOut_GEM_2015

    Public Sub New(conn As OleDbConnection,
                   connTempDB As OleDbConnection,
                   IDPersona As Integer,
                   dateStart As Date,
                   dateStop As Date,
                   pIDVincoloGruppoAnni As Integer,
                   Optional askingForm As Form = Nothing,
                   Optional parCacheCreditsData As clsCreditsCache = Nothing,
                   Optional parIDRegolamento As Integer = 0)
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData, parIDRegolamento)
    End Sub

End Class

Public Class clsComputeCreditsToWeb_GEM
    Inherits clsComputeCreditsOut_GEM

    Public Sub New(conn As OleDbConnection,
                   connTempDB As OleDbConnection,
                   IDPersona As Integer,
                   dateStart As Date,
                   dateStop As Date,
                   pIDVincoloGruppoAnni As Integer,
                   Optional askingForm As Form = Nothing,
                   Optional parCacheCreditsData As clsCreditsCache = Nothing,
                   Optional parIDRegolamento As Integer = 0)
        MyBase.New(conn, connTempDB, IDPersona, dateStart, dateStop, pIDVincoloGruppoAnni, askingForm, parCacheCreditsData, parIDRegolamento)
    End Sub

End Class


Partial Public Class clsComputeCredits_GEM_2015
    Inherits clsComputeCredits

    ''' <summary>
    ''' This constructor makes no explicit MyBase.New call, so the base's parameterless constructor
    ''' runs first. The fields are then assigned here, and Init is called last so that any use of
    ''' these fields inside it finds them already set.
    ''' </summary>
    Public Sub New(cTipoOrd As String,
                   conn As OleDbConnection,
                   IDPersona As Integer,
                   dateStart As Date,
                   dateStop As Date,
                   Optional askingForm As Form = Nothing,
                   Optional parCacheCreditsData As clsCreditsCache = Nothing,
                   Optional parIDRegolamento As Integer = 0)
        Try
            Category = cTipoOrd
            IDRegolamento = parIDRegolamento
            connection = conn
            Me.askingForm = askingForm

            '*** Settaggio IDPersonaReport ***
            IDPersonaReport = IDPersona

            '*** Settaggio date ***
            p_dateFrom = dateStart
            p_yearFrom = p_dateFrom.Year
            p_dateTo = dateStop
            p_yearTo = p_dateTo.Year

            '*** Classe Hashtable dati verifiche ***
            p_DatiVerifiche = New Hashtable

            ' A Nothing cache is allowed, and it is what makes the loaders below query the
            ' database instead of the cache.
            p_CreditsCache = parCacheCreditsData


            Init()
        Catch ex As Exception
            ' Any exception is logged and swallowed, so the caller can receive an object with
            ' later fields unset and Init not run.
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    Public Overrides Sub LoadDataEvFormParticolari()
        Try
            ' Without a cache the lookup table is read straight from the database; with one, an
            ' empty table of the same name is added and the cache fills it.
            If IsNothing(p_CreditsCache) Then
                Dim selectStr As String = "SELECT L_EvFormParticolari.IDEvFormParticolare, " &
                                            "L_EvFormParticolari.Descrizione, " &
                                            "L_EvFormParticolari.NumCrediti, " &
                                            "L_EvFormParticolari.MaxCrediti, " &
                                            "L_EvFormParticolari.flgValidoPerEventiInterni " &
                                               "FROM L_EvFormParticolari "
                DataUtils.LoadSchemaAndData(connection, dsLoadData, "L_EvFormParticolari", daLoadData, selectStr, "", False, CommandType.Text, Nothing)
            Else
                ' Tables.Add raises an exception if dsLoadData already holds a table with this
                ' name, and the catch only logs it, so this branch expects the table to be absent.
                dsLoadData.Tables.Add(New DataTable("L_EvFormParticolari"))
                p_CreditsCache.GetEvFormParticolariData(dsLoadData.Tables("L_EvFormParticolari"))
            End If
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    Public Overrides Sub LoadExemptions()
        '*** Carica i crediti esentati ***
        Try
            If IsNothing(p_CreditsCache) Then
                Dim t As DataTable = New DataTable
                ' Rows are limited to the report person and sorted by exemption start date, then
                ' end date.
                Dim selectstr As String = "SELECT PersoneEsenzioni.IDPersona, " &
                            "PersoneEsenzioni.IDEsenzione, " &
                            "PersoneEsenzioni.DataInizioEsenzione, " &
                            "PersoneEsenzioni.DataFineEsenzione, " &
                            "PersoneEsenzioni.AnnoEsenzione, " &
                            "PersoneEsenzioni.NumCreditiEsentati, " &
                            "PersoneEsenzioni.NumCreditiEsentatiMatObl, " &
                            "PersoneEsenzioni.NoteEsenzione, " &
                            "PersoneEsenzioni.DescrizioneEsenzione " &
                            "FROM PersoneEsenzioni WHERE (PersoneEsenzioni.IDPersona = " & IDPersonaReport.ToString & ") " &
                            "ORDER BY PersoneEsenzioni.DataInizioEsenzione, " &
                             "PersoneEsenzioni.DataFineEsenzione"
                ' Raw rows go into the scratch table t, and GetExemptionsCreditsData then writes
                ' the result into PersoneEsenzioni.
                DataUtils.LoadSchemaAndData(connection, t, selectstr, "", False, CommandType.Text, Nothing)

                'Svuota tabella PersoneEsenzioni - set iniziale del dataset
                If Not IsNothing(dsLoadData.Tables("PersoneEsenzioni")) Then
                    ' Clearing keeps the existing table and its columns when the method runs
                    ' again, instead of adding a second table with the same name.
                    dsLoadData.Tables("PersoneEsenzioni").Clear()
                Else
                    dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                End If

                GetExemptionsCreditsData(IDPersonaReport, t, dsLoadData.Tables("PersoneEsenzioni"))
            Else
                ' Unlike the database branch, this branch always adds the table, so it requires
                ' PersoneEsenzioni not to exist yet, or Add raises an exception that is only
                ' logged.
                dsLoadData.Tables.Add(New DataTable("PersoneEsenzioni"))
                p_CreditsCache.GetExemptionsCreditsData(IDPersonaReport, dsLoadData.Tables("PersoneEsenzioni"))
            End If
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' This empty override does not call the base implementation, so nothing is loaded here.
    ''' </summary>
    Public Overrides Sub LoadCreditsMaster()
        'da overridare
    End Sub

    ''' <summary>
    ''' Totals are added to the p_Tot fields with += and are never reset here, so they must start at
    ''' zero for one run to give correct figures. An Accrediti row counts only when it is dated,
    ''' approved, not cancelled, not disabled and has a credit value.
    ''' </summary>
    Public Overrides Sub ConteggioComplessivoPeriodo()
        Dim firstyear As Integer
        Dim accreditiObbl As Double
        Dim accrediti As Double
        ' Dim x(n) gives n+1 slots. Slot 0 stays unused, and each IDEvFormParticolare from 1 to
        ' numEvFormParticolari indexes its own slot, so a larger ID raises an index error.
        Dim accreditiPerForm(numEvFormParticolari) As Double

        Dim totaleAccreditiAnnullati As Double
        Dim contEventi As Double

        Try
            firstyear = -1
            accreditiObbl = 0
            accrediti = 0
            Array.Clear(accreditiPerForm, 0, accreditiPerForm.Length)
            totaleAccreditiAnnullati = 0
            contEventi = 0


            'Conteggio dell'Archivio Accrediti per gli eventi del periodo senza ER
            For Each DTR As DataRow In dsLoadData.Tables("Accrediti").Rows
                ' And does not short-circuit, so every clause is evaluated; each clause wraps its
                ' own DBNull check in AndAlso so that CBool never receives a null.
                If Not IsDBNull(DTR("DataEvento")) And
                    (Not IsDBNull(DTR("flgAnnullato")) AndAlso Not CBool(DTR("flgAnnullato"))) And
                        (Not IsDBNull(DTR("flgDisabilitato")) AndAlso Not CBool(DTR("flgDisabilitato"))) And
                            Not IsDBNull(DTR("NumCrediti")) And Not IsDBNull(DTR("DataApprovazione")) Then

                    If firstyear = -1 Then
                        firstyear = CDate(DTR("DataEvento")).Year
                    End If

                    ' NumCrediti is stored in tenths, so a value of 35 adds 3.5 credits.
                    p_TotCreditiPeriodo += CDbl(DTR("NumCrediti")) / 10
                    If CBool(DTR("flgCreditiSpecifici")) Then
                        p_TotCreditiObbl += CDbl(DTR("NumCrediti")) / 10
                    End If
                    If Not IsDBNull(DTR("IDEvFormParticolare")) AndAlso CInt(DTR("IDEvFormParticolare")) > 0 Then
                        ' A change of event year closes the previous year: each form's sum is
                        ' capped at its limit and added, together with the uncapped general
                        ' credits, to the computable total. E.g. form 2 with limit 5 and 7.5
                        ' collected contributes 5. The cap acts per year only when rows arrive
                        ' grouped by year, and this test runs only on form-linked rows.
                        If CDate(DTR("DataEvento")).Year <> firstyear Then
                            For k As Integer = 1 To accreditiPerForm.Length - 1
                                accrediti += CDbl(IIf(accreditiPerForm(k) > GetLimiteCreditiEvFormParticolari(k),
                                                 GetLimiteCreditiEvFormParticolari(k), accreditiPerForm(k)))
                            Next
                            p_TotCreditiComputabili += accrediti + accreditiObbl
                            accrediti = 0
                            accreditiObbl = 0
                            Array.Clear(accreditiPerForm, 0, accreditiPerForm.Length)
                            firstyear = CDate(DTR("DataEvento")).Year
                        End If

                        accreditiPerForm(CInt(DTR("IDEvFormParticolare"))) += CDbl(DTR("NumCrediti")) / 10
                    End If

                    ' Rows with no form, or with form 0, count in full without any cap.
                    If IsDBNull(DTR("IDEvFormParticolare")) OrElse CInt(DTR("IDEvFormParticolare")) = 0 Then
                        accreditiObbl += CDbl(DTR("NumCrediti")) / 10
                    End If

                    ' Each counted row falls into exactly one of certified or self-certified, so
                    ' the two sums together equal the period total.
                    If Not CBool(DTR("flgAutocertificato")) Then
                        Me.p_TotCreditiCertificati += CDbl(DTR("NumCrediti")) / 10
                    End If
                    If CBool(DTR("flgAutocertificato")) Then
                        p_TotCreditiAutocertificati += CDbl(DTR("NumCrediti")) / 10
                    End If

                    contEventi += CInt(DTR("ContEventi"))
                End If
            Next

            ' Flushes the last year group, which the year-change test inside the loop never
            ' reaches.
            For k As Integer = 1 To accreditiPerForm.Length - 1
                accrediti += CDbl(IIf(accreditiPerForm(k) > GetLimiteCreditiEvFormParticolari(k),
                                 GetLimiteCreditiEvFormParticolari(k),
                                 accreditiPerForm(k)))
            Next
            p_TotCreditiComputabili += accrediti + accreditiObbl

            For Each DTR As DataRow In dsLoadData.Tables("PersoneEsenzioni").Rows
                ' FlgCalc chooses between the stored exempted amounts and the calculated CFPCalc
                ' columns, with 0 passed as the fallback for nulls.
                If Not CBool(DTR("FlgCalc")) Then
                    p_TotCreditiEsentati += ISIVarie.NullToDouble(DTR("NumCreditiEsentati"), 0)
                    p_TotCreditiEsentatiObbl += ISIVarie.NullToDouble(ISIVarie.NullToDouble(DTR("NumCreditiEsentatiMatObl"), 0), 0)

                Else
                    p_TotCreditiEsentati += ISIVarie.NullToDouble(DTR("CFPCalc"), 0)
                    p_TotCreditiEsentatiObbl += ISIVarie.NullToDouble(ISIVarie.NullToDouble(DTR("CFPOblCalc"), 0), 0)

                End If
            Next
            'Conteggio degli annullati
            For Each DTR As DataRow In dsLoadData.Tables("Accrediti").Rows
                ' A second pass over the same rows sums cancelled rows that are otherwise valid
                ' and have positive credits, also converted from tenths.
                If Not IsDBNull(DTR("DataEvento")) And
                    (Not IsDBNull(DTR("flgAnnullato")) AndAlso CBool(DTR("flgAnnullato"))) And
                        (Not IsDBNull(DTR("flgDisabilitato")) AndAlso Not CBool(DTR("flgDisabilitato"))) And
                            (Not IsDBNull(DTR("NumCrediti")) AndAlso CInt(DTR("NumCrediti")) > 0) And Not IsDBNull(DTR("DataApprovazione")) Then

                    totaleAccreditiAnnullati += CDbl(DTR("NumCrediti")) / 10
                End If
            Next
            p_TotCreditiAnnullati = totaleAccreditiAnnullati
            ' The ContEventi values summed in the first pass become the event count.
            p_TotAccrediti = contEventi

        Catch ex As Exception
            ' Rethrows the original exception, unlike the loaders, which log and continue.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds p_DatiVerifiche with one record per constraint year, keyed by the year as text,
    ''' plus one record for the whole group keyed by its description. myFirstYear defaults to -1, so
    ''' every year is counted; years below it are not counted and instead add a fixed share of the
    ''' group minimum.
    ''' </summary>
    Public Overrides Sub ConteggiVerifiche(Optional ByVal myFirstYear As Integer = -1)

        Dim vincPeriod As clsVincoliGruppoPeriodi
        Dim lDati As DatiEcVerificheStruct

        Dim esentati As Double
        Dim crediti As Double
        Dim accreditiObbl As Double
        Dim accrediti As Double                                 ' N x ER
        Dim accreditiPerForm(numEvFormParticolari) As Double

        Dim accreditiCertificatiObbl As Double
        Dim accreditiCertificati As Double
        Dim accreditiAutocertificati As Double
        Dim mancanti As Double                                                 ' N x ER
        Dim totAccreditiMancanti As Double

        Dim totaleComplessivoPerPeriodo As Double
        Dim totEsenzioni As Double
        Dim totaleCComputabilePeriodo As Double
        Dim totaleCCertificato As Double
        Dim totaleCAutocertificato As Double
        Dim totaleCMatObbl As Double
        Dim cfpMinimiDovuti As Double
        Dim k As Integer

        Try
            vincPeriod = New clsVincoliGruppoPeriodi(connection, IDVingoloGruppoAnni)

            ' When CheckBondOnPeriod returns False, the method returns before touching
            ' p_DatiVerifiche, so earlier results remain.
            If Not vincPeriod.CheckBondOnPeriod(Me.yearFrom, Me.yearTo) Then
                Exit Sub
            End If

            p_DatiVerifiche = Nothing
            p_DatiVerifiche = New Hashtable
            lDati = New DatiEcVerificheStruct

            lDati.CleanData()

            'TOTALI ACCUMULABILI PER PERIODO
            crediti = 0
            accreditiObbl = 0
            ' Clears numEvFormParticolari + 1 entries, which is the whole array including the
            ' unused slot 0.
            Array.Clear(accreditiPerForm, 0, numEvFormParticolari + 1)
            accrediti = 0
            accreditiCertificati = 0
            accreditiAutocertificati = 0
            accreditiCertificatiObbl = 0
            esentati = 0
            mancanti = 0
            totaleComplessivoPerPeriodo = 0
            totaleCComputabilePeriodo = 0
            totaleCCertificato = 0
            totaleCAutocertificato = 0
            totaleCMatObbl = 0
            totEsenzioni = 0
            totAccreditiMancanti = 0
            cfpMinimiDovuti = 0

            For Each vincoloperiodo As clsVincoliPeriodo In vincPeriod.vincoliSingoloAnno
                If vincoloperiodo.Anno >= myFirstYear Then

                    'calcolo esentati annuali
                    esentati += GetCreditiEsentatiPerAnno(vincoloperiodo.Anno)

                    For Each Drw As DataRow In dsLoadData.Tables("Accrediti").Rows
                        'calcolo accreditati annuali
                        If Not IsDBNull(Drw("DataEvento")) AndAlso CDate(Drw("DataEvento")).Year = vincoloperiodo.Anno Then
                            ' Periodo is filled from the first row of the year, so a year without
                            ' dated rows keeps whatever CleanData left.
                            If lDati.Periodo = Nothing Then
                                lDati.Periodo = vincoloperiodo.Anno.ToString
                            End If
                            ' This is the same validity filter as in ConteggioComplessivoPeriodo;
                            ' the DataEvento null test repeats the outer one.
                            If Not IsDBNull(Drw("DataEvento")) And
                                 (Not IsDBNull(Drw("flgAnnullato")) AndAlso Not CBool(Drw("flgAnnullato"))) And
                                    (Not IsDBNull(Drw("flgDisabilitato")) AndAlso Not CBool(Drw("flgDisabilitato"))) And
                                    Not IsDBNull(Drw("NumCrediti")) And Not IsDBNull(Drw("DataApprovazione")) Then

                                crediti += CDbl(Drw("NumCrediti")) / 10

                                If CBool(Drw("flgCreditiSpecifici")) Then
                                    accreditiCertificatiObbl += CDbl(Drw("NumCrediti")) / 10
                                End If

                                If Not IsDBNull(Drw("IDEvFormParticolare")) AndAlso CInt(Drw("IDEvFormParticolare")) > 0 Then
                                    accreditiPerForm(CInt(Drw("IDEvFormParticolare"))) += CDbl(Drw("NumCrediti")) / 10
                                End If

                                If IsDBNull(Drw("IDEvFormParticolare")) OrElse CInt(Drw("IDEvFormParticolare")) = 0 Then
                                    accreditiObbl += CDbl(Drw("NumCrediti")) / 10
                                End If

                                If Not CBool(Drw("flgAutocertificato")) Then
                                    accreditiCertificati += CDbl(Drw("NumCrediti")) / 10
                                End If

                                If CBool(Drw("flgAutocertificato")) Then
                                    accreditiAutocertificati += CDbl(Drw("NumCrediti")) / 10
                                End If
                            End If
                        End If
                    Next

                    ' Caps apply per constraint year here, because the sums are cleared at the end
                    ' of each year. E.g. with a limit of 5 for form 1 and 8 collected, 5 counts.
                    For k = 1 To accreditiPerForm.Length - 1
                        accrediti += CDbl(IIf(accreditiPerForm(k) > GetLimiteCreditiEvFormParticolari(k),
                                         GetLimiteCreditiEvFormParticolari(k), accreditiPerForm(k)))
                    Next

                    totaleComplessivoPerPeriodo += crediti
                    totEsenzioni += esentati
                    totaleCComputabilePeriodo += accrediti + accreditiObbl
                    totaleCCertificato += accreditiCertificati
                    totaleCAutocertificato += accreditiAutocertificati
                    totaleCMatObbl += accreditiCertificatiObbl

                    lDati.ConteggioCreditiTotali = crediti
                    ' DescEsentato and ConteggioCreditiEsentati are set only for a year with
                    ' exemptions; otherwise they keep CleanData's values.
                    If esentati > 0 Then
                        lDati.DescEsentato = "Si"
                        lDati.ConteggioCreditiEsentati = esentati
                    End If
                    lDati.ConteggioCreditiComputabili = accrediti + accreditiObbl
                    lDati.ConteggioCreditiCertificati = accreditiCertificati
                    lDati.ConteggioCreditiAutocertificati = accreditiAutocertificati
                    lDati.ConteggioCreditiObbligatori = accreditiCertificatiObbl
                    ' Per-year flags are always True and mancanti is always 0 here; only the group
                    ' record below can fail.
                    lDati.flgCreditiComputabiliOk = True
                    lDati.flgCreditiObbligatoriOk = True
                    lDati.flgPeriodoOk = True
                    mancanti = 0
                    lDati.ConteggioCreditiMancanti = mancanti
                    totAccreditiMancanti += mancanti

                    'resetta contatori
                    crediti = 0
                    accreditiObbl = 0
                    Array.Clear(accreditiPerForm, 0, numEvFormParticolari + 1)
                    accrediti = 0
                    accreditiCertificatiObbl = 0
                    accreditiCertificati = 0
                    accreditiAutocertificati = 0
                    esentati = 0
                    mancanti = 0

                Else
                    lDati.flgCreditiComputabiliOk = True
                    lDati.flgPeriodoOk = True
                    ' This uses the group minimum divided by 3, not the year's own minimum. With
                    ' NumMinCrediti 60, each skipped year adds 20 towards the check below.
                    cfpMinimiDovuti += vincPeriod.NumMinCrediti / 3
                End If
                lDati.CreditiMinimiDaRegolamento = vincoloperiodo.NumMinCrediti
                lDati.CreditiObbligatoriMinimiDaRegolamento = vincoloperiodo.NunMinCreditiObl
                ' Hashtable.Add throws on a duplicate key, so two constraints for the same year
                ' raise an exception, which the catch rethrows.
                p_DatiVerifiche.Add(vincoloperiodo.Anno.ToString, lDati)
                lDati.CleanData()
            Next

            lDati.CleanData()

            lDati.Periodo = vincPeriod.Descrizione
            lDati.ConteggioCreditiTotali = totaleComplessivoPerPeriodo
            lDati.ConteggioCreditiEsentati = totEsenzioni
            lDati.ConteggioCreditiComputabili = totaleCComputabilePeriodo
            lDati.ConteggioCreditiCertificati = totaleCCertificato
            lDati.ConteggioCreditiAutocertificati = totaleCAutocertificato
            lDati.ConteggioCreditiObbligatori = totaleCMatObbl

            'verifica che i crediti siano raggiunti
            If totEsenzioni >= vincPeriod.NumMinCrediti Then
                lDati.flgCreditiComputabiliOk = True
            ElseIf totEsenzioni + totaleCComputabilePeriodo + cfpMinimiDovuti >= vincPeriod.NumMinCrediti Then
                lDati.flgCreditiComputabiliOk = True
            Else
                lDati.flgCreditiComputabiliOk = False
                totAccreditiMancanti += vincPeriod.NumMinCrediti - (totaleCComputabilePeriodo + totEsenzioni + cfpMinimiDovuti)
            End If

            ' Only the computable check decides the group result; mandatory credits are reported
            ' but are not compared with NunMinCreditiObl here.
            lDati.flgPeriodoOk = lDati.flgCreditiComputabiliOk
            lDati.flgVerificaComplessivaOk = lDati.flgCreditiComputabiliOk

            lDati.ConteggioCreditiMancanti = totAccreditiMancanti

            lDati.CreditiMinimiDaRegolamento = vincPeriod.NumMinCrediti
            lDati.CreditiObbligatoriMinimiDaRegolamento = vincPeriod.NunMinCreditiObl

            ' The group record is keyed by Descrizione; a description equal to a year string would
            ' clash with that year's key and make Add throw.
            p_DatiVerifiche.Add(vincPeriod.Descrizione, lDati)
            lDati.CleanData()

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
