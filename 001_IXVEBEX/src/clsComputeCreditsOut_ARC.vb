' Computes a person's credit report over a date range and stages it for printing or web export.
' The constructor builds a calculation engine (cComputeCredits) through clsComputeCreditsCreator,
' and most compute overrides read that engine's TabellaAccrediti. They group the rows by the
' calendar year of the event, apply per-category ceilings and store the results as structs in the
' inherited p_DatiEc… collections. The fill overrides move results into the dsReportOut tables,
' and the flush override writes those tables through their data adapters. FillVerificheInternal
' reads cComputeCredits.DatiVerifiche, which ConteggiVerifiche produces, so verifications must be
' computed before they are filled. The two CreateProcess overrides insert a ProcessiEC row
' straight away and hand its ID back to the caller.
Option Compare Text

Imports System.Data.OleDb

''' <summary>
''' Every override in this class wraps its body in Try and rethrows with a bare Throw, which keeps
''' the original stack trace, so any failure reaches the base-class caller unchanged. The ceilings
''' used here come from two sources: fixed numbers for certain category keys, chosen by event year
''' or by constraint group, and otherwise each category's maxCrediti when it is positive.
''' </summary>
Public Class clsComputeCreditsOut_ARC
    Inherits clsComputeCreditsOut
    ''' <summary>
    ''' First day of the reporting range. The full computation passes its Year to ConteggiVerifiche,
    ''' and FillVerificheInternal uses it as the base year of each period label.
    ''' </summary>
    Dim localDataStart As DateTime
    Dim localDataStop As DateTime
    ''' <summary>
    ''' The constructor stores both connections and the optional cache, creates the engine for this
    ''' person and range, and records the constraint group. It then allocates every output
    ''' collection empty, so each one exists before a compute override replaces it. When askingForm
    ''' and parCacheCreditsData are omitted, Nothing is passed on to the engine.
    ''' </summary>
    Public Sub New(ByVal conn As OleDbConnection _
                   , ByVal connTempDB As OleDbConnection _
                   , ByVal IDPersona As Integer _
                   , ByVal dateStart As DateTime _
                   , ByVal dateStop As DateTime _
                   , pIDVincoloGruppoAnni As Integer _
                   , Optional ByVal askingForm As System.Windows.Forms.Form = Nothing _
                   , Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing)
        connection = conn
        p_connTempDB = connTempDB
        ' The cache is assigned before the engine is created, so the engine receives the same
        ' cache object that this instance keeps in cacheCredits.
        cacheCredits = parCacheCreditsData
        localDataStart = dateStart
        localDataStop = dateStop
        ' The engine class is chosen from the order-type code that FpcConfig reads on the same
        ' connection. The person, range, form and cache given to this constructor are forwarded to
        ' it, with 0 as the final argument.
        cComputeCredits = clsComputeCreditsCreator.Instance.CreateComputeCredits(FpcConfig.GetCodTipoOrdine(conn, False, Nothing), conn, IDPersona, dateStart, dateStop, askingForm, cacheCredits, 0)
        ' FillVerificheInternal builds clsVincoliGruppoPeriodi from this ID, so it decides which
        ' constraint years appear as verification rows. It is set on the engine instead of being
        ' kept locally.
        cComputeCredits.IDVingoloGruppoAnni = pIDVincoloGruppoAnni
        ' These eight collections start empty and are later replaced, not appended to, by their
        ' respective compute overrides.
        p_DatiEcConteggiAnnuali = New Collection()
        p_DatiEcConteggiListaRiassuntiva = New Collection()
        p_DatiEcDettaglioCreditiAnnullati = New Collection()
        p_DatiEcDettaglioCreditiAutocertificati = New Collection()
        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection()
        p_DatiEcDettaglioCreditiCertificati = New Collection()
        p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection()
        p_DatiEsenzioni = New Collection()

        InitSystemDataManagement()

        p_ContinueToOuting = True
    End Sub

    ''' <summary>
    ''' Runs every section in a fixed order. The overall period count comes first, then yearly
    ''' counts, the summary list, the five detail lists and exemptions, and the engine's
    ''' verifications last. Each section starts from a new collection, so running this method twice
    ''' does not duplicate entries.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal()
        Try
            cComputeCredits.ConteggioComplessivoPeriodo()
            ConteggiAnnuali()
            ConteggiListaRiassuntiva()

            DettaglioCreditiCertificati()
            DettaglioCreditiCeritifcatiEvParticolari()
            DettaglioCreditiAutocertificati()
            DettaglioCreditiAutocertificatiEvParticolari()
            DettaglioCreditiAnnullati()

            ConteggiEsenzioni()
            ' The full run passes the report's first calendar year here, while the
            ' section-filtered overload passes -1. How each value is used is decided inside
            ' ConteggiVerifiche.
            cComputeCredits.ConteggiVerifiche(localDataStart.Year)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs only the sections whose flag in ECSection is true; the overall period count runs
    ''' regardless. A Hashtable returns Nothing for a missing key, and Visual Basic treats Nothing
    ''' as False in an If, so an absent section name simply skips that section.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal(ECSection As Hashtable)
        Try
            cComputeCredits.ConteggioComplessivoPeriodo()
            If ECSection("DatiEcConteggiListaRiassuntiva") Then
                ConteggiListaRiassuntiva()
            End If
            If ECSection("DatiEcConteggiAnnuali") Then
                ConteggiAnnuali()
            End If
            If ECSection("DatiEcEsenzioni") Then
                ConteggiEsenzioni()
            End If
            If ECSection("DatiEcVerifiche") Then
                ' The verifications section is selected by the key "DatiEcVerifiche", and in this
                ' overload the engine receives -1 instead of localDataStart.Year.
                cComputeCredits.ConteggiVerifiche(-1)
            End If
            If ECSection("DatiEcDettaglioCreditiCertificati") Then
                DettaglioCreditiCertificati()
            End If
            If ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari") Then
                DettaglioCreditiCeritifcatiEvParticolari()
            End If
            If ECSection("DatiEcDettaglioCreditiAutocertificati") Then
                DettaglioCreditiAutocertificati()
            End If
            If ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari") Then
                DettaglioCreditiAutocertificatiEvParticolari()
            End If
            If ECSection("DatiEcDettaglioCreditiAnnullati") Then
                DettaglioCreditiAnnullati()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies computed data into the dsReportOut tables. Person data and the overall period table
    ''' come first, then one fill per section, with verifications last. Nothing reaches the database
    ''' until FlushAllDataDTableInternal runs.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal()
        Try
            FillPersonDataDTable()
            FillConteggioComplessivoPeriodoDataDtable()
            FillConteggiAnnualiDataDTable()
            FillConteggiListaRiassuntivaDataDTable()

            FillDettaglioCreditiCertificatiDataDTable()
            FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            FillDettaglioCreditiAutocertificatiDataDTable()
            FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            FillDettaglioCreditiAnnullatiDataDTable()

            FillConteggiEsenzioniDataDTable()
            FillVerifiche()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Person data and the overall period table are filled unconditionally, and every other table
    ''' only when its ECSection flag is true. The section keys match those of the filtered
    ''' ComputeCreditsInternal, so one Hashtable can drive both steps.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal(ECSection As Hashtable)
        Try
            FillPersonDataDTable()
            FillConteggioComplessivoPeriodoDataDtable()
            If ECSection("DatiEcConteggiListaRiassuntiva") Then
                FillConteggiListaRiassuntivaDataDTable()
            End If
            If ECSection("DatiEcConteggiAnnuali") Then
                FillConteggiAnnualiDataDTable()
            End If
            If ECSection("DatiEcEsenzioni") Then
                FillConteggiEsenzioniDataDTable()
            End If
            If ECSection("DatiEcVerifiche") Then
                FillVerifiche()
            End If
            If ECSection("DatiEcDettaglioCreditiCertificati") Then
                FillDettaglioCreditiCertificatiDataDTable()
            End If
            If ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari") Then
                FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            End If
            If ECSection("DatiEcDettaglioCreditiAutocertificati") Then
                FillDettaglioCreditiAutocertificatiDataDTable()
            End If
            If ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari") Then
                FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            End If
            If ECSection("DatiEcDettaglioCreditiAnnullati") Then
                FillDettaglioCreditiAnnullatiDataDTable()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one DatiEcVerifiche row for each single-year constraint of the person's constraint
    ''' group, then optionally one row for the whole group. Values come from
    ''' cComputeCredits.DatiVerifiche. If ConteggiVerifiche produced nothing for a key, the row is
    ''' still written, carrying whatever CleanData left in the struct.
    ''' </summary>
    Protected Overrides Sub FillVerificheInternal()
        Try

            Dim vincolo As clsVincoliGruppoPeriodi
            ' Loads the constraint group for the ID that the constructor set on the engine.
            ' vincoliSingoloAnno supplies the per-year rows and Descrizione supplies the group
            ' row.
            vincolo = New clsVincoliGruppoPeriodi(connection, cComputeCredits.IDVingoloGruppoAnni)

            ' i counts the rows written so far and is added to localDataStart.Year for the label.
            ' The label therefore assumes that the constraint years follow one another, starting
            ' at the report's first year.
            Dim i As Integer = 0
            ' Each constraint year reads the verification that ConteggiVerifiche keyed by that year.
            For Each vincoloPeriodo As clsVincoliPeriodo In vincolo.vincoliSingoloAnno
                Dim datiEcVerifiche As modDataStructures.DatiEcVerificheStruct
                ' A Visual Basic local declared inside a loop without an initializer keeps its
                ' value from the previous iteration. Calling CleanData here stops a year with no
                ' verification from showing the previous year's figures.
                datiEcVerifiche.CleanData()
                ' DatiVerifiche is looked up by the constraint's Anno converted to text. The text
                ' form has to match the key that ConteggiVerifiche used when it stored the entry.
                If cComputeCredits.DatiVerifiche.ContainsKey(vincoloPeriodo.Anno.ToString) Then
                    datiEcVerifiche = cComputeCredits.DatiVerifiche(vincoloPeriodo.Anno.ToString)
                End If

                Dim datarow As DataRow = dsReportOut.Tables("DatiEcVerifiche").NewRow
                datarow("IDEC") = IDEC
                datarow("IDPersona") = cComputeCredits.IDPersonaReport
                ' Example: with localDataStart in 2020, a first constraint whose Anno is 1 gives
                ' "1° anno - (2020)", and a second one whose Anno is 2 gives "2° anno - (2021)".
                datarow("Periodo") = vincoloPeriodo.Anno.ToString & "° anno - (" & (localDataStart.Year + i).ToString & ")"
                datarow("DescEsentato") = datiEcVerifiche.DescEsentato
                datarow("ConteggioCreditiTotali") = datiEcVerifiche.ConteggioCreditiTotali
                datarow("ConteggioCreditiComputabili") = datiEcVerifiche.ConteggioCreditiComputabili
                datarow("ConteggioCreditiCertificati") = datiEcVerifiche.ConteggioCreditiCertificati
                datarow("ConteggioCreditiAutocertificati") = datiEcVerifiche.ConteggioCreditiAutocertificati
                datarow("ConteggioCreditiObbligatori") = datiEcVerifiche.ConteggioCreditiObbligatori
                datarow("ConteggioCreditiEsentati") = datiEcVerifiche.ConteggioCreditiEsentati
                datarow("ConteggioCreditiEsentatiObbligatori") = datiEcVerifiche.ConteggioCreditiEsentatiObbligatori
                datarow("flgCreditiComputabiliOk") = datiEcVerifiche.flgCreditiComputabiliOk
                datarow("flgCreditiObbligatoriOk") = datiEcVerifiche.flgCreditiObbligatoriOk
                datarow("flgPeriodoOk") = datiEcVerifiche.flgPeriodoOk
                datarow("flgVerificaComplessivaOk") = datiEcVerifiche.flgVerificaComplessivaOk
                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(datarow)
                i += 1
                ' The row now belongs to the table. Clearing the local variable only drops this
                ' reference before the next iteration creates a new row.
                datarow = Nothing
            Next

            Dim datiEcVerificheFG As modDataStructures.DatiEcVerificheStruct
            datiEcVerificheFG.CleanData()
            ' The group row is written only when the inherited VerificaFineGruppoPeriodi is true.
            ' Its figures are looked up in DatiVerifiche under the group's Descrizione instead of
            ' a year, and the same text becomes the Periodo label.
            If VerificaFineGruppoPeriodi Then
                If cComputeCredits.DatiVerifiche.ContainsKey(vincolo.Descrizione) Then
                    datiEcVerificheFG = cComputeCredits.DatiVerifiche(vincolo.Descrizione)
                End If
                Dim datarow As DataRow = Nothing
                datarow = dsReportOut.Tables("DatiEcVerifiche").NewRow
                datarow("IDEC") = IDEC
                datarow("IDPersona") = cComputeCredits.IDPersonaReport
                datarow("Periodo") = vincolo.Descrizione
                datarow("DescEsentato") = datiEcVerificheFG.DescEsentato
                datarow("ConteggioCreditiTotali") = datiEcVerificheFG.ConteggioCreditiTotali
                datarow("ConteggioCreditiComputabili") = datiEcVerificheFG.ConteggioCreditiComputabili
                datarow("ConteggioCreditiCertificati") = datiEcVerificheFG.ConteggioCreditiCertificati
                datarow("ConteggioCreditiAutocertificati") = datiEcVerificheFG.ConteggioCreditiAutocertificati
                datarow("ConteggioCreditiObbligatori") = datiEcVerificheFG.ConteggioCreditiObbligatori
                datarow("ConteggioCreditiEsentati") = datiEcVerificheFG.ConteggioCreditiEsentati
                datarow("ConteggioCreditiEsentatiObbligatori") = datiEcVerificheFG.ConteggioCreditiEsentatiObbligatori
                datarow("flgCreditiComputabiliOk") = datiEcVerificheFG.flgCreditiComputabiliOk
                datarow("flgCreditiObbligatoriOk") = datiEcVerificheFG.flgCreditiObbligatoriOk
                datarow("flgPeriodoOk") = datiEcVerificheFG.flgPeriodoOk
                datarow("flgVerificaComplessivaOk") = datiEcVerificheFG.flgVerificaComplessivaOk
                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(datarow)
                datarow = Nothing

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each adapter's Update sends the pending changes of one dsReportOut table to the database, in
    ''' the order listed, and stops at the first exception. ProcessiEC is not written here, because
    ''' both CreateProcess overrides write it as soon as they add the row.
    ''' </summary>
    Protected Overrides Sub FlushAllDataDTableInternal()
        Try
            daReportOutConteggioComplessivoPeriodo.Update(dsReportOut, "DatiEcConteggiComplessivi")
            daReportOutConteggiAnnuali.Update(dsReportOut, "DatiEcConteggiAnnuali")

            daReportOutConteggiEsenzioni.Update(dsReportOut, "DatiEcEsenzioni")

            daReportOutConteggiListaRiassuntiva.Update(dsReportOut, "DatiEcConteggiListaRiassuntiva")

            daReportOutDettaglioCreditiCertificati.Update(dsReportOut, "DatiEcDettaglioCreditiCertificati")
            daReportOutDettaglioCreditiCertificatiEvParticolari.Update(dsReportOut, "DatiEcDettaglioCreditiCertificatiEvParticolari")
            daReportOutDettaglioCreditiAutocertificati.Update(dsReportOut, "DatiEcDettaglioCreditiAutocertificati")
            daReportOutDettaglioCreditiAutocertificatiEvParticolari.Update(dsReportOut, "DatiEcDettaglioCreditiAutocertificatiEvParticolari")
            daReportOutDettaglioCreditiAnnullati.Update(dsReportOut, "DatiEcDettaglioCreditiAnnullati")
            daReportOutConteggiVerifiche.Update(dsReportOut, "DatiEcVerifiche")

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' An IDProcess of -1 asks for a new ProcessiEC row. Any other value is treated as an existing
    ''' process and is only recorded. IDProcess is ByRef, so after a new row is created the caller
    ''' receives its ID and can pass it back on later calls to reuse the same process.
    ''' </summary>
    Protected Overrides Sub CreateProcessForPrintInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer)
        Try
            If IDProcess = -1 Then
                Dim datarow As DataRow = Nothing
                datarow = dsReportOut.Tables("ProcessiEC").NewRow

                datarow("Descrizione") = description
                datarow("TipoProcesso") = processType
                ' The process starts as not finished, and its period bounds are taken from the
                ' engine's dateFrom and dateTo, not from the constructor arguments.
                datarow("flgTerminato") = False
                datarow("DataIns") = Date.Now
                datarow("ECperiodoDataDa") = cComputeCredits.dateFrom
                datarow("ECperiodoDataA") = cComputeCredits.dateTo
                ' The footer is the client's town with every double-quote character doubled, then
                ' ", ", then today's date as day number, full month name in the current culture,
                ' and four-digit year. For example, a town value of A"B becomes A""B before the
                ' date is appended.
                datarow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & Now.ToString("d MMMM yyyy")
                datarow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                ' The order title goes through the same quote doubling as the footer town.
                datarow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")

                dsReportOut.Tables("ProcessiEC").Rows.Add(datarow)
                ' The row is written immediately with its own adapter, so it exists in the
                ' database before GetPrintProcessID is called to read back the new process ID.
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                IDProcess = GetPrintProcessID()
                datarow = Nothing
            End If
            ' p_IDOutputProcess ends up holding the process ID in both cases, whether the process
            ' was just created or was supplied by the caller.
            p_IDOutputProcess = IDProcess
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Builds the same ProcessiEC row as the print variant, plus the publication period ID and
    ''' name. When the caller omits them, -1 and Nothing are stored. The new ID is read back with
    ''' the same GetPrintProcessID used for printing.
    ''' </summary>
    Protected Overrides Sub CreateProcessForExportToWebInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)
        Try
            If IDProcess = -1 Then
                Dim datarow As DataRow = Nothing
                datarow = dsReportOut.Tables("ProcessiEC").NewRow

                datarow("Descrizione") = description
                datarow("TipoProcesso") = processType
                datarow("flgTerminato") = False
                datarow("DataIns") = Date.Now
                datarow("ECperiodoDataDa") = cComputeCredits.dateFrom
                datarow("ECperiodoDataA") = cComputeCredits.dateTo
                datarow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & Now.ToString("d MMMM yyyy")
                datarow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                datarow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                datarow("ECIDPeriodoPubblicazione") = IDPeriodoPubblicazione
                datarow("ECNomePeriodoPubblicazione") = NomePeriodoPubblicazione

                dsReportOut.Tables("ProcessiEC").Rows.Add(datarow)
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")

                IDProcess = GetPrintProcessID()
                datarow = Nothing
            End If
            p_IDOutputProcess = IDProcess
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one DatiEcConteggiAnnualiStruct per event year from TabellaAccrediti. A year is
    ''' closed when a row from a different year appears, so the rows of one year must be contiguous.
    ''' If a year reappears after another year, it is added a second time under the same Collection
    ''' key, and Collection.Add raises an exception for a duplicate key.
    ''' </summary>
    Protected Overrides Sub ConteggiAnnualiInternal()
        Try
            ' Per-category accumulator keyed by IDEvFormParticolare. Within the current year it
            ' collects only non-specific credits from non-exempt years, and at year end each
            ' category's total is capped and summed into the computable count.
            Dim dizCreditiCategorizzatiPeriodo As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)

            p_DatiEcConteggiAnnuali = Nothing
            p_DatiEcConteggiAnnuali = New Collection

            Dim datiRigaAnno As modDataStructures.DatiEcConteggiAnnualiStruct
            datiRigaAnno = Nothing
            datiRigaAnno.CleanData()
            ' -1 means no year has been seen yet. The first qualifying row sets the year, and the
            ' value stays -1 only when no row qualifies.
            Dim annoPrecedente As Integer = -1
            ' Running sum of the capped category totals for the year being closed. It is reset to
            ' 0 after each year is added.
            Dim sommaCrediti As Double = 0

            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizCreditiCategorizzatiPeriodo)

            For Each riga As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' A row qualifies when it has an event date and an approval date, is neither
                ' cancelled nor disabled, and has a positive NumCrediti. The outer And evaluates
                ' every operand, so each CBool or CInt is guarded by its own AndAlso against
                ' DBNull. Unlike the other scans in this class, zero or negative credit counts are
                ' excluded here.
                If Not IsDBNull(riga("DataEvento")) And
                    (Not IsDBNull(riga("flgAnnullato")) AndAlso Not CBool(riga("flgAnnullato"))) And
                    (Not IsDBNull(riga("flgDisabilitato")) AndAlso Not CBool(riga("flgDisabilitato"))) And
                    (Not IsDBNull(riga("NumCrediti")) AndAlso CInt(riga("NumCrediti")) > 0) And
                    Not IsDBNull(riga("DataApprovazione")) Then
                    If annoPrecedente = -1 Then
                        annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                    End If
                    If CType(riga("DataEvento"), DateTime).Year <> annoPrecedente Then
                        ' Closes the finished year: every category total is capped, added to
                        ' sommaCrediti, and zeroed so the next year starts fresh. The rows counted
                        ' here all belong to annoPrecedente, which still holds the old year at
                        ' this point.
                        For Each key As Integer In dizCreditiCategorizzatiPeriodo.Keys
                            ' For event years 2013 to 2016, fixed ceilings replace maxCrediti: key
                            ' 3 is capped at 15, keys 5, 6, 7, 10, 11 and 12 at 5, and key 13 at
                            ' 10. Other keys in those years, and every key in other years, are
                            ' capped at maxCrediti when it is positive and are otherwise uncapped.
                            ' Example: in 2014, key 3 totalling 18 adds 15 and key 5 totalling 3.5
                            ' adds 3.5. In 2018, key 3 with maxCrediti 0 and a total of 18 adds
                            ' 18.
                            If annoPrecedente = 2013 Or annoPrecedente = 2014 Or annoPrecedente = 2015 Or annoPrecedente = 2016 Then
                                If key = 3 Then
                                    sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > 15, 15, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                                ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                                    sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > 5, 5, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                                ElseIf key = 13 Then
                                    sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > 10, 10, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                                Else
                                    If dizCreditiCategorizzatiPeriodo(key).maxCrediti > 0 Then
                                        sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                                    Else
                                        sommaCrediti = sommaCrediti + dizCreditiCategorizzatiPeriodo(key).totCrediti
                                    End If
                                End If
                            Else
                                If dizCreditiCategorizzatiPeriodo(key).maxCrediti > 0 Then
                                    sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                                Else
                                    sommaCrediti = sommaCrediti + dizCreditiCategorizzatiPeriodo(key).totCrediti
                                End If

                            End If
                            ' Zeroing here makes each year's ceilings apply to that year's credits
                            ' alone, so unused allowance is not carried into the following year.
                            dizCreditiCategorizzatiPeriodo(key).AzzeraTotCrediti()
                        Next

                        ' The finished year's computable count is the capped sum. Exempted totals,
                        ' both general and specific, are asked of the engine for that same year.
                        datiRigaAnno.ConteggioCreditiComputabili = sommaCrediti
                        ' GetCreditiEsentatiPerAnno takes a name argument, but the value it leaves
                        ' in pNomeEsente is not used by the yearly counts.
                        Dim pNomeEsente As String = Nothing
                        datiRigaAnno.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(annoPrecedente, pNomeEsente)
                        datiRigaAnno.ConteggioCreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(annoPrecedente)
                        ' The struct is stored under its Anno text, which is the key the fill step
                        ' and the duplicate-key rule depend on.
                        p_DatiEcConteggiAnnuali.Add(datiRigaAnno, datiRigaAnno.Anno)
                        ' The same variable is cleaned and reused to collect the next year, which
                        ' starts with the row that triggered this close.
                        datiRigaAnno.CleanData()
                        sommaCrediti = 0
                        'abbiamo incrementato l'anno e quindi azero il numero di crediti categorizzato periodo
                        annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                    End If

                    ' Anno is taken from the first qualifying row of each year group, because the
                    ' assignment runs only while Anno is still unset.
                    If datiRigaAnno.Anno = Nothing Then
                        datiRigaAnno.Anno = CType(riga("DataEvento"), DateTime).Year.ToString
                    End If

                    ' NumCrediti is stored in tenths, so a stored 25 adds 2.5 credits. Every
                    ' qualifying row counts toward the total, whatever its exemption or category.
                    datiRigaAnno.ConteggioCreditiTotali += CType(riga("NumCrediti"), Double) / 10

                    ' Specific credits are counted as obligatory here. The same rows are kept out
                    ' of the category accumulator below, so they never reach the computable sum.
                    If CType(riga("flgCreditiSpecifici"), Boolean) Then
                        datiRigaAnno.ConteggioCreditiObbligatori += CType(riga("NumCrediti"), Double) / 10
                    End If

                    ' In a year where the person is exempted, credits still count toward the
                    ' total, certified and self-certified figures, but not toward the computable
                    ' count.
                    If Not (cComputeCredits.IsPersonExemptedForYear(CType(riga("DataEvento"), DateTime).Year)) Then
                        ' And and AndAlso share one precedence level and group left to right, so
                        ' the AndAlso skips the integer cast when IDEvFormParticolare is null.
                        ' Rows with no category, or with category 0, are not categorised.
                        If Not CType(riga("flgCreditiSpecifici"), Boolean) _
                            And Not IsDBNull(riga("IDEvFormParticolare")) AndAlso CType(riga("IDEvFormParticolare"), Integer) > 0 Then
                            ' The row's category must be a key that
                            ' InitCreditiCategorizzatiPeriodoGruppoPeriodi created; otherwise the
                            ' Dictionary indexer raises KeyNotFoundException.
                            dizCreditiCategorizzatiPeriodo(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti(CType(riga("NumCrediti"), Double) / 10)
                        End If
                    End If

                    ' The flag divides each qualifying row into exactly one of certified or
                    ' self-certified, so those two counts add up to the yearly total.
                    If Not CType(riga("flgAutocertificato"), Boolean) Then
                        datiRigaAnno.ConteggioCreditiCertificati += CType(riga("NumCrediti"), Integer) / 10
                    End If
                    If (CType(riga("flgAutocertificato"), Boolean)) Then
                        datiRigaAnno.ConteggioCreditiAutocertificati += CType(riga("NumCrediti"), Integer) / 10
                    End If
                End If
            Next

            ' The loop closes a year only when a later year appears, so the last year is closed
            ' here with the same ceilings and reset.
            For Each key As Integer In dizCreditiCategorizzatiPeriodo.Keys
                If annoPrecedente = 2013 Or annoPrecedente = 2014 Or annoPrecedente = 2015 Or annoPrecedente = 2016 Then
                    If key = 3 Then
                        sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > 15, 15, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                    ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                        sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > 5, 5, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                    ElseIf key = 13 Then
                        sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > 10, 10, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                    Else
                        If dizCreditiCategorizzatiPeriodo(key).maxCrediti > 0 Then
                            sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                        Else
                            sommaCrediti = sommaCrediti + dizCreditiCategorizzatiPeriodo(key).totCrediti
                        End If
                    End If
                Else
                    If dizCreditiCategorizzatiPeriodo(key).maxCrediti > 0 Then
                        sommaCrediti = sommaCrediti + CType(IIf(dizCreditiCategorizzatiPeriodo(key).totCrediti > dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).maxCrediti, dizCreditiCategorizzatiPeriodo(key).totCrediti), Double)
                    Else
                        sommaCrediti = sommaCrediti + dizCreditiCategorizzatiPeriodo(key).totCrediti
                    End If
                End If
                dizCreditiCategorizzatiPeriodo(key).AzzeraTotCrediti()
            Next

            datiRigaAnno.ConteggioCreditiComputabili = sommaCrediti
            ' When no row qualified, annoPrecedente is still -1 and the exemption lookups are
            ' skipped, but a struct with a computable count of 0 is still added below.
            If annoPrecedente > 0 Then
                Dim pNomeEsente As String = Nothing
                datiRigaAnno.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(annoPrecedente, pNomeEsente)
                datiRigaAnno.ConteggioCreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(annoPrecedente)
            End If
            p_DatiEcConteggiAnnuali.Add(datiRigaAnno, datiRigaAnno.Anno)
            datiRigaAnno.CleanData()
            sommaCrediti = 0
            datiRigaAnno = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds summary rows, one for each year and category with any non-zero figure, excluding
    ''' categories 100 to 103. They are stored without keys, in year order and then in the
    ''' dictionary's key order. No exemption check is made here, so the computable figure is the
    ''' capped total of every credit in the category, specific credits included.
    ''' </summary>
    Protected Overrides Sub ConteggiListaRiassuntivaInternal()
        Try
            ' Holds every qualifying credit of the year by category. It provides both
            ' ConteggioCreditiTotali and the base for the computable figure.
            Dim dizCreditiCertificati As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            ' Receives the rows that are not self-certified, and its total is written to
            ' ConteggioCreditiCertificati.
            Dim dizCreditiCertificatiAutoCert As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            ' Receives the self-certified rows, and its total is written to
            ' ConteggioCreditiAutocertificati.
            Dim dizCreditiCertificatiObbligatori As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            ' Receives the rows flagged as specific credits, and its total is written to
            ' ConteggioCreditiObbligatori.
            Dim dizCreditiAutoCertificatiObbligatori As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)

            Dim DatiRigaConteggiListaRiassuntivaEC As modDataStructures.DatiEcConteggiListaRiassuntivaStruct

            p_DatiEcConteggiListaRiassuntiva = Nothing
            p_DatiEcConteggiListaRiassuntiva = New Collection
            DatiRigaConteggiListaRiassuntivaEC = Nothing
            DatiRigaConteggiListaRiassuntivaEC.CleanData()
            Dim annoPrecedente As Integer = -1
            'start
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizCreditiCertificati)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizCreditiCertificatiAutoCert)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizCreditiCertificatiObbligatori)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizCreditiAutoCertificatiObbligatori)

            For Each riga As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' This filter has no positive-NumCrediti test, so rows with zero credits are
                ' accumulated too. They can only produce a row if another accumulator of the same
                ' category is above zero.
                If Not IsDBNull(riga("DataEvento")) And
                    (Not IsDBNull(riga("flgAnnullato")) AndAlso Not CBool(riga("flgAnnullato"))) And
                    (Not IsDBNull(riga("flgDisabilitato")) AndAlso Not CBool(riga("flgDisabilitato"))) And
                    Not IsDBNull(riga("NumCrediti")) And
                    Not IsDBNull(riga("DataApprovazione")) Then
                    If annoPrecedente = -1 Then
                        annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                    End If
                    If CType(riga("DataEvento"), DateTime).Year <> annoPrecedente Then
                        ' Closes the finished year by emitting a row for each category in which
                        ' any of the four accumulators is above zero, then zeroing the four
                        ' accumulators of that category.
                        For Each key As Integer In dizCreditiCertificati.Keys
                            If dizCreditiCertificati(key).totCrediti > 0 Or dizCreditiCertificatiAutoCert(key).totCrediti > 0 Or dizCreditiCertificatiObbligatori(key).totCrediti > 0 Or dizCreditiAutoCertificatiObbligatori(key).totCrediti > 0 Then
                                If key <> 100 And key <> 101 And key <> 102 And key <> 103 Then
                                    DatiRigaConteggiListaRiassuntivaEC.CleanData()
                                    DatiRigaConteggiListaRiassuntivaEC.Anno = annoPrecedente.ToString
                                    DatiRigaConteggiListaRiassuntivaEC.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(key)
                                    DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiTotali = dizCreditiCertificati(key).totCrediti
                                    ' The ceilings match those of the yearly counts: years 2013 to
                                    ' 2016 use fixed caps for keys 3, 5 to 7, 10 to 12 and 13, and
                                    ' otherwise maxCrediti applies when positive. Example: key 13
                                    ' in 2015 with a total of 12.5 gives ConteggioCreditiTotali
                                    ' 12.5 and ConteggioCreditiComputabili 10.
                                    If annoPrecedente = 2013 Or annoPrecedente = 2014 Or annoPrecedente = 2015 Or annoPrecedente = 2016 Then
                                        If key = 3 Then
                                            DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > 15, 15, dizCreditiCertificati(key).totCrediti), Double)
                                        ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                                            DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > 5, 5, dizCreditiCertificati(key).totCrediti), Double)
                                        ElseIf key = 13 Then
                                            DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > 10, 10, dizCreditiCertificati(key).totCrediti), Double)
                                        Else
                                            If dizCreditiCertificati(key).maxCrediti > 0 Then
                                                DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).totCrediti), Double)
                                            Else
                                                DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = dizCreditiCertificati(key).totCrediti
                                            End If
                                        End If
                                    Else
                                        If dizCreditiCertificati(key).maxCrediti > 0 Then
                                            DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).totCrediti), Double)
                                        Else
                                            DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = dizCreditiCertificati(key).totCrediti
                                        End If
                                    End If
                                    ' Each accumulator is read into the row and then zeroed right
                                    ' away, so a category reported for one year starts the next
                                    ' year at zero.
                                    dizCreditiCertificati(key).AzzeraTotCrediti()
                                    DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiCertificati = dizCreditiCertificatiAutoCert(key).totCrediti
                                    dizCreditiCertificatiAutoCert(key).AzzeraTotCrediti()
                                    DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiAutocertificati = dizCreditiCertificatiObbligatori(key).totCrediti
                                    dizCreditiCertificatiObbligatori(key).AzzeraTotCrediti()
                                    DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiObbligatori = dizCreditiAutoCertificatiObbligatori(key).totCrediti
                                    dizCreditiAutoCertificatiObbligatori(key).AzzeraTotCrediti()
                                    ' Entries are added without a key, so the same category can
                                    ' appear once for each year without a collision.
                                    p_DatiEcConteggiListaRiassuntiva.Add(DatiRigaConteggiListaRiassuntivaEC)
                                End If
                            End If

                        Next

                        ' The year moves on only after the old year's rows have been emitted. The
                        ' current row's credits are then added below to the freshly zeroed
                        ' accumulators.
                        annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                    End If


                    ' IDEvFormParticolare is cast without a null check and used as a dictionary
                    ' key, so every qualifying row must carry a category that exists in the
                    ' initialised dictionaries.
                    dizCreditiCertificati(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti(CType(riga("NumCrediti"), Double) / 10)

                    If (CType(riga("flgAutocertificato"), Boolean)) Then
                        dizCreditiCertificatiObbligatori(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                    Else
                        dizCreditiCertificatiAutoCert(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                    End If

                    If (CType(riga("flgCreditiSpecifici"), Boolean)) Then
                        dizCreditiAutoCertificatiObbligatori(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                    End If
                End If
            Next

            ' Emits the last year, which the loop itself never closes. The ceilings and key
            ' exclusions are the same as above.
            For Each key As Integer In dizCreditiCertificati.Keys
                If dizCreditiCertificati(key).totCrediti > 0 Or dizCreditiCertificatiAutoCert(key).totCrediti > 0 Or dizCreditiCertificatiObbligatori(key).totCrediti > 0 Or dizCreditiAutoCertificatiObbligatori(key).totCrediti > 0 Then
                    If key <> 100 And key <> 101 And key <> 102 And key <> 103 Then
                        DatiRigaConteggiListaRiassuntivaEC.CleanData()
                        DatiRigaConteggiListaRiassuntivaEC.Anno = annoPrecedente.ToString
                        DatiRigaConteggiListaRiassuntivaEC.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(key)
                        DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiTotali = dizCreditiCertificati(key).totCrediti
                        If annoPrecedente = 2013 Or annoPrecedente = 2014 Or annoPrecedente = 2015 Or annoPrecedente = 2016 Then
                            If key = 3 Then
                                DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > 15, 15, dizCreditiCertificati(key).totCrediti), Double)
                            ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                                DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > 5, 5, dizCreditiCertificati(key).totCrediti), Double)
                            ElseIf key = 13 Then
                                DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > 10, 10, dizCreditiCertificati(key).totCrediti), Double)
                            Else
                                If dizCreditiCertificati(key).maxCrediti > 0 Then
                                    DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).totCrediti), Double)
                                Else
                                    DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = dizCreditiCertificati(key).totCrediti
                                End If
                            End If
                        Else
                            If dizCreditiCertificati(key).maxCrediti > 0 Then
                                DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = CType(IIf(dizCreditiCertificati(key).totCrediti > dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).maxCrediti, dizCreditiCertificati(key).totCrediti), Double)
                            Else
                                DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiComputabili = dizCreditiCertificati(key).totCrediti
                            End If
                        End If
                        dizCreditiCertificati(key).AzzeraTotCrediti()
                        DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiCertificati = dizCreditiCertificatiAutoCert(key).totCrediti
                        dizCreditiCertificatiAutoCert(key).AzzeraTotCrediti()
                        DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiAutocertificati = dizCreditiCertificatiObbligatori(key).totCrediti
                        dizCreditiCertificatiObbligatori(key).AzzeraTotCrediti()
                        DatiRigaConteggiListaRiassuntivaEC.ConteggioCreditiObbligatori = dizCreditiAutoCertificatiObbligatori(key).totCrediti
                        dizCreditiAutoCertificatiObbligatori(key).AzzeraTotCrediti()
                        p_DatiEcConteggiListaRiassuntiva.Add(DatiRigaConteggiListaRiassuntivaEC)

                    End If
                End If

            Next

            DatiRigaConteggiListaRiassuntivaEC = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Protected Overrides Sub DettaglioCreditiCertificatiInternal()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists non-self-certified events by category and then appends per-category totals. Credits
    ''' are capped twice: first per year and category, then per constraint group, which is found by
    ''' mapping each event year to its group. Each event gets a detail row with zero totals and
    ''' flgTotali False. After the scan, one summary row per category carries the overall,
    ''' computable and obligatory totals with flgTotali True. Categories 100 and 101 appear in
    ''' neither kind of row.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiEvParticolariInternal()
        Try


            Dim tabellaIdVincoloGruppoAnniANnoGemOK As DataTable
            Dim diAnni_Periodi_Gem As Dictionary(Of Integer, Integer) = Nothing
            tabellaIdVincoloGruppoAnniANnoGemOK = New DataTable
            ' Loads every single-year constraint with the ID of its group. The LEFT JOIN
            ' contributes no selected column, so the result is one row per LM_VincoliSingoloAnno
            ' record.
            DataUtils.LoadSchemaAndData(connection, tabellaIdVincoloGruppoAnniANnoGemOK, "SELECT LM_VincoliSingoloAnno.IDVincoloGruppoAnni, LM_VincoliSingoloAnno.Anno FROM LM_VincoliSingoloAnno LEFT JOIN LM_VincoliGruppoAnni ON LM_VincoliSingoloAnno.IDVincoloGruppoAnni = LM_VincoliGruppoAnni.IDVincolo", "", False, CommandType.Text, Nothing)
            diAnni_Periodi_Gem = New Dictionary(Of Integer, Integer)
            For Each riga As DataRow In tabellaIdVincoloGruppoAnniANnoGemOK.Rows
                ' Maps each calendar year to its constraint group ID. Dictionary.Add raises an
                ' exception if the query returns the same year twice.
                diAnni_Periodi_Gem.Add(CInt(riga("Anno")), CInt(riga("IDVincoloGruppoAnni")))
            Next
            ' Year 2013 is given the group of 2014. This needs a row for 2014, because
            ' Select(...)(0) fails when none exists, and it needs 2013 to be absent from the
            ' query, because Add rejects a duplicate key.
            diAnni_Periodi_Gem.Add(2013, CInt(tabellaIdVincoloGruppoAnniANnoGemOK.Select("Anno = 2014")(0)("IDVincoloGruppoAnni")))
            tabellaIdVincoloGruppoAnniANnoGemOK = Nothing
            '########Soluzione temporanea


            Dim annoPrecedente As Integer = -1
            ' Holds the group ID of the years being accumulated. When it equals 1, the fixed
            ' ceilings below are used instead of maxCrediti for the listed keys.
            Dim chiaveGEM As Integer = -1
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
            Dim DatiRigaDettaglioCreditiCertificatiEvParticolariEC As modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct
            DatiRigaDettaglioCreditiCertificatiEvParticolariEC = Nothing
            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.CleanData()

            ' Per-year total of all credits by category. At each year close it is moved into
            ' dizTotaliIemeParticolari, which gives the summary's TotCreditiTotali.
            Dim dizDettaglioCertificati As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            ' Per-year specific credits by category. At each year close they are moved into
            ' dizDettaglioCertificatiObbligatori, which gives TotCreditiObbligatori.
            Dim dizDettaglioCertificatiEvParticolari As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            ' Per-year credits of non-exempt years. At year close they are capped and added to
            ' dizDettaglioCertificatiDaConfrontareConMax, which sums capped years within the
            ' current group.
            Dim dizDettaglioCertificatiPreComputazioneMax As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizDettaglioCertificatiObbligatori As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            ' Receives each group's capped sums when the group closes and becomes the summary's
            ' TotCreditiComputabili.
            Dim dizDettaglioCertificatiVerificati As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizDettaglioCertificatiDaConfrontareConMax As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizTotaliIemeParticolari As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)

            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificati)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiEvParticolari)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiPreComputazioneMax)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiObbligatori)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiVerificati)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiDaConfrontareConMax)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizTotaliIemeParticolari)
            Dim Anno_Totali(cComputeCredits.numEvFormParticolari) As Double
            Dim TotCrediti_Totali(cComputeCredits.numEvFormParticolari) As Double
            Dim TotCreditiObblig_Totali(cComputeCredits.numEvFormParticolari) As Double
            Dim Anno_Parziali(cComputeCredits.numEvFormParticolari) As Double
            Dim TotCrediti_Parziali(cComputeCredits.numEvFormParticolari) As Double
            Dim TotCreditiObblig_Parziali(cComputeCredits.numEvFormParticolari) As Double
            Array.Clear(Anno_Totali, 0, Anno_Totali.Length)
            Array.Clear(TotCrediti_Totali, 0, TotCrediti_Totali.Length)
            Array.Clear(TotCreditiObblig_Totali, 0, TotCreditiObblig_Totali.Length)
            Array.Clear(Anno_Parziali, 0, Anno_Parziali.Length)
            Array.Clear(TotCrediti_Parziali, 0, TotCrediti_Parziali.Length)
            Array.Clear(TotCreditiObblig_Parziali, 0, TotCreditiObblig_Parziali.Length)

            For Each riga As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' Uses the same qualification as the summary list. The first qualifying row sets
                ' the starting year and group, whether or not it is self-certified.
                If Not IsDBNull(riga("DataEvento")) And
                    (Not IsDBNull(riga("flgAnnullato")) AndAlso Not CBool(riga("flgAnnullato"))) And
                    (Not IsDBNull(riga("flgDisabilitato")) AndAlso Not CBool(riga("flgDisabilitato"))) And
                    Not IsDBNull(riga("NumCrediti")) And
                    Not IsDBNull(riga("DataApprovazione")) Then
                    If annoPrecedente = -1 Then
                        annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                        ' diAnni_Periodi_Gem raises KeyNotFoundException for an event year that
                        ' has no single-year constraint. The same holds at every later group
                        ' lookup.
                        chiaveGEM = diAnni_Periodi_Gem(annoPrecedente)
                    End If


                    '26/03/2018: abbiamo concordato per il momento di inserire all inizio solo il dettaglio degli evetni non in GEM
                    If Not CType(riga("flgAutocertificato"), Boolean) Then
                        ' Year boundaries are detected only on non-self-certified rows, because
                        ' self-certified rows never reach this test. If the first qualifying row
                        ' was self-certified, the first certified row from another year closes an
                        ' empty year.
                        If CType(riga("DataEvento"), DateTime).Year <> annoPrecedente Then
                            ' Closes the finished year for every category: the year's totals go to
                            ' the overall totals, specific credits go to the obligatory totals,
                            ' the non-exempt credits are capped, and the capped value is added to
                            ' the group sum. All per-year accumulators are then zeroed.
                            For Each key As Integer In dizDettaglioCertificati.Keys
                                dizTotaliIemeParticolari(key).IncrTotCrediti(dizDettaglioCertificati(key).totCrediti)
                                dizDettaglioCertificati(key).AzzeraTotCrediti()
                                dizDettaglioCertificatiObbligatori(key).IncrTotCrediti(dizDettaglioCertificatiEvParticolari(key).totCrediti)
                                dizDettaglioCertificatiEvParticolari(key).AzzeraTotCrediti()
                                ' In group 1, key 3 is capped at 15, keys 5, 6, 7, 10, 11 and 12
                                ' at 5, and key 13 at 10. Other keys, and every key in other
                                ' groups, are capped at maxCrediti when it is positive.
                                ' AssegnaTotCrediti replaces the total with the cap. Example: in
                                ' group 1, key 5 with 7.5 credits in a year keeps 5.
                                If chiaveGEM = 1 Then
                                    If key = 3 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 15) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(15)
                                        End If
                                    ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 5) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(5)
                                        End If
                                    ElseIf key = 13 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 10) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(10)
                                        End If
                                    Else
                                        If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                                            If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                                                dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                                            End If
                                        End If
                                    End If
                                Else
                                    If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                                        End If
                                    End If
                                End If
                                ' The capped year is added to the running sum of the current
                                ' group, and the per-year value is zeroed for the next year.
                                dizDettaglioCertificatiDaConfrontareConMax(key).IncrTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).totCrediti)
                                dizDettaglioCertificatiPreComputazioneMax(key).AzzeraTotCrediti()
                            Next

                            ' annoPrecedente now holds the new year, so the next lookup compares
                            ' the new year's group with the group just accumulated.
                            annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                            'se e' cambiato il periodo vincolo verifico che il chiavegem sia lo stesso o meno
                            If diAnni_Periodi_Gem(annoPrecedente) <> chiaveGEM Then
                                ' Closes the group: each group sum is capped again and added to
                                ' the verified totals. In group 1, key 101 is capped at 15 and key
                                ' 103 at 30, and other keys are capped at maxCrediti when
                                ' positive. Example: key 101 with capped years of 10 and 9 gives
                                ' 19, which is capped to 15 verified credits.
                                For Each key As Integer In dizDettaglioCertificatiDaConfrontareConMax.Keys
                                    If chiaveGEM = 1 Then
                                        If key = 101 Then
                                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 15) Then
                                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(15)
                                            End If
                                        ElseIf key = 103 Then
                                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 30) Then
                                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(30)
                                            End If
                                        Else
                                            If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                                                If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                                                    dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                                                End If
                                            End If
                                        End If
                                    Else
                                        If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                                            End If
                                        End If
                                    End If
                                    dizDettaglioCertificatiVerificati(key).IncrTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti)
                                    dizDettaglioCertificatiDaConfrontareConMax(key).AzzeraTotCrediti()
                                Next
                                ' chiaveGEM moves to the new group only after the old group has
                                ' been closed under the old group's rules.
                                chiaveGEM = diAnni_Periodi_Gem(annoPrecedente)
                            End If
                        End If

                        'qualunque sia stato il tipo di evento partcolare che non e' formazione avanzata o ECM ho gia chiuso lanno allora fermo la insione e riinizio
                        If CType(riga("IDEvFormParticolare"), Integer) <> 100 And CType(riga("IDEvFormParticolare"), Integer) <> 101 Then

                            ' Each qualifying event outside categories 100 and 101 gets its own
                            ' detail row. That happens after any year or group close triggered by
                            ' this row, so the close never includes this event's credits.
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.DataEvento = CType(riga("DataEvento"), DateTime)
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CType(riga("IDEvFormParticolare"), Integer))

                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.IDTipoEventoParticolare = CType(riga("IDEvFormParticolare"), Integer)
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.Descrizione = Utils.NullToString(riga("TitoloEdizione"), "")

                            ' NumCrediti is in tenths, so a stored 15 is listed as 1.5 credits.
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.Crediti = CType(riga("NumCrediti"), Double) / 10
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.flgCreditiObbligatori = CType(riga("flgCreditiSpecifici"), Boolean)
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.codTipoAbilitazione = riga("codTipoAbilitazione").ToString


                            ' Zero totals and flgTotali False mark this as an event row. The
                            ' summary rows added after the scan are the ones carrying totals.
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TotCreditiTotali = 0
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TotCreditiComputabili = 0
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TotCreditiObbligatori = 0
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.flgTotali = False
                            p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DatiRigaDettaglioCreditiCertificatiEvParticolariEC)
                            ' The struct is cleaned after being added so that nothing from this
                            ' event carries into the next detail row or the summary rows.
                            DatiRigaDettaglioCreditiCertificatiEvParticolariEC.CleanData()

                        End If

                        ' Accumulation runs for every category, 100 and 101 included, so those
                        ' credits still feed the capped totals even though they get no row of
                        ' their own.
                        dizDettaglioCertificati(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                        ' Credits from an exempted year count in the overall total but are kept
                        ' out of the capped computable path.
                        If Not (cComputeCredits.IsPersonExemptedForYear(CType(riga("DataEvento"), DateTime).Year)) Then
                            dizDettaglioCertificatiPreComputazioneMax(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                        End If
                        If CType(riga("flgCreditiSpecifici"), Boolean) Then
                            dizDettaglioCertificatiEvParticolari(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                        End If
                    End If
                End If
            Next
            ' Closes the last year the same way as inside the loop, since no later row arrived to
            ' close it.
            For Each key As Integer In dizDettaglioCertificati.Keys
                dizTotaliIemeParticolari(key).IncrTotCrediti(dizDettaglioCertificati(key).totCrediti)
                dizDettaglioCertificati(key).AzzeraTotCrediti()
                dizDettaglioCertificatiObbligatori(key).IncrTotCrediti(dizDettaglioCertificatiEvParticolari(key).totCrediti)
                dizDettaglioCertificatiEvParticolari(key).AzzeraTotCrediti()
                If chiaveGEM = 1 Then
                    If key = 3 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 15) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(15)
                        End If
                    ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 5) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(5)
                        End If
                    ElseIf key = 13 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 10) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(10)
                        End If
                    Else
                        If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                            If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                                dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                            End If
                        End If
                    End If
                Else
                    If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                        End If
                    End If
                End If
                dizDettaglioCertificatiDaConfrontareConMax(key).IncrTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).totCrediti)
                dizDettaglioCertificatiPreComputazioneMax(key).AzzeraTotCrediti()
            Next

            'qua esce dall'anno esco e resetto il valore max riportato ed inserisco
            For Each key As Integer In dizDettaglioCertificatiDaConfrontareConMax.Keys
                ' Closes the last group using the group ID of the final year, with the same
                ' ceilings as a group change inside the loop.
                If chiaveGEM = 1 Then
                    If key = 101 Then
                        If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 15) Then
                            dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(15)
                        End If
                    ElseIf key = 103 Then
                        If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 30) Then
                            dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(30)
                        End If
                    Else
                        If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                            End If
                        End If
                    End If
                Else
                    If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                        If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                            dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                        End If
                    End If
                End If
                dizDettaglioCertificatiVerificati(key).IncrTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti)
                dizDettaglioCertificatiDaConfrontareConMax(key).AzzeraTotCrediti()
            Next

            'START!!!
            For Each key As Integer In dizDettaglioCertificatiVerificati.Keys
                'qua ho aggiunto eventi parcticolari inseriti e non in gem, tranne formazione ECM e formazione avanzata, se questi hanno valore allora devono stare 
                'sicuramente tra i totali
                If (dizTotaliIemeParticolari(key).totCrediti > 0 Or dizDettaglioCertificatiVerificati(key).totCrediti > 0 Or dizDettaglioCertificatiObbligatori(key).totCrediti > 0) Then
                    ' Example: key 3 with overall credits 20, verified credits 15 and obligatory
                    ' credits 2 gives a summary row with TotCreditiTotali 20,
                    ' TotCreditiComputabili 15, TotCreditiObbligatori 2 and flgTotali True. It
                    ' follows all event rows in the collection.
                    DatiRigaDettaglioCreditiCertificatiEvParticolariEC.CleanData()
                    DatiRigaDettaglioCreditiCertificatiEvParticolariEC.IDTipoEventoParticolare = key
                    DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(key)
                    DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TotCreditiTotali = dizTotaliIemeParticolari(key).totCrediti
                    DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TotCreditiComputabili = dizDettaglioCertificatiVerificati(key).totCrediti
                    DatiRigaDettaglioCreditiCertificatiEvParticolariEC.TotCreditiObbligatori = dizDettaglioCertificatiObbligatori(key).totCrediti
                    DatiRigaDettaglioCreditiCertificatiEvParticolariEC.flgTotali = True
                    ' Rows for keys 100 and 101 are built but not added, so those categories'
                    ' totals appear in no row of this collection.
                    If key <> 100 And key <> 101 Then
                        p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DatiRigaDettaglioCreditiCertificatiEvParticolariEC)
                    End If

                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Protected Overrides Sub DettaglioCreditiAutocertificatiInternal()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same two-level capping as the certified variant, but over self-certified rows
    ''' only. Year boundaries are therefore detected only among self-certified events. The event
    ''' description is assembled from the row's self-certification fields, and the detail and
    ''' summary rows have the same layout and exclusions as in the certified variant.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiEvParticolariInternal()
        Try
            Dim tabellaIdVincoloGruppoAnniANnoGemOK As DataTable
            Dim diAnni_Periodi_Gem As Dictionary(Of Integer, Integer) = Nothing
            tabellaIdVincoloGruppoAnniANnoGemOK = New DataTable
            ' Builds the same year-to-group map as the certified variant, with the same
            ' requirements: each year appears once, a 2014 row exists, and there is no 2013 row.
            DataUtils.LoadSchemaAndData(connection, tabellaIdVincoloGruppoAnniANnoGemOK, "SELECT LM_VincoliSingoloAnno.IDVincoloGruppoAnni, LM_VincoliSingoloAnno.Anno FROM LM_VincoliSingoloAnno LEFT JOIN LM_VincoliGruppoAnni ON LM_VincoliSingoloAnno.IDVincoloGruppoAnni = LM_VincoliGruppoAnni.IDVincolo", "", False, CommandType.Text, Nothing)
            diAnni_Periodi_Gem = New Dictionary(Of Integer, Integer)
            For Each riga As DataRow In tabellaIdVincoloGruppoAnniANnoGemOK.Rows
                diAnni_Periodi_Gem.Add(CInt(riga("Anno")), CInt(riga("IDVincoloGruppoAnni")))
            Next
            diAnni_Periodi_Gem.Add(2013, CInt(tabellaIdVincoloGruppoAnniANnoGemOK.Select("Anno = 2014")(0)("IDVincoloGruppoAnni")))
            tabellaIdVincoloGruppoAnniANnoGemOK = Nothing
            '########Soluzione temporanea

            Dim annoPrecedente As Integer = -1
            ' Tracks the group of the years being accumulated. Because this variant scans
            ' separately from the certified one, its groups are closed according to the
            ' self-certified rows alone.
            Dim chiaveGEM As Integer = -1

            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection

            Dim DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC As modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC = Nothing
            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.CleanData()

            Dim dizDettaglioCertificati As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizDettaglioCertificatiEvParticolari As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizDettaglioCertificatiPreComputazioneMax As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizDettaglioCertificatiObbligatori As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizDettaglioCertificatiVerificati As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizDettaglioCertificatiDaConfrontareConMax As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)
            Dim dizTotaliIemeParticolari As New Dictionary(Of Integer, structPerConteggiPeriodoGruppiPeriodi)

            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificati)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiEvParticolari)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiPreComputazioneMax)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiObbligatori)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiVerificati)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizDettaglioCertificatiDaConfrontareConMax)
            Call clsComputeCredits_ARC.InitCreditiCategorizzatiPeriodoGruppoPeriodi(cComputeCredits.TabellaL_EvFormParticolari, dizTotaliIemeParticolari)

            ' Uses the same qualification as the certified variant. The first qualifying row sets
            ' the starting year and group, even when that row is not self-certified.
            For Each riga As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If Not IsDBNull(riga("DataEvento")) And
                    (Not IsDBNull(riga("flgAnnullato")) AndAlso Not CBool(riga("flgAnnullato"))) And
                    (Not IsDBNull(riga("flgDisabilitato")) AndAlso Not CBool(riga("flgDisabilitato"))) And
                    Not IsDBNull(riga("NumCrediti")) And
                    Not IsDBNull(riga("DataApprovazione")) Then
                    If annoPrecedente = -1 Then
                        annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                        chiaveGEM = diAnni_Periodi_Gem(annoPrecedente)
                    End If


                    ' Only self-certified rows are accumulated, listed or allowed to close a year
                    ' or group in this variant.
                    If (CType(riga("flgAutocertificato"), Boolean)) Then

                        ' The year and group closes use the same ceilings as the certified
                        ' variant: per year, fixed caps in group 1 for keys 3, 5 to 7, 10 to 12
                        ' and 13; per group, 15 for key 101 and 30 for key 103 in group 1;
                        ' otherwise maxCrediti when positive.
                        If CType(riga("DataEvento"), DateTime).Year <> annoPrecedente Then
                            For Each key As Integer In dizDettaglioCertificati.Keys
                                dizTotaliIemeParticolari(key).IncrTotCrediti(dizDettaglioCertificati(key).totCrediti)
                                dizDettaglioCertificati(key).AzzeraTotCrediti()
                                dizDettaglioCertificatiObbligatori(key).IncrTotCrediti(dizDettaglioCertificatiEvParticolari(key).totCrediti)
                                dizDettaglioCertificatiEvParticolari(key).AzzeraTotCrediti()
                                If chiaveGEM = 1 Then
                                    If key = 3 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 15) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(15)
                                        End If
                                    ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 5) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(5)
                                        End If
                                    ElseIf key = 13 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 10) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(10)
                                        End If
                                    Else
                                        If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                                            If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                                                dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                                            End If
                                        End If
                                    End If
                                Else
                                    If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                                        End If
                                    End If
                                End If
                                dizDettaglioCertificatiDaConfrontareConMax(key).IncrTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).totCrediti)
                                dizDettaglioCertificatiPreComputazioneMax(key).AzzeraTotCrediti()
                            Next
                            annoPrecedente = CType(riga("DataEvento"), DateTime).Year
                            'se e' cambiato il periodo vincolo verifico che il chiavegem sia lo stesso o meno
                            If diAnni_Periodi_Gem(annoPrecedente) <> chiaveGEM Then
                                For Each key As Integer In dizDettaglioCertificatiDaConfrontareConMax.Keys
                                    If chiaveGEM = 1 Then
                                        If key = 101 Then
                                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 15) Then
                                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(15)
                                            End If
                                        ElseIf key = 103 Then
                                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 30) Then
                                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(30)
                                            End If
                                        Else
                                            If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                                                If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                                                    dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                                                End If
                                            End If
                                        End If
                                    Else
                                        If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                                            End If
                                        End If
                                    End If
                                    dizDettaglioCertificatiVerificati(key).IncrTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti)
                                    dizDettaglioCertificatiDaConfrontareConMax(key).AzzeraTotCrediti()
                                Next
                                chiaveGEM = diAnni_Periodi_Gem(annoPrecedente)
                            End If
                        End If

                        'qualunque sia stato il tipo di evento partcolare che non e' formazione avanzata o ECM ho gia chiuso lanno allora fermo la insione e riinizio
                        If CType(riga("IDEvFormParticolare"), Integer) <> 100 And CType(riga("IDEvFormParticolare"), Integer) <> 101 Then

                            ' Detail rows are made only for categories other than 100 and 101,
                            ' after any close triggered by this row.
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.DataEvento = CType(riga("DataEvento"), DateTime)
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CType(riga("IDEvFormParticolare"), Integer))

                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.IDTipoEventoParticolare = CType(riga("IDEvFormParticolare"), Integer)
                            ' The description starts with the edition title, and each non-empty
                            ' field is appended as " -  Label: value". Null fields become empty
                            ' through NullToString and add nothing. Example: title T, city C and
                            ' every other field empty gives "T -  Città: C". With an empty title,
                            ' the text begins with the separator of the first filled field.
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.Descrizione = IIf(Not (Utils.NullToString(riga("TitoloEdizione"), "")).Equals(""), Utils.NullToString(riga("TitoloEdizione"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartCitta"), "")).Equals(""), " -  Città: " & Utils.NullToString(riga("AttPartCitta"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartSedeUnivIstTecnico"), "")).Equals(""), " -  Sede Universitaria/Istituto Tecnico: " & Utils.NullToString(riga("AttPartSedeUnivIstTecnico"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartCorsoUniversitario"), "")).Equals(""), " -  Corso Universitario: " & Utils.NullToString(riga("AttPartCorsoUniversitario"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartTipoIncaricoContratto"), "")).Equals(""), " -  Tipo Incarico/Contratto: " & Utils.NullToString(riga("AttPartTipoIncaricoContratto"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartEsameSostenuto"), "")).Equals(""), " -  Esame Sostenuto: " & Utils.NullToString(riga("AttPartEsameSostenuto"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartCFUConseguiti"), "")).Equals(""), " -  CFU Conseguiti: " & Utils.NullToString(riga("AttPartCFUConseguiti"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartCommissioneOrganismo"), "")).Equals(""), " -  Commissione/Organismo: " & Utils.NullToString(riga("AttPartCommissioneOrganismo"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartDataRiunione"), "")).Equals(""), " -  Data Riunione: " & Utils.NullToString(riga("AttPartDataRiunione"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartNomeRivista"), "")).Equals(""), " -  Nome Rivista: " & Utils.NullToString(riga("AttPartNomeRivista"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartTitoloPubblicazione"), "")).Equals(""), " -  Titolo Pubblicazione: " & Utils.NullToString(riga("AttPartTitoloPubblicazione"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartNomeCuratore"), "")).Equals(""), " -  Nome Curatore: " & Utils.NullToString(riga("AttPartNomeCuratore"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartEditore"), "")).Equals(""), " -  Editore: " & Utils.NullToString(riga("AttPartEditore"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartAnnoPubblicazione"), "")).Equals(""), " -  Anno Pubblicazione: " & Utils.NullToString(riga("AttPartAnnoPubblicazione"), ""), "").ToString &
                              IIf(Not (Utils.NullToString(riga("AttPartNumCart1500Battute"), "")).Equals(""), " -  Numero Cartelle da 1500 Battute: " & Utils.NullToString(riga("AttPartNumCart1500Battute"), ""), "").ToString
                            ' NumCrediti is in tenths, so a stored 30 is listed as 3 credits.
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.Crediti = CType(riga("NumCrediti"), Double) / 10
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.flgCreditiObbligatori = CType(riga("flgCreditiSpecifici"), Boolean)
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.codTipoAbilitazione = riga("codTipoAbilitazione").ToString

                            ' Zero totals and flgTotali False mark an event row, in the same way
                            ' as in the certified variant.
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TotCreditiTotali = 0
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TotCreditiComputabili = 0
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TotCreditiObbligatori = 0
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.flgTotali = False
                            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC)
                            DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.CleanData()

                        End If

                        ' Accumulation covers every category, 100 and 101 included. Exempted years
                        ' count only in the overall totals, and specific credits also count as
                        ' obligatory.
                        dizDettaglioCertificati(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                        If Not (cComputeCredits.IsPersonExemptedForYear(CType(riga("DataEvento"), DateTime).Year)) Then
                            dizDettaglioCertificatiPreComputazioneMax(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                        End If
                        If CType(riga("flgCreditiSpecifici"), Boolean) Then
                            dizDettaglioCertificatiEvParticolari(CType(riga("IDEvFormParticolare"), Integer)).IncrTotCrediti((CType(riga("NumCrediti"), Double) / 10))
                        End If
                    End If
                End If
            Next

            ' Closes the final year, since the loop only closes a year when a later self-certified
            ' year appears.
            For Each key As Integer In dizDettaglioCertificati.Keys
                dizTotaliIemeParticolari(key).IncrTotCrediti(dizDettaglioCertificati(key).totCrediti)
                dizDettaglioCertificati(key).AzzeraTotCrediti()
                dizDettaglioCertificatiObbligatori(key).IncrTotCrediti(dizDettaglioCertificatiEvParticolari(key).totCrediti)
                dizDettaglioCertificatiEvParticolari(key).AzzeraTotCrediti()
                If chiaveGEM = 1 Then
                    If key = 3 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 15) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(15)
                        End If
                    ElseIf key = 5 Or key = 6 Or key = 7 Or key = 10 Or key = 11 Or key = 12 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 5) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(5)
                        End If
                    ElseIf key = 13 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > 10) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(10)
                        End If
                    Else
                        If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                            If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                                dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                            End If
                        End If
                    End If
                Else
                    If dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti > 0 Then
                        If (dizDettaglioCertificatiPreComputazioneMax(key).totCrediti > dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti) Then
                            dizDettaglioCertificatiPreComputazioneMax(key).AssegnaTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).maxCrediti)
                        End If
                    End If
                End If
                dizDettaglioCertificatiDaConfrontareConMax(key).IncrTotCrediti(dizDettaglioCertificatiPreComputazioneMax(key).totCrediti)
                dizDettaglioCertificatiPreComputazioneMax(key).AzzeraTotCrediti()
            Next
            ' Closes the final group with the group ID of the last year, applying the group-1
            ' ceilings for keys 101 and 103 or maxCrediti otherwise.
            For Each key As Integer In dizDettaglioCertificatiDaConfrontareConMax.Keys
                If chiaveGEM = 1 Then
                    If key = 101 Then
                        If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 15) Then
                            dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(15)
                        End If
                    ElseIf key = 103 Then
                        If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > 30) Then
                            dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(30)
                        End If
                    Else
                        If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                            If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                                dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                            End If
                        End If
                    End If
                Else
                    If dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti > 0 Then
                        If (dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti > dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti) Then
                            dizDettaglioCertificatiDaConfrontareConMax(key).AssegnaTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).maxCrediti)
                        End If
                    End If
                End If
                dizDettaglioCertificatiVerificati(key).IncrTotCrediti(dizDettaglioCertificatiDaConfrontareConMax(key).totCrediti)
                dizDettaglioCertificatiDaConfrontareConMax(key).AzzeraTotCrediti()
            Next

            'START!!!
            For Each key As Integer In dizDettaglioCertificatiVerificati.Keys
                'qua ho aggiunto eventi parcticolari inseriti e non in gem, tranne formazione ECM e formazione avanzata, se questi hanno valore allora devono stare 
                'sicuramente tra i totali
                If (dizTotaliIemeParticolari(key).totCrediti > 0 Or dizDettaglioCertificatiVerificati(key).totCrediti > 0 Or dizDettaglioCertificatiObbligatori(key).totCrediti > 0) Then
                    ' Summary rows are added after all event rows, one for each category with any
                    ' non-zero figure, flagged with flgTotali True.
                    DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.CleanData()
                    DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.IDTipoEventoParticolare = key
                    DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(key)
                    DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TotCreditiTotali = dizTotaliIemeParticolari(key).totCrediti
                    DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TotCreditiComputabili = dizDettaglioCertificatiVerificati(key).totCrediti
                    DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.TotCreditiObbligatori = dizDettaglioCertificatiObbligatori(key).totCrediti
                    DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC.flgTotali = True
                    ' Keys 100 and 101 are left out of the collection, although their credits were
                    ' included in the capping above.
                    If key <> 100 And key <> 101 Then
                        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DatiRigaDettaglioCreditiAutocertificatiEvParticolariEC)
                    End If
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists each cancelled credit record as its own detail row, in table order, with no grouping
    ''' by year and no ceilings.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAnnullatiInternal()
        Try

            p_DatiEcDettaglioCreditiAnnullati = Nothing
            p_DatiEcDettaglioCreditiAnnullati = New Collection
            Dim DatiRigaDettaglioCreditiAnnullatiEC As modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct
            DatiRigaDettaglioCreditiAnnullatiEC = Nothing
            DatiRigaDettaglioCreditiAnnullatiEC.CleanData()
            For Each riga As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' The same filter as the other scans, but with flgAnnullato required to be true.
                ' Disabled rows stay excluded, and any non-null NumCrediti is accepted.
                If Not IsDBNull(riga("DataEvento")) And
                    (Not IsDBNull(riga("flgAnnullato")) AndAlso CBool(riga("flgAnnullato"))) And
                    (Not IsDBNull(riga("flgDisabilitato")) AndAlso Not CBool(riga("flgDisabilitato"))) And
                    Not IsDBNull(riga("NumCrediti")) And
                    Not IsDBNull(riga("DataApprovazione")) Then
                    DatiRigaDettaglioCreditiAnnullatiEC.DataEvento = CType(riga("DataEvento"), DateTime)
                    DatiRigaDettaglioCreditiAnnullatiEC.TipoEvento = Utils.NullToString(riga("TipoEdizione"), "")
                    DatiRigaDettaglioCreditiAnnullatiEC.TipoAnnullamento = Utils.NullToString(riga("NomeAnnullamento"), "")
                    DatiRigaDettaglioCreditiAnnullatiEC.Descrizione = Utils.NullToString(riga("TitoloEdizione"), "")
                    ' NumCrediti is in tenths, so a stored 40 is listed as 4 credits.
                    DatiRigaDettaglioCreditiAnnullatiEC.Crediti = CType(riga("NumCrediti"), Double) / 10
                    DatiRigaDettaglioCreditiAnnullatiEC.flgCreditiObbligatori = CType(riga("flgCreditiSpecifici"), Boolean)
                    p_DatiEcDettaglioCreditiAnnullati.Add(DatiRigaDettaglioCreditiAnnullatiEC)
                    ' Cleaning after each Add keeps text fields from one cancelled record out of
                    ' the next.
                    DatiRigaDettaglioCreditiAnnullatiEC.CleanData()
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one exemption row for each calendar year from the engine's dateFrom year to its
    ''' dateTo year, inclusive. Example: a range from 2020 to 2022 gives rows keyed "2020", "2021"
    ''' and "2022". If the end year is before the start year, the loop does not run and the
    ''' collection stays empty.
    ''' </summary>
    Protected Overrides Sub ConteggiEsenzioniInternal()
        Try
            p_DatiEsenzioni = Nothing
            p_DatiEsenzioni = New Collection
            Dim i As Integer
            Dim datiEsenzioniEC As modDataStructures.DatiEcEsenzioniStruct
            datiEsenzioniEC = Nothing
            datiEsenzioniEC.CleanData()
            Dim nameException As String

            For i = cComputeCredits.dateFrom.Year To cComputeCredits.dateTo.Year
                ' The name is reset before each call, so the description comes only from this
                ' year's lookup.
                nameException = Nothing
                datiEsenzioniEC.Periodo = i.ToString
                ' GetCreditiEsentatiPerAnno supplies the general exempted credits, and
                ' GetCreditiEsentatiPerAnnoSpecifici supplies the specific exempted credits for
                ' the same year.
                datiEsenzioniEC.CreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(i, nameException)
                datiEsenzioniEC.CreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(i)
                datiEsenzioniEC.Descrizione = nameException
                ' Each entry is keyed by its year text. The loop visits each year once, so the
                ' keys never collide.
                p_DatiEsenzioni.Add(datiEsenzioniEC, datiEsenzioniEC.Periodo)
                datiEsenzioniEC.CleanData()
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
