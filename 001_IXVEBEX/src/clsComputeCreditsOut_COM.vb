' Turns one person's approved credit rows into the sections of a credit statement and stores them
' in a temporary output database. The constructor builds a calculator, cComputeCredits, that
' matches the order type, loads its master credits and prepares the output DataSet.
' ComputeCreditsInternal then reads cComputeCredits.TabellaAccrediti and TabellaAccreditiMaster
' and rebuilds one Collection of section structs per section. FillAllDataDTableInternal copies
' those collections into dsReportOut tables, stamping each row with the statement and the person,
' and FlushAllDataDTableInternal writes every table back through its adapter. The overloads that
' take an ECSection Hashtable run only the sections whose key maps to True, but person data and
' whole-period totals are always filled. Stored credits are in tenths and are divided by 10, and
' each particular event type is capped per year by GetLimiteCreditiEvFormParticolari.
Option Compare Text

Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' Specialisation of clsComputeCreditsOut that adds a master-credits detail section on top of the
''' sections kept in the base class, with its own collection, adapter and output table, and
''' overrides the Internal hooks of the base. Every section builder reads the rows held by
''' cComputeCredits, so that object must be created and loaded first, and the constructor does this.
''' </summary>
Public Class clsComputeCreditsOut_COM
    Inherits clsComputeCreditsOut

#Region "Variabili private della classe"
    ''' <summary>
    ''' Adapter bound to the DatiEcDettaglioCreditiMaster table of the temporary database. Its
    ''' schema is loaded in the constructor, and it is used only to push the added rows in
    ''' FlushAllDataDTableInternal.
    ''' </summary>
    Private daReportOutDatiEcDettaglioCreditiMaster As OleDbDataAdapter
#End Region

#Region "Proprietà pubbliche della classe"
    ''' <summary>
    ''' Collection of master-credit detail structs, rebuilt by DettaglioCreditiMaster and read by
    ''' FillDettaglioCreditiMasterDataDTable. Each rebuild assigns a new Collection instance, so a
    ''' reference taken through the property before a recompute keeps the old items.
    ''' </summary>
    Protected p_DatiEcDettaglioCreditiMaster As Collection
    Public ReadOnly Property DatiEcDettaglioCreditiMaster() As Collection
        Get
            Return p_DatiEcDettaglioCreditiMaster
        End Get
    End Property


    Protected p_DatiEcDettaglioCreditiGradRevCont As Collection
    Public ReadOnly Property DatiEcDettaglioCreditiGradRevCont() As Collection
        Get
            Return p_DatiEcDettaglioCreditiGradRevCont
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds the calculator and the output plumbing in a fixed order. The connections and cache
    ''' are stored first, then cComputeCredits is created by the singleton creator, then the
    ''' year-group constraint ID is set and LoadCreditsMaster runs. Only after that are the empty
    ''' collections and the output DataSet prepared. askingForm, the cache and IDRegolamento are
    ''' optional and are passed to the creator unchanged; IDRegolamento defaults to 0.
    ''' </summary>
    Sub New(ByVal conn As OleDbConnection, ByVal connTempDB As OleDbConnection, ByVal IDPersona As Integer, ByVal dateStart As Date, ByVal dateStop As Date, ByVal pIDVincoloGruppoAnni As Integer, Optional askingForm As Form = Nothing, Optional ByVal parCacheCreditsData As clsCreditsCache = Nothing, Optional ByVal parIDRegolamento As Integer = 0)
        Me.connection = conn
        p_connTempDB = connTempDB

        Me.cacheCredits = parCacheCreditsData
        Me.IDRegolamento = parIDRegolamento

        ' The concrete calculator is chosen from the order type code that
        ' FpcConfig.GetCodTipoOrdine returns for this connection. Every section method below reads
        ' its tables through this object.
        cComputeCredits = clsComputeCreditsCreator.Instance.
            CreateComputeCredits(FpcConfig.GetCodTipoOrdine(conn, False, Nothing), conn, IDPersona, dateStart, dateStop, askingForm, cacheCredits, IDRegolamento)

        ' Set before LoadCreditsMaster runs. FillVerificheInternal later reads this same ID back
        ' from cComputeCredits to build its period list, so the loaded data and the verification
        ' rows both refer to one constraint group.
        cComputeCredits.IDVingoloGruppoAnni = pIDVincoloGruppoAnni
        cComputeCredits.LoadCreditsMaster()

        'inizializzo le variabili di collezione
        p_DatiEcConteggiAnnuali = New Collection
        ' The section collections start empty rather than Nothing. A section whose builder is
        ' skipped by the ECSection filter therefore enumerates as zero items instead of failing,
        ' and each builder replaces its collection again when it runs.
        p_DatiEcConteggiListaRiassuntiva = New Collection
        p_DatiEcDettaglioCreditiAnnullati = New Collection
        p_DatiEcDettaglioCreditiAutocertificati = New Collection
        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiCertificati = New Collection
        p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection
        p_DatiEcDettaglioCreditiMaster = New Collection
        p_DatiEsenzioni = New Collection

        'inizializzo i dataset per i dati in output
        InitSystemDataManagement()

        'Inizializzo nel dataset di uscita l'adattatore  e il datatable per il DatiEcDettaglioCreditiMaster  per tenere memoria dell'ID usato per questa persona
        daReportOutDatiEcDettaglioCreditiMaster = New OleDbDataAdapter
        ' The condition (1=0) matches no row, so only the column schema of
        ' DatiEcDettaglioCreditiMaster is loaded into dsReportOut. The table starts empty and
        ' later holds only the rows this instance adds for the current person.
        DataUtils.LoadSchema(Me.connTempDB, dsReportOut, "DatiEcDettaglioCreditiMaster", daReportOutDatiEcDettaglioCreditiMaster, _
                        "SELECT DatiEcDettaglioCreditiMaster.* FROM DatiEcDettaglioCreditiMaster WHERE (1=0)", False, CommandType.Text)
        ' Configures the adapter so that FlushAllDataDTableInternal can write the added master
        ' rows back through Update.
        DataUtils.SetUpStandardCommandBuilder(daReportOutDatiEcDettaglioCreditiMaster, True, False)

        'inizializzo la variabili di continuazione dell'elaborazione
        p_ContinueToOuting = True

    End Sub

    ''' <summary>
    ''' Copies every struct in p_DatiEcDettaglioCreditiMaster into a new row of the
    ''' DatiEcDettaglioCreditiMaster output table, stamping each row with the report IDEC and
    ''' cComputeCredits.IDPersonaReport. Rows are only added to dsReportOut, and nothing reaches the
    ''' database until FlushAllDataDTableInternal runs. Unlike the other methods here, an exception
    ''' is logged through ErrorLog and not rethrown. Rows added before the failure stay in the
    ''' table, and the caller carries on.
    ''' </summary>
    Public Sub FillDettaglioCreditiMasterDataDTable()
        Dim nRow As DataRow
        Dim DatiEcDettaglioCreditiMaster As modDataStructures.DatiEcDettaglioCreditiMasterStruct
        Dim i As Integer

        Try
            i = 0

            'salvo il vettore delle strutture secondo il foramto della tabella
            For Each obj In p_DatiEcDettaglioCreditiMaster
                ' Items are stored as Object in the Collection, so each one is cast back to the
                ' master struct before its fields are read. Detail items carry flgTotali False and
                ' zero totals, while the closing totals item carries only the Tot fields.
                DatiEcDettaglioCreditiMaster = CType(obj, modDataStructures.DatiEcDettaglioCreditiMasterStruct)
                nRow = dsReportOut.Tables("DatiEcDettaglioCreditiMaster").NewRow
                nRow("IDEC") = IDEC
                nRow("IDPersona") = cComputeCredits.IDPersonaReport
                nRow("DataEvento") = DatiEcDettaglioCreditiMaster.DataEvento
                nRow("TipoEvento") = DatiEcDettaglioCreditiMaster.TipoEvento
                nRow("Descrizione") = DatiEcDettaglioCreditiMaster.Descrizione
                nRow("Crediti") = DatiEcDettaglioCreditiMaster.Crediti
                nRow("flgCreditiObbligatori") = DatiEcDettaglioCreditiMaster.flgCreditiObbligatori
                nRow("TotCreditiTotali") = DatiEcDettaglioCreditiMaster.TotCreditiTotali
                nRow("TotCreditiComputabili") = DatiEcDettaglioCreditiMaster.TotCreditiComputabili
                nRow("TotCreditiObbligatori") = DatiEcDettaglioCreditiMaster.TotCreditiObbligatori
                nRow("flgTotali") = DatiEcDettaglioCreditiMaster.flgTotali

                dsReportOut.Tables("DatiEcDettaglioCreditiMaster").Rows.Add(nRow)
                i = i + 1
                nRow = Nothing
            Next

        Catch ex As System.Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

#Region "Metodi protected"

    ''' <summary>
    ''' Full run. ConteggioComplessivoPeriodo on the calculator comes first, and then each section
    ''' rebuilds its own collection from cComputeCredits.TabellaAccrediti. FillVerificheInternal
    ''' later reads cComputeCredits.DatiVerifiche, so ConteggiVerifiche is called here before any
    ''' fill step. DettaglioCreditiMaster runs last and reads TabellaAccreditiMaster instead of
    ''' TabellaAccrediti.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal()
        Try
            '****** Calcolo il totale dei crediti certificati  ix tutto il periodo 
            cComputeCredits.ConteggioComplessivoPeriodo()

            '*****  Calcolo il conteggio complessivo dei crediti per ogni anno coinvolto *********
            ConteggiAnnuali()

            'elaborazione conteggi annuali termineata
            '***** Calcolo il Conteggio Riassuntivo  annuale e complessivo dei crediti *****
            '*****  Sommatoria dei crediti ottenuti per ogni specifica tipologia e per ogni anno  ********
            ConteggiListaRiassuntiva()

            '****** Stampo il dettaglio crediti ottenuti ******
            '********  Scarto i crediti annullati o disabilitati o non approvati  *************
            'Elenco degli eventi da cui provengono i crediti certificati
            DettaglioCreditiCertificati()

            'elaborazione eventi lista Riassuntiva termianat 
            'Dettaglio dei crediti certificatiPag. 4-5
            DettaglioCreditiCeritifcatiEvParticolari()

            '***** Pag. 5-6 **********
            'distinto print
            DettaglioCreditiAutocertificati()


            '*****  Pag. 6 **********
            DettaglioCreditiAutocertificatiEvParticolari()

            '***** Elenco eventi annullati o disabilitati
            DettaglioCreditiAnnullati()

            '****** Esenzioni del dott
            ConteggiEsenzioni()

            '*********** Pagina delle verifiche ***********************************************************
            cComputeCredits.ConteggiVerifiche(-1)

            DettaglioCreditiMaster()
        Catch ex As Exception
            ' The exception is rethrown with its original stack and nothing is rolled back.
            ' Collections rebuilt before the failing section keep their new contents.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Selective run driven by ECSection, where each section executes only when its key maps to
    ''' True. A missing key yields Nothing from the Hashtable, and CType turns that into False, so
    ''' absent sections are skipped; a value that cannot convert to Boolean throws. The whole-period
    ''' count always runs. The order differs from the full overload: the summary list comes before
    ''' the annual counts, and the verifications come before the detail lists.
    ''' </summary>
    Protected Overrides Sub ComputeCreditsInternal(ByVal ECSection As Hashtable)
        Try
            '****** Calcolo il totale dei crediti certificati  ix tutto il periodo 
            cComputeCredits.ConteggioComplessivoPeriodo()

            '*****  Calcolo il conteggio complessivo dei crediti per ogni anno coinvolto *********
            If CType(ECSection("DatiEcConteggiListaRiassuntiva"), Boolean) = True Then
                ConteggiListaRiassuntiva()
            End If
            If CType(ECSection("DatiEcConteggiAnnuali"), Boolean) = True Then
                ConteggiAnnuali()
            End If
            If CType(ECSection("DatiEcEsenzioni"), Boolean) = True Then
                ConteggiEsenzioni()
            End If
            ' ConteggiVerifiche is requested with -1, as in the full run. The matching fill step
            ' is gated by the same DatiEcVerifiche key in FillAllDataDTableInternal.
            If CType(ECSection("DatiEcVerifiche"), Boolean) = True Then
                cComputeCredits.ConteggiVerifiche(-1)
            End If

            '****** Stampo il dettaglio crediti ottenuti ******
            '********  Scarto i crediti annullati o disabilitati o non approvati  *************
            'Elenco degli eventi da cui provengono i crediti certificati
            If CType(ECSection("DatiEcDettaglioCreditiCertificati"), Boolean) = True Then
                DettaglioCreditiCertificati()
            End If

            'Dettaglio dei crediti certificatiPag. 4-5
            If CType(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari"), Boolean) = True Then
                DettaglioCreditiCeritifcatiEvParticolari()
            End If

            '***** Pag. 5-6 **********
            'distinto print
            If CType(ECSection("DatiEcDettaglioCreditiAutocertificati"), Boolean) = True Then
                DettaglioCreditiAutocertificati()
            End If

            '*****  Pag. 6 **********
            If CType(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari"), Boolean) = True Then
                DettaglioCreditiAutocertificatiEvParticolari()
            End If

            ' The master section has its own key, DatiEcDettaglioCreditiMaster, so it can be
            ' produced independently of the certified detail list.
            If CType(ECSection("DatiEcDettaglioCreditiMaster"), Boolean) = True Then
                DettaglioCreditiMaster()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiAnnullati"), Boolean) = True Then
                '***** Elenco eventi annullati o disabilitati
                DettaglioCreditiAnnullati()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies every section collection into its dsReportOut table in a fixed order, starting with
    ''' person data and the whole-period totals. FillDettaglioCreditiMasterDataDTable is this
    ''' class's own addition and comes last. The rows stay in memory until
    ''' FlushAllDataDTableInternal writes them.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal()
        Try
            FillPersonDataDTable()

            FillConteggioComplessivoPeriodoDataDtable()

            FillConteggiAnnualiDataDTable()

            FillConteggiListaRiassuntivaDataDTable()

            'Dettaglio dei crediti certificatiPag. 4-5
            FillDettaglioCreditiCertificatiDataDTable()

            'Dettagli Eventi "particolari"
            FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()

            'Crediti autocertificati
            FillDettaglioCreditiAutocertificatiDataDTable()

            FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()

            'Elenco eventi annullati o disabilitati
            FillDettaglioCreditiAnnullatiDataDTable()

            'Esenzioni del dott
            FillConteggiEsenzioniDataDTable()

            'Calcolo delle verifiche
            FillVerifiche()

            FillDettaglioCreditiMasterDataDTable()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The same copy step, filtered by ECSection with the same keys as the selective
    ''' ComputeCreditsInternal. A section filled without having been computed finds only the empty
    ''' collection created in the constructor, or the result of an earlier run, so callers pass the
    ''' same Hashtable to both. Person data and the whole-period totals are always filled, whatever
    ''' the Hashtable holds.
    ''' </summary>
    Protected Overrides Sub FillAllDataDTableInternal(ByVal ECSection As Hashtable)
        Try
            'Personali sempre stampati
            FillPersonDataDTable()
            FillConteggioComplessivoPeriodoDataDtable()

            If CType(ECSection("DatiEcConteggiListaRiassuntiva"), Boolean) = True Then
                FillConteggiListaRiassuntivaDataDTable()
            End If
            If CType(ECSection("DatiEcConteggiAnnuali"), Boolean) = True Then
                FillConteggiAnnualiDataDTable()
            End If
            If CType(ECSection("DatiEcEsenzioni"), Boolean) = True Then
                FillConteggiEsenzioniDataDTable()
            End If
            If CType(ECSection("DatiEcVerifiche"), Boolean) = True Then
                FillVerifiche()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiCertificati"), Boolean) = True Then
                'Dettaglio dei crediti certificatiPag. 4-5
                FillDettaglioCreditiCertificatiDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiCertificatiEvParticolari"), Boolean) = True Then
                'Dettagli Eventi "particolari"
                FillDettaglioCreditiCeritifcatiEvParticolariDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiAutocertificati"), Boolean) = True Then
                'Crediti autocertificati
                FillDettaglioCreditiAutocertificatiDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiAutocertificatiEvParticolari"), Boolean) = True Then
                FillDettaglioCreditiAutocertificatiEvParticolariDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiMaster"), Boolean) = True Then
                FillDettaglioCreditiMasterDataDTable()
            End If

            If CType(ECSection("DatiEcDettaglioCreditiAnnullati"), Boolean) = True Then
                'Elenco eventi annullati o disabilitati
                FillDettaglioCreditiAnnullatiDataDTable()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one DatiEcVerifiche row for each single year of the constraint group, then one
    ''' closing row for the whole group. Values come from cComputeCredits.DatiVerifiche, looked up
    ''' by the year as text or by the group's Descrizione. When a key is missing, the row is still
    ''' written with the values of the cleared struct. Example: a group of three single years
    ''' produces three year rows plus one group row.
    ''' </summary>
    Protected Overrides Sub FillVerificheInternal()
        Dim objRow As DataRow
        Dim DatiEcVerifiche As New modDataStructures.DatiEcVerificheStruct
        Dim vincoliPeriodo As clsVincoliGruppoPeriodi

        Try

            ' A new clsVincoliGruppoPeriodi is built on every call, from the main connection and
            ' the group ID set in the constructor.
            vincoliPeriodo = New clsVincoliGruppoPeriodi(connection, cComputeCredits.IDVingoloGruppoAnni)

            ' Only the single-year constraints of the group are listed in this loop; the group as
            ' a whole gets its own row after the loop.
            For Each objPeriod As clsVincoliPeriodo In vincoliPeriodo.vincoliSingoloAnno

                ' Cleared before each lookup, so a year with no entry in DatiVerifiche does not
                ' inherit the previous year's values.
                DatiEcVerifiche.CleanData()
                ' DatiVerifiche is keyed by text: single years by Anno.ToString and the whole
                ' group by vincoliPeriodo.Descrizione. The keys written by the calculator must use
                ' the same formatting for a row to find its values.
                If cComputeCredits.DatiVerifiche.ContainsKey(objPeriod.Anno.ToString) = True Then
                    DatiEcVerifiche = CType(cComputeCredits.DatiVerifiche(objPeriod.Anno.ToString), modDataStructures.DatiEcVerificheStruct)
                End If

                ' Each row is stamped with the report IDEC and the person's report ID, so the rows
                ' of different statements can share one output table.
                objRow = dsReportOut.Tables("DatiEcVerifiche").NewRow
                objRow("IDEC") = IDEC
                objRow("IDPersona") = cComputeCredits.IDPersonaReport
                objRow("Periodo") = objPeriod.Anno.ToString
                objRow("DescEsentato") = DatiEcVerifiche.DescEsentato
                objRow("ConteggioCreditiTotali") = DatiEcVerifiche.ConteggioCreditiTotali
                objRow("ConteggioCreditiComputabili") = DatiEcVerifiche.ConteggioCreditiComputabili
                objRow("ConteggioCreditiCertificati") = DatiEcVerifiche.ConteggioCreditiCertificati
                objRow("ConteggioCreditiAutocertificati") = DatiEcVerifiche.ConteggioCreditiAutocertificati
                objRow("ConteggioCreditiObbligatori") = DatiEcVerifiche.ConteggioCreditiObbligatori
                objRow("ConteggioCreditiEsentati") = DatiEcVerifiche.ConteggioCreditiEsentati
                objRow("flgCreditiComputabiliOk") = DatiEcVerifiche.flgCreditiComputabiliOk
                objRow("flgCreditiObbligatoriOk") = DatiEcVerifiche.flgCreditiObbligatoriOk
                objRow("flgPeriodoOk") = DatiEcVerifiche.flgPeriodoOk
                objRow("flgVerificaComplessivaOk") = DatiEcVerifiche.flgVerificaComplessivaOk

                dsReportOut.Tables("DatiEcVerifiche").Rows.Add(objRow)
                objRow = Nothing

            Next

            'Inserisco il riferimento al verbale
            DatiEcVerifiche.CleanData()
            ' The group row uses the group description both as the lookup key and as the Periodo
            ' value. The Periodo column therefore holds year strings followed by one descriptive
            ' period.
            If cComputeCredits.DatiVerifiche.ContainsKey(vincoliPeriodo.Descrizione) = True Then
                DatiEcVerifiche = CType(cComputeCredits.DatiVerifiche(vincoliPeriodo.Descrizione), modDataStructures.DatiEcVerificheStruct)
            End If

            objRow = dsReportOut.Tables("DatiEcVerifiche").NewRow
            objRow("IDEC") = IDEC
            objRow("IDPersona") = cComputeCredits.IDPersonaReport
            objRow("Periodo") = vincoliPeriodo.Descrizione
            objRow("DescEsentato") = DatiEcVerifiche.DescEsentato
            objRow("ConteggioCreditiTotali") = DatiEcVerifiche.ConteggioCreditiTotali
            objRow("ConteggioCreditiComputabili") = DatiEcVerifiche.ConteggioCreditiComputabili
            objRow("ConteggioCreditiCertificati") = DatiEcVerifiche.ConteggioCreditiCertificati
            objRow("ConteggioCreditiAutocertificati") = DatiEcVerifiche.ConteggioCreditiAutocertificati
            objRow("ConteggioCreditiObbligatori") = DatiEcVerifiche.ConteggioCreditiObbligatori
            objRow("ConteggioCreditiEsentati") = DatiEcVerifiche.ConteggioCreditiEsentati
            objRow("flgCreditiComputabiliOk") = DatiEcVerifiche.flgCreditiComputabiliOk
            objRow("flgCreditiObbligatoriOk") = DatiEcVerifiche.flgCreditiObbligatoriOk
            objRow("flgPeriodoOk") = DatiEcVerifiche.flgPeriodoOk
            objRow("flgVerificaComplessivaOk") = DatiEcVerifiche.flgVerificaComplessivaOk

            dsReportOut.Tables("DatiEcVerifiche").Rows.Add(objRow)
            objRow = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Pushes every output table to the temporary database, one adapter per table, with the master
    ''' table last. Each Update sends only the rows added or changed in dsReportOut. If one Update
    ''' fails, the earlier tables are already written, the later ones stay pending, and the
    ''' exception is rethrown.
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

            daReportOutDatiEcDettaglioCreditiMaster.Update(dsReportOut, "DatiEcDettaglioCreditiMaster")

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Metodi protected per la creazione di processi asincroni (stampa su file di Word o inserimento in coda di stampa)"

    ''' <summary>
    ''' Creates the ProcessiEC row for a print job only when IDProcess is -1; any other value is
    ''' taken as an existing process and reused. The new row is written at once through
    ''' daReportOutProcessiEC. In both cases p_IDOutputProcess ends up holding the process ID, and
    ''' the ByRef parameter returns it so later calls in the same job can pass it in and skip
    ''' creation.
    ''' </summary>
    Protected Overrides Sub CreateProcessForPrintInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer)
        Try
            If IDProcess = -1 Then
                Dim objNewRow As DataRow
                objNewRow = dsReportOut.Tables("ProcessiEC").NewRow
                objNewRow("Descrizione") = description
                objNewRow("TipoProcesso") = processType
                objNewRow("flgTerminato") = False
                objNewRow("DataIns") = System.DateTime.Now
                objNewRow("ECperiodoDataDa") = cComputeCredits.dateFrom
                objNewRow("ECperiodoDataA") = cComputeCredits.dateTo
                ' Double quotes in the municipality name are doubled, so A "B" becomes A ""B"",
                ' and the order title gets the same treatment. The footer is the name, a comma and
                ' a space, then today's date: day without leading zero, full month name in the
                ' current culture, and four-digit year.
                objNewRow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & _
                                                            Now.ToString("d MMMM yyyy")
                objNewRow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                objNewRow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                dsReportOut.Tables("ProcessiEC").Rows.Add(objNewRow)
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")
                ' The new ID is read only after Update has sent the row to the database.
                ' GetPrintProcessID supplies it, and the ByRef parameter carries it back to the
                ' caller.
                IDProcess = GetPrintProcessID()
                objNewRow = Nothing
            End If
            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same creation logic as CreateProcessForPrintInternal, with two extra columns for the
    ''' publication period. When the caller omits them, the defaults -1 and Nothing are written as
    ''' they are. The ID is returned ByRef and stored in p_IDOutputProcess in the same way.
    ''' </summary>
    Protected Overrides Sub CreateProcessForExportToWebInternal(ByVal description As String, ByVal processType As Integer, ByRef IDProcess As Integer, Optional ByVal IDPeriodoPubblicazione As Integer = -1, Optional ByVal NomePeriodoPubblicazione As String = Nothing)

        Try
            If IDProcess = -1 Then
                Dim objNewRow As DataRow
                objNewRow = dsReportOut.Tables("ProcessiEC").NewRow
                objNewRow("Descrizione") = description
                objNewRow("TipoProcesso") = processType
                objNewRow("flgTerminato") = False
                objNewRow("DataIns") = System.DateTime.Now
                objNewRow("ECperiodoDataDa") = cComputeCredits.dateFrom
                objNewRow("ECperiodoDataA") = cComputeCredits.dateTo
                objNewRow("ECluogoEdataPerPieDiPagina") = FpcConfig.GetComuneCliente(connection, False, Nothing).Replace("""", """""") & ", " & _
                                                            Now.ToString("d MMMM yyyy")
                objNewRow("ECtitoloOrdineConArticolo") = GetECtitoloOrdineConArticolo()
                objNewRow("ECtitoloOrdinePerIntestazione") = FpcConfig.GetTitoloOrdine(connection, False, Nothing).Replace("""", """""")
                objNewRow("ECIDPeriodoPubblicazione") = IDPeriodoPubblicazione
                objNewRow("ECNomePeriodoPubblicazione") = NomePeriodoPubblicazione
                dsReportOut.Tables("ProcessiEC").Rows.Add(objNewRow)
                daReportOutProcessiEC.Update(dsReportOut, "ProcessiEC")
                IDProcess = GetPrintProcessID()
                objNewRow = Nothing
            End If
            p_IDOutputProcess = IDProcess

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Metodi protected per la creazione delle collezioni per ciascun gruppo di totali"

    ''' <summary>
    ''' Builds one DatiEcConteggiAnnuali item per event year from cComputeCredits.TabellaAccrediti,
    ''' keyed in the collection by the year string. A row counts only if it has an event date,
    ''' credits and an approval date, and has flgAnnullato and flgDisabilitato both present and
    ''' False. Computable credits are the ordinary credits plus the particular-event credits capped
    ''' per type by GetLimiteCreditiEvFormParticolari. Both parts are counted only in years in which
    ''' the person is not exempted.
    ''' </summary>
    Protected Overrides Sub ConteggiAnnualiInternal()
        Dim anno As Integer    'anno da salvare nella tabella di output
        Dim creditiTmpComuniabili, evFormParticolariTot As Double    'credici molti temporanei in cui salvare dei crediti riferiti all'attribuzione 
        ' Indexed directly by IDEvFormParticolare. Dim a(n) gives indices 0 to n, so IDs 1 to
        ' numEvFormParticolari fit and index 0 stays unused, which is why every capping loop
        ' starts at 1. An ID above numEvFormParticolari raises IndexOutOfRangeException.
        Dim arrayCreditiEvFrmParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpTotCertREL As Double '' Concorsi a Borsa di Studio,
        Dim nKey As Integer
        Dim DatiEcConteggiAnnuali As modDataStructures.DatiEcConteggiAnnualiStruct

        Try
            'Azzero la collezione
            p_DatiEcConteggiAnnuali = Nothing
            p_DatiEcConteggiAnnuali = New Collection

            'inzializzo la macrostruttura
            DatiEcConteggiAnnuali = New modDataStructures.DatiEcConteggiAnnualiStruct
            DatiEcConteggiAnnuali.CleanData()

            anno = -1
            creditiTmpComuniabili = 0
            evFormParticolariTot = 0
            Array.Clear(arrayCreditiEvFrmParticolari, 0, arrayCreditiEvFrmParticolari.Length)
            creditiTmpTotCertREL = 0

            For Each objRow As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' The outer operator is And, not AndAlso, so every part is evaluated. Each flag
                ' cast therefore sits behind its own AndAlso null test, and a DBNull flag excludes
                ' the row instead of failing the cast.
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = False) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    IsDBNull(objRow!NumCrediti) = False And _
                       IsDBNull(objRow!DataApprovazione) = False Then

                    ' The first qualifying row fixes the starting year; -1 means no row has been
                    ' seen yet.
                    If anno = -1 Then
                        anno = CType(objRow!DataEvento, Date).Year
                    End If

                    ' A change of year closes the current year. Rows must arrive grouped by year:
                    ' the collection key is the year, so if a year reappears after another year,
                    ' Add raises an error on the duplicate key.
                    If CType(objRow!DataEvento, Date).Year <> anno Then
                        '***** Questi crediti riguardano l'anno successivo *************
                        '****  Salvo dati relativi ai crdeiti certificati  ***************
                        'aggiungo i crediti relativi agli eventi "particolari"
                        For nKey = 1 To arrayCreditiEvFrmParticolari.Length - 1
                            ' Each type adds at most its limit. With a limit of 5 and 7.5 accrued,
                            ' 5 is added; with 3 accrued, 3 is added. The limit is fetched twice
                            ' per type, once for the comparison and once as the value.
                            evFormParticolariTot = evFormParticolariTot + _
                                CDbl(IIf(arrayCreditiEvFrmParticolari(nKey) > cComputeCredits.GetLimiteCreditiEvFormParticolari(nKey, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(nKey, -1), arrayCreditiEvFrmParticolari(nKey)))
                        Next

                        'sommo i crediti validi
                        DatiEcConteggiAnnuali.ConteggioCreditiComputabili = evFormParticolariTot + creditiTmpComuniabili

                        ' Exempted credits are looked up for the year being closed, not for the
                        ' year of the row that triggered the change.
                        DatiEcConteggiAnnuali.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(anno, Nothing)

                        'sommo il totale dei crediti certificati relativi ai concorsi di borsa di studio, speCCitecaCologici, speleo, e organizzativi locali
                        DatiEcConteggiAnnuali.ConteggioCreditiComREL = creditiTmpTotCertREL

                        ' Keyed by the year string, so the collection can be read by year; the key
                        ' must not repeat within one run.
                        p_DatiEcConteggiAnnuali.Add(DatiEcConteggiAnnuali, DatiEcConteggiAnnuali.Anno, , )

                        ' All per-year accumulators are reset before anno moves to the new row's
                        ' year, so nothing carries over between years.
                        DatiEcConteggiAnnuali.CleanData()
                        creditiTmpComuniabili = 0
                        evFormParticolariTot = 0
                        Array.Clear(arrayCreditiEvFrmParticolari, 0, arrayCreditiEvFrmParticolari.Length)
                        creditiTmpTotCertREL = 0
                        anno = CType(objRow!DataEvento, Date).Year
                    End If

                    ' Anno is set only while it is still empty, which happens on the first
                    ' qualifying row after the struct was cleaned.
                    If DatiEcConteggiAnnuali.Anno = Nothing Then
                        DatiEcConteggiAnnuali.Anno = CType(objRow!DataEvento, Date).Year.ToString
                    End If

                    '*****  Crediti da computare *******
                    DatiEcConteggiAnnuali.ConteggioCreditiTotali += CType(objRow!NumCrediti, Integer) / 10

                    ' NumCrediti holds tenths, so 15 becomes 1.5. VB's / always yields a Double,
                    ' so the Integer cast does not drop the fraction. flgCreditiSpecifici, like
                    ' flgAutocertificato below, is cast without a DBNull check, so every
                    ' qualifying row must carry it.
                    If CType(objRow!flgCreditiSpecifici, Boolean) Then
                        DatiEcConteggiAnnuali.ConteggioCreditiObbligatori += CType(objRow!NumCrediti, Integer) / 10
                    End If


                    '*********** nuova aggiunta relativa ai CODICI ********************* COD_REVCONT **********************
                    If objRow("CodTipoAbilitazione").ToString.Equals(CodTipoAbilitazione.cAbilCOM_RevEntiLocali) = True Then
                        ' String.Equals compares ordinally and case-sensitively. Option Compare
                        ' Text affects only the = and <> operators and Like, not this call.
                        ' Matching rows feed ConteggioCreditiComREL whether or not the year is
                        ' exempted.
                        creditiTmpTotCertREL = creditiTmpTotCertREL + (CType(objRow!NumCrediti, Integer) / 10)
                    End If

                    '****** Non faccio rientrare i crediti dei corsi annullats ******

                    '****** Escludo quindi gli esonerati  e banditi *************************
                    If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then

                        ' Exempted years still add to the total, mandatory, certified and
                        ' autocertified counts, but nothing from them reaches the computable sum.
                        ' Particular events accumulate per type and are capped only when the year
                        ' is closed, so the cap applies to the year's total for that type, not to
                        ' each row.
                        If IsDBNull(objRow!IDEvFormParticolare) = False AndAlso CType(objRow!IDEvFormParticolare, Integer) > 0 Then
                            '*****  I crediti riferiti a questi eventi "particolari" vengono sommati al 
                            '***** numero totale dei crediti ammissibili(le ammissioni relative a questi 
                            '***** eventi hanno dei limiti specifici: crediti conteggiabili, anche se 
                            '***** conseguiti, senza superare i valori massimi indicati dalla normativa. **********
                            arrayCreditiEvFrmParticolari(CType(objRow!IDEvFormParticolare, Integer)) += CType(objRow!NumCrediti, Integer) / 10
                        End If

                        ' A missing or zero IDEvFormParticolare marks an ordinary event, which is
                        ' counted in full without any cap.
                        If IsDBNull(objRow!IDEvFormParticolare) = True OrElse CType(objRow!IDEvFormParticolare, Integer) = 0 Then
                            creditiTmpComuniabili += CType(objRow!NumCrediti, Integer) / 10
                        End If

                    End If  '*****  End if  per IsPersonExempted ********

                    ' Certified and autocertified are split by flgAutocertificato alone, so for
                    ' each year their sum equals ConteggioCreditiTotali.
                    If CType(objRow!flgAutocertificato, Boolean) = False Then
                        'calcolo i crediti certificati ***************
                        DatiEcConteggiAnnuali.ConteggioCreditiCertificati += CType(objRow!NumCrediti, Integer) / 10
                    End If

                    If CType(objRow!flgAutocertificato, Boolean) Then
                        DatiEcConteggiAnnuali.ConteggioCreditiAutocertificati += CType(objRow!NumCrediti, Integer) / 10
                    End If

                End If

            Next
            '****** Fine lista *************************

            '*****  Aggiungo crediti relativi agli eventi "particolari"
            For nKey = 1 To arrayCreditiEvFrmParticolari.Length - 1
                ' The last year is never closed inside the loop, so its particular-event caps and
                ' sums are applied here.
                evFormParticolariTot = evFormParticolariTot + _
                    CDbl(IIf(arrayCreditiEvFrmParticolari(nKey) > cComputeCredits.GetLimiteCreditiEvFormParticolari(nKey, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(nKey, -1), arrayCreditiEvFrmParticolari(nKey)))
            Next

            'sommo i crediti validi
            DatiEcConteggiAnnuali.ConteggioCreditiComputabili = evFormParticolariTot + creditiTmpComuniabili
            ' With no qualifying row, anno is still -1 and exempted credits are not looked up,
            ' although the Add below still runs.
            If anno > 0 Then
                DatiEcConteggiAnnuali.ConteggioCreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(anno, Nothing)
            End If

            'sommo il totale dei crediti certificati relativi ai concorsi di borsa di studio, speCCitecaCologici, speleo, e organizzativi locali
            DatiEcConteggiAnnuali.ConteggioCreditiComREL = creditiTmpTotCertREL

            ' Adds the final year with the same key rule as inside the loop.
            p_DatiEcConteggiAnnuali.Add(DatiEcConteggiAnnuali, DatiEcConteggiAnnuali.Anno, , )

            'inizializzo le variabili per il successivo conteggio 
            DatiEcConteggiAnnuali.CleanData()
            creditiTmpComuniabili = 0
            evFormParticolariTot = 0
            Array.Clear(arrayCreditiEvFrmParticolari, 0, arrayCreditiEvFrmParticolari.Length)

            'reset della variabile a null per farle fare il riconoscemiento del tipo 'new'
            DatiEcConteggiAnnuali = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the summary list. For each event year it adds one item labelled Partecipazione ad
    ''' Eventi for ordinary events, only when their total is above zero. It then adds one item per
    ''' particular-event type whose total is above zero, described by
    ''' GetDescrizioneEvFormParticolare. It uses the same row filter as the annual counts, and items
    ''' are added without keys, so repeated years do not clash.
    ''' </summary>
    Protected Overrides Sub ConteggiListaRiassuntivaInternal()
        Dim anno As Integer
        Dim i As Integer
        Dim creditiTmpTotCert As Double 'totale crediti certificati opentualmente computabili
        Dim creditiTmpNonComp As Double
        Dim creditiTmpTotCertREL As Double 'totale crediti certificati relativi a concorsi speleo (etc..)
        Dim creditiOttenAutocert As Double
        Dim creditiOttenObblig As Double
        Dim arrayCreditiTotali(cComputeCredits.numEvFormParticolari) As Double
        Dim arrayCreditiComp(cComputeCredits.numEvFormParticolari) As Double
        Dim arrayCreditiCert(cComputeCredits.numEvFormParticolari) As Double
        Dim arrayCreditiAutocert(cComputeCredits.numEvFormParticolari) As Double
        Dim arrayCreditiObblig(cComputeCredits.numEvFormParticolari) As Double
        Dim DatiEcConteggiListaRiassuntiva As modDataStructures.DatiEcConteggiListaRiassuntivaStruct

        Try
            'Azzero la collezione
            p_DatiEcConteggiListaRiassuntiva = Nothing
            p_DatiEcConteggiListaRiassuntiva = New Collection

            'Inzializzo la macrostruttura
            DatiEcConteggiListaRiassuntiva = New modDataStructures.DatiEcConteggiListaRiassuntivaStruct
            DatiEcConteggiListaRiassuntiva.CleanData()

            anno = -1
            creditiTmpTotCert = 0
            creditiTmpNonComp = 0
            creditiTmpTotCertREL = 0
            creditiOttenAutocert = 0
            creditiOttenObblig = 0
            Array.Clear(arrayCreditiTotali, 0, arrayCreditiTotali.Length)
            Array.Clear(arrayCreditiComp, 0, arrayCreditiComp.Length)
            Array.Clear(arrayCreditiCert, 0, arrayCreditiCert.Length)
            Array.Clear(arrayCreditiAutocert, 0, arrayCreditiAutocert.Length)
            Array.Clear(arrayCreditiObblig, 0, arrayCreditiObblig.Length)

            For Each objRow As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = False) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    IsDBNull(objRow!NumCrediti) = False And _
                       IsDBNull(objRow!DataApprovazione) = False Then

                    If anno = -1 Then
                        anno = CType(objRow!DataEvento, Date).Year
                    End If

                    ' A new year flushes the previous year's items before the current row is
                    ' counted, so every item carries the year of the rows that fed it.
                    If CType(objRow!DataEvento, Date).Year <> anno Then
                        '***** Questi crediti riguardano l'anno successivo *************
                        If creditiTmpTotCert > 0 Then
                            DatiEcConteggiListaRiassuntiva.Anno = anno.ToString
                            DatiEcConteggiListaRiassuntiva.Descrizione = "Partecipazione ad Eventi"
                            ' For the ordinary item, ConteggioCreditiComputabili takes
                            ' creditiTmpNonComp, which is summed only in non-exempted years.
                            ' ConteggioCreditiCertificati takes creditiTmpTotCertREL, which is
                            ' summed from rows that are not autocertified. Certified plus
                            ' autocertified equals the total.
                            DatiEcConteggiListaRiassuntiva.ConteggioCreditiTotali = creditiTmpTotCert
                            DatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabili = creditiTmpNonComp
                            DatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificati = creditiTmpTotCertREL
                            DatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = creditiOttenAutocert
                            DatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatori = creditiOttenObblig

                            ' Added without a key, since several items share one year: one for
                            ' ordinary events and one per particular type.
                            p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntiva)

                            DatiEcConteggiListaRiassuntiva.CleanData()

                            creditiTmpTotCert = 0
                            creditiTmpNonComp = 0
                            creditiTmpTotCertREL = 0
                            creditiOttenAutocert = 0
                            creditiOttenObblig = 0
                        End If

                        For i = 1 To arrayCreditiTotali.Length - 1
                            If arrayCreditiTotali(i) > 0 Then
                                ' CleanData runs before each type, so no field from the ordinary
                                ' item or from a previous type is carried over.
                                DatiEcConteggiListaRiassuntiva.CleanData()
                                DatiEcConteggiListaRiassuntiva.Anno = anno.ToString
                                DatiEcConteggiListaRiassuntiva.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                                DatiEcConteggiListaRiassuntiva.ConteggioCreditiTotali = arrayCreditiTotali(i)

                                ' The cap applies only to the computable amount; the total,
                                ' certified, autocertified and mandatory figures are shown
                                ' uncapped. Example: with a limit of 5 and 7.5 computable, the
                                ' item shows 5 computable while ConteggioCreditiTotali still shows
                                ' 7.5.
                                DatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabili = IIf(arrayCreditiComp(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1), arrayCreditiComp(i))
                                DatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificati = arrayCreditiCert(i)
                                DatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = arrayCreditiAutocert(i)
                                DatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatori = arrayCreditiObblig(i)

                                p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntiva)
                            End If
                        Next

                        ' All five per-type arrays are cleared together, so the next year starts
                        ' from zero for every type.
                        Array.Clear(arrayCreditiTotali, 0, arrayCreditiTotali.Length)
                        Array.Clear(arrayCreditiComp, 0, arrayCreditiComp.Length)
                        Array.Clear(arrayCreditiCert, 0, arrayCreditiCert.Length)
                        Array.Clear(arrayCreditiAutocert, 0, arrayCreditiAutocert.Length)
                        Array.Clear(arrayCreditiObblig, 0, arrayCreditiObblig.Length)

                    End If

                    '****** controllo se ci sono dei crediti relativi ad eventi "particolari" *************
                    If IsDBNull(objRow!IDEvFormParticolare) = False AndAlso CType(objRow!IDEvFormParticolare, Integer) > 0 Then
                        ' Particular rows go only into the per-type arrays and never into the
                        ' ordinary counters, so each row feeds exactly one item.
                        arrayCreditiTotali(CType(objRow!IDEvFormParticolare, Integer)) += CType(objRow!NumCrediti, Double) / 10

                        '****** Aggiorno l'array specifico, crediti "autocertificati" o "certificati" ********
                        If CType(objRow!flgAutocertificato, Boolean) = True Then
                            arrayCreditiAutocert(CType(objRow!IDEvFormParticolare, Integer)) += CType(objRow!NumCrediti, Double) / 10
                        Else
                            arrayCreditiCert(CType(objRow!IDEvFormParticolare, Integer)) += CType(objRow!NumCrediti, Double) / 10
                        End If

                        '****** Escludo gli esoneri dalla computabilita' *************
                        If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then
                            arrayCreditiComp(CType(objRow!IDEvFormParticolare, Integer)) += CType(objRow!NumCrediti, Double) / 10
                        End If

                        If CType(objRow!flgCreditiSpecifici, Boolean) Then
                            arrayCreditiObblig(CType(objRow!IDEvFormParticolare, Integer)) += CType(objRow!NumCrediti, Double) / 10
                        End If

                    Else
                        'non sono eventi "particolari"

                        '****** Totale crediti ******
                        creditiTmpTotCert += CType(objRow!NumCrediti, Double) / 10
                        '***** Se l'evento è stato autocertificato, allora il credito non è verificabile ****
                        If CType(objRow!flgAutocertificato, Boolean) Then
                            creditiOttenAutocert += CType(objRow!NumCrediti, Double) / 10
                        Else
                            creditiTmpTotCertREL += CType(objRow!NumCrediti, Double) / 10
                        End If

                        '***** Escludo gli esoneri dalla computabilita' ************
                        If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then
                            creditiTmpNonComp += CType(objRow!NumCrediti, Double) / 10
                        End If

                        If CType(objRow!flgCreditiSpecifici, Boolean) Then
                            creditiOttenObblig += CType(objRow!NumCrediti, Double) / 10
                        End If

                    End If

                    ' anno follows every qualifying row, so the comparison above always looks at
                    ' the year of the previous qualifying row.
                    anno = CType(objRow!DataEvento, Date).Year

                End If
            Next
            '****** Fine lista *************************

            If creditiTmpTotCert > 0 Then
                ' Flush for the final year, which the loop never closes. With no qualifying rows
                ' nothing is added here or in the type loop below, since every counter is still
                ' zero.
                DatiEcConteggiListaRiassuntiva.Anno = anno.ToString
                DatiEcConteggiListaRiassuntiva.Descrizione = "Partecipazione ad Eventi"
                DatiEcConteggiListaRiassuntiva.ConteggioCreditiTotali = creditiTmpTotCert
                DatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabili = creditiTmpNonComp
                DatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificati = creditiTmpTotCertREL
                DatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = creditiOttenAutocert
                DatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatori = creditiOttenObblig

                p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntiva)

                DatiEcConteggiListaRiassuntiva.CleanData()

                creditiTmpTotCert = 0
                creditiTmpNonComp = 0
                creditiTmpTotCertREL = 0
                creditiOttenAutocert = 0
                creditiOttenObblig = 0

            End If

            For i = 1 To arrayCreditiTotali.Length - 1
                If arrayCreditiTotali(i) > 0 Then
                    DatiEcConteggiListaRiassuntiva.CleanData()
                    DatiEcConteggiListaRiassuntiva.Anno = anno.ToString
                    DatiEcConteggiListaRiassuntiva.Descrizione = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    DatiEcConteggiListaRiassuntiva.ConteggioCreditiTotali = arrayCreditiTotali(i)
                    DatiEcConteggiListaRiassuntiva.ConteggioCreditiComputabili = IIf(arrayCreditiComp(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1), cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1), arrayCreditiComp(i))
                    DatiEcConteggiListaRiassuntiva.ConteggioCreditiCertificati = arrayCreditiCert(i)
                    DatiEcConteggiListaRiassuntiva.ConteggioCreditiAutocertificati = arrayCreditiAutocert(i)
                    DatiEcConteggiListaRiassuntiva.ConteggioCreditiObbligatori = arrayCreditiObblig(i)

                    p_DatiEcConteggiListaRiassuntiva.Add(DatiEcConteggiListaRiassuntiva)
                End If
            Next

            Array.Clear(arrayCreditiTotali, 0, arrayCreditiTotali.Length)
            Array.Clear(arrayCreditiComp, 0, arrayCreditiComp.Length)
            Array.Clear(arrayCreditiCert, 0, arrayCreditiCert.Length)
            Array.Clear(arrayCreditiAutocert, 0, arrayCreditiAutocert.Length)
            Array.Clear(arrayCreditiObblig, 0, arrayCreditiObblig.Length)

            'azzero la macro struttura per il successivo utilizzo
            DatiEcConteggiListaRiassuntiva = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists every approved, certified (flgAutocertificato False), non-master ordinary event row as
    ''' a detail item. It then appends one totals item with flgTotali True when the total is above
    ''' zero. Unlike the annual counts there is no year split, so the totals cover the whole period.
    ''' A missing flgMaster counts as not master, and particular events are handled by
    ''' DettaglioCreditiCertificatiEvParticolariInternal.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiInternal()
        Dim creditioAnnoTot As Double
        Dim creditioAnnoComp As Double
        Dim creditioAnnoCompObblig As Double
        Dim DatiEcDettaglioCreditiCertificati As modDataStructures.DatiEcDettaglioCreditiCertificatiStruct

        Try
            'Azzero la collezione
            p_DatiEcDettaglioCreditiCertificati = Nothing
            p_DatiEcDettaglioCreditiCertificati = New Collection

            'Inzializzo la macrostruttura
            DatiEcDettaglioCreditiCertificati = New modDataStructures.DatiEcDettaglioCreditiCertificatiStruct
            DatiEcDettaglioCreditiCertificati.CleanData()

            creditioAnnoTot = 0
            creditioAnnoComp = 0
            creditioAnnoCompObblig = 0

            For Each objRow As DataRow In cComputeCredits.TabellaAccrediti.Rows
                ' Same null-guarded filter as the annual counts, extended with flgMaster and
                ' flgAutocertificato tests. flgAutocertificato is cast directly, so it must not be
                ' DBNull on rows that reach that test.
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = False) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    IsDBNull(objRow!NumCrediti) = False And _
                    (IsDBNull(objRow!flgMaster) = True OrElse CType(objRow!flgMaster, Boolean) = False) And _
                       IsDBNull(objRow!DataApprovazione) = False AndAlso CType(objRow!flgAutocertificato, Boolean) = False Then

                    If IsDBNull(objRow!IDEvFormParticolare) = True OrElse CType(objRow!IDEvFormParticolare, Integer) = 0 Then

                        DatiEcDettaglioCreditiCertificati.DataEvento = CType(objRow!DataEvento, Date)

                        'creo la stringa con i codici delle materie
                        Dim CodMaterie As New Text.StringBuilder()
                        ' Non-empty subject codes are collected, with ", " placed before each code
                        ' from the second field on. Codes A and B in the first two fields give the
                        ' text A, B.
                        CodMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria, "").Equals(""), "", objRow!CodiceMateria.ToString))
                        CodMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria2, "").Equals(""), "", ", " & objRow!CodiceMateria2.ToString))
                        CodMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria3, "").Equals(""), "", ", " & objRow!CodiceMateria3.ToString))
                        CodMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria4, "").Equals(""), "", ", " & objRow!CodiceMateria4.ToString))
                        CodMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria5, "").Equals(""), "", ", " & objRow!CodiceMateria5.ToString))

                        'Verifica lunghezza testo
                        If CodMaterie.Length = 0 Then
                            ' Without codes the whole title is used. Substring from 0 over the
                            ' full length returns it unchanged, so no length limit applies in this
                            ' branch.
                            DatiEcDettaglioCreditiCertificati.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "").Substring(0, Utils.NullToString(objRow!TitoloEdizione, "").Length)
                        Else
                            'Verifica lunghezza testo
                            If Utils.NullToString(objRow!TitoloEdizione, "").Length + CodMaterie.Length + 19 >= 255 Then
                                ' 19 is the length of the " (Codici materie: " prefix (18) plus
                                ' the closing parenthesis. When title, codes and decoration reach
                                ' 255, the title is cut to 255 minus codes minus 19. Example: a
                                ' 250-character title with codes A1, B2 (6 characters) gives 275,
                                ' so the title is cut to 230 and the description is 230 + 18 + 6 +
                                ' 1 = 255 characters. The condition ensures the title is at least
                                ' that long.
                                DatiEcDettaglioCreditiCertificati.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "").Substring(0, 255 - (CodMaterie.Length + 19)) & " (Codici materie: " & CodMaterie.ToString & ")"
                            Else
                                DatiEcDettaglioCreditiCertificati.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "") & " (Codici materie: " & CodMaterie.ToString & ")"
                            End If
                        End If

                        ' Stored tenths are divided by 10 for display. flgCreditiSpecifici marks
                        ' the credits as mandatory.
                        DatiEcDettaglioCreditiCertificati.TipoEvento = Utils.NullToString(objRow!TipoEdizione, "")
                        DatiEcDettaglioCreditiCertificati.Crediti = CDbl(objRow!NumCrediti) / 10
                        DatiEcDettaglioCreditiCertificati.flgCreditiObbligatori = CType(objRow!flgCreditiSpecifici, Boolean)
                        DatiEcDettaglioCreditiCertificati.codTipoAbilitazione = objRow("codTipoAbilitazione").ToString

                        ' Detail items carry zero totals and flgTotali False; only the closing
                        ' item has totals, which tells the two kinds apart.
                        DatiEcDettaglioCreditiCertificati.TotCreditiTotali = 0
                        DatiEcDettaglioCreditiCertificati.TotCreditiComputabili = 0
                        DatiEcDettaglioCreditiCertificati.TotCreditiObbligatori = 0
                        DatiEcDettaglioCreditiCertificati.flgTotali = False

                        p_DatiEcDettaglioCreditiCertificati.Add(DatiEcDettaglioCreditiCertificati)

                        DatiEcDettaglioCreditiCertificati.CleanData()

                        creditioAnnoTot += CDbl(objRow!NumCrediti) / 10

                        ' Exempted years count toward the total but not toward the computable
                        ' figure, while mandatory credits are counted regardless of exemption.
                        If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then
                            creditioAnnoComp += CDbl(objRow!NumCrediti) / 10
                        End If

                        If CType(objRow!flgCreditiSpecifici, Boolean) Then
                            creditioAnnoCompObblig += CDbl(objRow!NumCrediti) / 10
                        End If
                    End If

                End If
            Next
            '****** Fine lista *************************
            If creditioAnnoTot > 0 Then
                ' The totals item is built on a cleaned struct, so its date, description and
                ' single-row credits keep their cleared values.
                DatiEcDettaglioCreditiCertificati.CleanData()
                DatiEcDettaglioCreditiCertificati.TotCreditiTotali = creditioAnnoTot
                DatiEcDettaglioCreditiCertificati.TotCreditiComputabili = creditioAnnoComp
                DatiEcDettaglioCreditiCertificati.TotCreditiObbligatori = creditioAnnoCompObblig
                DatiEcDettaglioCreditiCertificati.flgTotali = True

                p_DatiEcDettaglioCreditiCertificati.Add(DatiEcDettaglioCreditiCertificati)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Lists certified particular-event rows one by one, then appends one totals item per type. For
    ''' each type, the computable credits are capped at GetLimiteCreditiEvFormParticolari within
    ''' each year, and the capped yearly amounts are summed; totals and mandatory credits are summed
    ''' uncapped. Example: with a limit of 5, 7 computable in one year and 3 in the next give 5 + 3
    ''' = 8 computable against a total of 10.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiCertificatiEvParticolariInternal()
        Dim anno As Integer
        ' Two sets of per-type arrays are used. The plain arrays hold the current year and are
        ' cleared at each year change, while the Tot arrays accumulate the capped yearly values
        ' over the whole period. Both are indexed by IDEvFormParticolare, with index 0 unused.
        Dim creditiTmpTotCertParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpComputabParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpObbligatoriParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpTotCertParticolariTot(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpComputabParticolariTot(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpObbligatoriParticolariTot(cComputeCredits.numEvFormParticolari) As Double
        Dim i As Integer
        Dim DatiEcDettaglioCreditiCertificatiEvParticolari As modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct
        Dim strTmpMaterie As Text.StringBuilder

        Try
            'Azzero la collezione
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiCertificatiEvParticolari = New Collection

            'Inzializzo la macrostruttura
            DatiEcDettaglioCreditiCertificatiEvParticolari = New modDataStructures.DatiEcDettaglioCreditiCertificatiEvParticolariStruct
            DatiEcDettaglioCreditiCertificatiEvParticolari.CleanData()

            anno = -1

            Array.Clear(creditiTmpTotCertParticolari, 0, creditiTmpTotCertParticolari.Length)
            Array.Clear(creditiTmpComputabParticolari, 0, creditiTmpComputabParticolari.Length)
            Array.Clear(creditiTmpObbligatoriParticolari, 0, creditiTmpObbligatoriParticolari.Length)
            Array.Clear(creditiTmpTotCertParticolariTot, 0, creditiTmpTotCertParticolariTot.Length)
            Array.Clear(creditiTmpComputabParticolariTot, 0, creditiTmpComputabParticolariTot.Length)
            Array.Clear(creditiTmpObbligatoriParticolariTot, 0, creditiTmpObbligatoriParticolariTot.Length)

            For Each objRow As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = False) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    IsDBNull(objRow!NumCrediti) = False And _
                       IsDBNull(objRow!DataApprovazione) = False Then
                    ' anno is seeded from the first qualifying row of any kind, but afterwards
                    ' only certified particular rows update it. The year change is therefore
                    ' detected between consecutive rows of this kind.
                    If anno = -1 Then
                        anno = CType(objRow!DataEvento, Date).Year
                    End If

                    ' Only certified particular rows are listed and accumulated here; any other
                    ' qualifying row is skipped without touching anno.
                    If CType(objRow!flgAutocertificato, Boolean) = False AndAlso IsDBNull(objRow!IDEvFormParticolare) = False AndAlso CType(objRow!IDEvFormParticolare, Integer) > 0 Then

                        ' The cap and the accumulation into the Tot arrays must run before the
                        ' yearly arrays are cleared at the end of this block; otherwise the year's
                        ' amounts would be dropped without reaching the period totals.
                        If CType(objRow!DataEvento, Date).Year <> anno Then

                            For i = 1 To creditiTmpComputabParticolari.Length - 1
                                If creditiTmpComputabParticolari(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then
                                    creditiTmpComputabParticolari(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
                                End If
                            Next

                            For i = 1 To creditiTmpComputabParticolari.Length - 1
                                creditiTmpComputabParticolariTot(i) = creditiTmpComputabParticolariTot(i) + creditiTmpComputabParticolari(i)
                            Next i

                            For i = 1 To creditiTmpObbligatoriParticolari.Length - 1
                                creditiTmpObbligatoriParticolariTot(i) = creditiTmpObbligatoriParticolariTot(i) + creditiTmpObbligatoriParticolari(i)
                            Next i

                            For i = 1 To creditiTmpTotCertParticolari.Length - 1
                                creditiTmpTotCertParticolariTot(i) = creditiTmpTotCertParticolariTot(i) + creditiTmpTotCertParticolari(i)
                            Next i

                            Array.Clear(creditiTmpTotCertParticolari, 0, creditiTmpTotCertParticolari.Length)
                            Array.Clear(creditiTmpComputabParticolari, 0, creditiTmpComputabParticolari.Length)
                            Array.Clear(creditiTmpObbligatoriParticolari, 0, creditiTmpObbligatoriParticolari.Length)

                        End If


                        ' Detail items are filled and added before the row's credits are
                        ' accumulated. Their Tot fields stay zero, which separates them from the
                        ' per-type totals items.
                        DatiEcDettaglioCreditiCertificatiEvParticolari.DataEvento = CType(objRow!DataEvento, Date)
                        DatiEcDettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CType(objRow!IDEvFormParticolare, Integer))
                        DatiEcDettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = CType(objRow!IDEvFormParticolare, Integer)
                        'creo la stringa con i codice della materia
                        strTmpMaterie = New Text.StringBuilder()
                        strTmpMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria, "").Equals(""), "", objRow!CodiceMateria.ToString))
                        strTmpMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria2, "").Equals(""), "", ", " & objRow!CodiceMateria2.ToString))
                        strTmpMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria3, "").Equals(""), "", ", " & objRow!CodiceMateria3.ToString))
                        strTmpMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria4, "").Equals(""), "", ", " & objRow!CodiceMateria4.ToString))
                        strTmpMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria5, "").Equals(""), "", ", " & objRow!CodiceMateria5.ToString))

                        If strTmpMaterie.Length = 0 Then
                            DatiEcDettaglioCreditiCertificatiEvParticolari.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "")
                        Else
                            ' No 255-character limit is applied to this description, unlike the
                            ' certified ordinary list.
                            DatiEcDettaglioCreditiCertificatiEvParticolari.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "") & " (Codici materie: " & strTmpMaterie.ToString & ")"
                        End If

                        DatiEcDettaglioCreditiCertificatiEvParticolari.Crediti = CDbl(objRow!NumCrediti) / 10
                        DatiEcDettaglioCreditiCertificatiEvParticolari.flgCreditiObbligatori = CType(objRow!flgCreditiSpecifici, Boolean)
                        DatiEcDettaglioCreditiCertificatiEvParticolari.codTipoAbilitazione = objRow("codTipoAbilitazione").ToString

                        DatiEcDettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = 0
                        DatiEcDettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = 0
                        DatiEcDettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = 0
                        DatiEcDettaglioCreditiCertificatiEvParticolari.flgTotali = False

                        p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DatiEcDettaglioCreditiCertificatiEvParticolari)

                        DatiEcDettaglioCreditiCertificatiEvParticolari.CleanData()

                        creditiTmpTotCertParticolari(CType(objRow!IDEvFormParticolare, Integer)) += CDbl(objRow!NumCrediti) / 10

                        If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then
                            creditiTmpComputabParticolari(CType(objRow!IDEvFormParticolare, Integer)) += CDbl(objRow!NumCrediti) / 10
                        End If

                        If CType(objRow!flgCreditiSpecifici, Boolean) Then
                            creditiTmpObbligatoriParticolari(CType(objRow!IDEvFormParticolare, Integer)) += CDbl(objRow!NumCrediti) / 10
                        End If

                        anno = CType(objRow!DataEvento, Date).Year

                    End If

                End If
            Next
            '****** Fine lista *************************

            For i = 1 To creditiTmpComputabParticolari.Length - 1
                ' The last year is closed here with the same cap and accumulation, because the
                ' loop closes a year only when a later year appears.
                If creditiTmpComputabParticolari(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then
                    creditiTmpComputabParticolari(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
                End If
            Next

            For i = 1 To creditiTmpComputabParticolari.Length - 1
                creditiTmpComputabParticolariTot(i) = creditiTmpComputabParticolariTot(i) + creditiTmpComputabParticolari(i)
            Next i

            For i = 1 To creditiTmpObbligatoriParticolari.Length - 1
                creditiTmpObbligatoriParticolariTot(i) = creditiTmpObbligatoriParticolariTot(i) + creditiTmpObbligatoriParticolari(i)
            Next i

            For i = 1 To creditiTmpTotCertParticolari.Length - 1
                creditiTmpTotCertParticolariTot(i) = creditiTmpTotCertParticolariTot(i) + creditiTmpTotCertParticolari(i)
            Next i

            Array.Clear(creditiTmpTotCertParticolari, 0, creditiTmpTotCertParticolari.Length)
            Array.Clear(creditiTmpComputabParticolari, 0, creditiTmpComputabParticolari.Length)
            Array.Clear(creditiTmpObbligatoriParticolari, 0, creditiTmpObbligatoriParticolari.Length)

            'ciclo di scarico degli array relativi alle varie tipologie: creditici certificati
            For i = 1 To creditiTmpTotCertParticolariTot.Length - 1

                ' A type with no certified credits in the period produces no totals item. Each
                ' totals item carries the type ID and description but no date or single-row
                ' credits.
                If creditiTmpTotCertParticolariTot(i) > 0 Then
                    DatiEcDettaglioCreditiCertificatiEvParticolari.CleanData()
                    DatiEcDettaglioCreditiCertificatiEvParticolari.IDTipoEventoParticolare = i
                    DatiEcDettaglioCreditiCertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    DatiEcDettaglioCreditiCertificatiEvParticolari.TotCreditiTotali = creditiTmpTotCertParticolariTot(i)
                    DatiEcDettaglioCreditiCertificatiEvParticolari.TotCreditiComputabili = creditiTmpComputabParticolariTot(i)
                    DatiEcDettaglioCreditiCertificatiEvParticolari.TotCreditiObbligatori = creditiTmpObbligatoriParticolariTot(i)
                    DatiEcDettaglioCreditiCertificatiEvParticolari.flgTotali = True

                    p_DatiEcDettaglioCreditiCertificatiEvParticolari.Add(DatiEcDettaglioCreditiCertificatiEvParticolari)

                End If

            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the certified ordinary list for rows with flgAutocertificato True. It produces one
    ''' detail item per approved, non-master ordinary event row, and a whole-period totals item when
    ''' credits exist. Unlike the certified version, the description here has no 255-character
    ''' limit.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiInternal()
        Dim creditioAnnoTot As Double
        Dim creditioAnnoComp As Double
        Dim creditioAnnoCompObblig As Double
        Dim DatiEcDettaglioCreditiAutocertificati As modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct

        Try
            'Azzero la collezione
            p_DatiEcDettaglioCreditiAutocertificati = Nothing
            p_DatiEcDettaglioCreditiAutocertificati = New Collection

            'inzializzo la macrostruttura
            DatiEcDettaglioCreditiAutocertificati = New modDataStructures.DatiEcDettaglioCreditiAutocertificatiStruct
            DatiEcDettaglioCreditiAutocertificati.CleanData()

            creditioAnnoTot = 0
            creditioAnnoComp = 0
            creditioAnnoCompObblig = 0

            For Each objRow As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = False) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    IsDBNull(objRow!NumCrediti) = False And _
                    (IsDBNull(objRow!flgMaster) = True OrElse CType(objRow!flgMaster, Boolean) = False) And _
                       IsDBNull(objRow!DataApprovazione) = False AndAlso CType(objRow!flgAutocertificato, Boolean) = True Then

                    ' Only ordinary events qualify, that is, rows with a missing or zero
                    ' IDEvFormParticolare. Autocertified particular events are listed by
                    ' DettaglioCreditiAutocertificatiEvParticolariInternal.
                    If IsDBNull(objRow!IDEvFormParticolare) = True OrElse CType(objRow!IDEvFormParticolare, Integer) = 0 Then

                        DatiEcDettaglioCreditiAutocertificati.DataEvento = CType(objRow!DataEvento, Date)
                        DatiEcDettaglioCreditiAutocertificati.TipoEvento = Utils.NullToString(objRow!TipoEdizione, "")

                        'creo la stringa con i codici della materie
                        Dim codMaterie As New Text.StringBuilder()
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria, "").Equals(""), "", objRow!CodiceMateria.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria2, "").Equals(""), "", ", " & objRow!CodiceMateria2.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria3, "").Equals(""), "", ", " & objRow!CodiceMateria3.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria4, "").Equals(""), "", ", " & objRow!CodiceMateria4.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria5, "").Equals(""), "", ", " & objRow!CodiceMateria5.ToString))

                        If codMaterie.Length = 0 Then
                            DatiEcDettaglioCreditiAutocertificati.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "")
                        Else
                            DatiEcDettaglioCreditiAutocertificati.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "") & " (Codici materie: " & codMaterie.ToString & ")"
                        End If

                        DatiEcDettaglioCreditiAutocertificati.Crediti = CDbl(objRow!NumCrediti) / 10
                        DatiEcDettaglioCreditiAutocertificati.flgCreditiObbligatori = CType(objRow!flgCreditiSpecifici, Boolean)
                        DatiEcDettaglioCreditiAutocertificati.codTipoAbilitazione = objRow("codTipoAbilitazione").ToString


                        DatiEcDettaglioCreditiAutocertificati.TotCreditiTotali = 0
                        DatiEcDettaglioCreditiAutocertificati.TotCreditiComputabili = 0
                        DatiEcDettaglioCreditiAutocertificati.TotCreditiObbligatori = 0
                        DatiEcDettaglioCreditiAutocertificati.flgTotali = False

                        p_DatiEcDettaglioCreditiAutocertificati.Add(DatiEcDettaglioCreditiAutocertificati)

                        DatiEcDettaglioCreditiAutocertificati.CleanData()

                        creditioAnnoTot += CDbl(objRow!NumCrediti) / 10

                        If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then
                            creditioAnnoComp += CDbl(objRow!NumCrediti) / 10
                        End If

                        If CType(objRow!flgCreditiSpecifici, Boolean) Then
                            creditioAnnoCompObblig += CDbl(objRow!NumCrediti) / 10
                        End If

                    End If

                End If
            Next
            '****** Fine lista *************************
            If creditioAnnoTot > 0 Then
                DatiEcDettaglioCreditiAutocertificati.CleanData()
                DatiEcDettaglioCreditiAutocertificati.TotCreditiTotali = creditioAnnoTot
                DatiEcDettaglioCreditiAutocertificati.TotCreditiComputabili = creditioAnnoComp
                DatiEcDettaglioCreditiAutocertificati.TotCreditiObbligatori = creditioAnnoCompObblig
                DatiEcDettaglioCreditiAutocertificati.flgTotali = True

                p_DatiEcDettaglioCreditiAutocertificati.Add(DatiEcDettaglioCreditiAutocertificati)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the certified particular-event list for autocertified rows, with the same per-year
    ''' cap and the same period totals per type. Its description also lists every non-empty detail
    ''' field of the declared activity.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAutocertificatiEvParticolariInternal()
        Dim anno As Integer
        Dim creditiTmpTotCertParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpComputabParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpObbligatoriParticolari(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpTotCertParticolariTot(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpComputabParticolariTot(cComputeCredits.numEvFormParticolari) As Double
        Dim creditiTmpObbligatoriParticolariTot(cComputeCredits.numEvFormParticolari) As Double
        Dim i As Integer
        Dim DatiEcDettaglioCreditiAutocertificatiEvParticolari As modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct

        Try
            'Azzero la collezione
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = Nothing
            p_DatiEcDettaglioCreditiAutocertificatiEvParticolari = New Collection

            'Inzializzo la macrostruttura
            DatiEcDettaglioCreditiAutocertificatiEvParticolari = New modDataStructures.DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
            DatiEcDettaglioCreditiAutocertificatiEvParticolari.CleanData()

            anno = -1

            Array.Clear(creditiTmpTotCertParticolari, 0, creditiTmpTotCertParticolari.Length)
            Array.Clear(creditiTmpComputabParticolari, 0, creditiTmpComputabParticolari.Length)
            Array.Clear(creditiTmpObbligatoriParticolari, 0, creditiTmpObbligatoriParticolari.Length)
            Array.Clear(creditiTmpTotCertParticolariTot, 0, creditiTmpTotCertParticolariTot.Length)
            Array.Clear(creditiTmpComputabParticolariTot, 0, creditiTmpComputabParticolariTot.Length)
            Array.Clear(creditiTmpObbligatoriParticolariTot, 0, creditiTmpObbligatoriParticolariTot.Length)

            For Each objRow As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = False) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    IsDBNull(objRow!NumCrediti) = False And _
                       IsDBNull(objRow!DataApprovazione) = False Then
                    If anno = -1 Then
                        anno = CType(objRow!DataEvento, Date).Year
                    End If

                    ' Only autocertified particular rows are listed and accumulated; any other
                    ' qualifying row is skipped without touching anno.
                    If CType(objRow!flgAutocertificato, Boolean) = True AndAlso IsDBNull(objRow!IDEvFormParticolare) = False AndAlso CType(objRow!IDEvFormParticolare, Integer) > 0 Then

                        ' The same year-closing step as the certified version, run only between
                        ' autocertified particular rows.
                        If CType(objRow!DataEvento, Date).Year <> anno Then

                            For i = 1 To creditiTmpComputabParticolari.Length - 1
                                If creditiTmpComputabParticolari(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then
                                    creditiTmpComputabParticolari(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
                                End If
                            Next

                            For i = 1 To creditiTmpComputabParticolari.Length - 1
                                creditiTmpComputabParticolariTot(i) = creditiTmpComputabParticolariTot(i) + creditiTmpComputabParticolari(i)
                            Next i

                            For i = 1 To creditiTmpObbligatoriParticolari.Length - 1
                                creditiTmpObbligatoriParticolariTot(i) = creditiTmpObbligatoriParticolariTot(i) + creditiTmpObbligatoriParticolari(i)
                            Next i

                            For i = 1 To creditiTmpTotCertParticolari.Length - 1
                                creditiTmpTotCertParticolariTot(i) = creditiTmpTotCertParticolariTot(i) + creditiTmpTotCertParticolari(i)
                            Next i

                            Array.Clear(creditiTmpTotCertParticolari, 0, creditiTmpTotCertParticolari.Length)
                            Array.Clear(creditiTmpComputabParticolari, 0, creditiTmpComputabParticolari.Length)
                            Array.Clear(creditiTmpObbligatoriParticolari, 0, creditiTmpObbligatoriParticolari.Length)

                        End If


                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.DataEvento = CType(objRow!DataEvento, Date)
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(CType(objRow!IDEvFormParticolare, Integer))
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = CType(objRow!IDEvFormParticolare, Integer)
                        'creo la stringa con i codici della materie
                        Dim codMaterie As New Text.StringBuilder()
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria, "").Equals(""), "", objRow!CodiceMateria.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria2, "").Equals(""), "", ", " & objRow!CodiceMateria2.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria3, "").Equals(""), "", ", " & objRow!CodiceMateria3.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria4, "").Equals(""), "", ", " & objRow!CodiceMateria4.ToString))
                        codMaterie.Append(IIf(Utils.NullToString(objRow!CodiceMateria5, "").Equals(""), "", ", " & objRow!CodiceMateria5.ToString))

                        ' Each non-empty field adds " -  Label: value" after the title, in a fixed
                        ' order, and empty or null fields add nothing. Example: a title T with
                        ' city C and exam E gives T -  Città: C -  Esame Sostenuto: E. An empty
                        ' title leaves the text starting with the first separator.
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.Descrizione = IIf(Not (Utils.NullToString(objRow!TitoloEdizione, "").Equals("")), Utils.NullToString(objRow!TitoloEdizione, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartCitta, "").Equals("")), " -  Città: " & Utils.NullToString(objRow!AttPartCitta, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartSedeUnivIstTecnico, "").Equals("")), " -  Sede Universitaria/Istituto Tecnico: " & Utils.NullToString(objRow!AttPartSedeUnivIstTecnico, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartCorsoUniversitario, "").Equals("")), " -  Corso Universitario: " & Utils.NullToString(objRow!AttPartCorsoUniversitario, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartTipoIncaricoContratto, "").Equals("")), " -  Tipo Incarico/Contratto: " & Utils.NullToString(objRow!AttPartTipoIncaricoContratto, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartEsameSostenuto, "").Equals("")), " -  Esame Sostenuto: " & Utils.NullToString(objRow!AttPartEsameSostenuto, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartCFUConseguiti, "").Equals("")), " -  CFU Conseguiti: " & Utils.NullToString(objRow!AttPartCFUConseguiti, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartCommissioneOrganismo, "").Equals("")), " -  Commissione/Organismo: " & Utils.NullToString(objRow!AttPartCommissioneOrganismo, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartDataRiunione, "").Equals("")), " -  Data Riunione: " & Utils.NullToString(objRow!AttPartDataRiunione, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartNomeRivista, "").Equals("")), " -  Nome Rivista: " & Utils.NullToString(objRow!AttPartNomeRivista, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartTitoloPubblicazione, "").Equals("")), " -  Titolo Pubblicazione: " & Utils.NullToString(objRow!AttPartTitoloPubblicazione, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartNomeCuratore, "").Equals("")), " -  Nome Curatore: " & Utils.NullToString(objRow!AttPartNomeCuratore, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartEditore, "").Equals("")), " -  Editore: " & Utils.NullToString(objRow!AttPartEditore, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartAnnoPubblicazione, "").Equals("")), " -  Anno Pubblicazione: " & Utils.NullToString(objRow!AttPartAnnoPubblicazione, ""), "").ToString &
                                                                                         IIf(Not (Utils.NullToString(objRow!AttPartNumCart1500Battute, "").Equals("")), " -  Numero Cartelle da 1500 Battute: " & Utils.NullToString(objRow!AttPartNumCart1500Battute, ""), "").ToString

                        ' Subject codes go at the end, after all the activity fields, and only
                        ' when at least one code exists.
                        If codMaterie.Length > 0 Then
                            DatiEcDettaglioCreditiAutocertificatiEvParticolari.Descrizione = DatiEcDettaglioCreditiAutocertificatiEvParticolari.Descrizione & " (Codici materie: " & codMaterie.ToString & ")"
                        End If

                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.Crediti = CDbl(objRow!NumCrediti) / 10
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.flgCreditiObbligatori = CType(objRow!flgCreditiSpecifici, Boolean)
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.codTipoAbilitazione = objRow("codTipoAbilitazione").ToString

                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = 0
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = 0
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = 0
                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.flgTotali = False

                        p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DatiEcDettaglioCreditiAutocertificatiEvParticolari)

                        DatiEcDettaglioCreditiAutocertificatiEvParticolari.CleanData()

                        creditiTmpTotCertParticolari(CType(objRow!IDEvFormParticolare, Integer)) += CDbl(objRow!NumCrediti) / 10

                        If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then
                            creditiTmpComputabParticolari(CType(objRow!IDEvFormParticolare, Integer)) += CDbl(objRow!NumCrediti) / 10
                        End If

                        If CType(objRow!flgCreditiSpecifici, Boolean) Then
                            creditiTmpObbligatoriParticolari(CType(objRow!IDEvFormParticolare, Integer)) += CDbl(objRow!NumCrediti) / 10
                        End If

                        anno = CType(objRow!DataEvento, Date).Year

                    End If

                End If
            Next
            '****** Fine lista *************************

            For i = 1 To creditiTmpComputabParticolari.Length - 1
                If creditiTmpComputabParticolari(i) > cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1) Then
                    creditiTmpComputabParticolari(i) = cComputeCredits.GetLimiteCreditiEvFormParticolari(i, -1)
                End If
            Next

            For i = 1 To creditiTmpComputabParticolari.Length - 1
                creditiTmpComputabParticolariTot(i) = creditiTmpComputabParticolariTot(i) + creditiTmpComputabParticolari(i)
            Next i

            For i = 1 To creditiTmpObbligatoriParticolari.Length - 1
                creditiTmpObbligatoriParticolariTot(i) = creditiTmpObbligatoriParticolariTot(i) + creditiTmpObbligatoriParticolari(i)
            Next i

            For i = 1 To creditiTmpTotCertParticolari.Length - 1
                creditiTmpTotCertParticolariTot(i) = creditiTmpTotCertParticolariTot(i) + creditiTmpTotCertParticolari(i)
            Next i

            Array.Clear(creditiTmpTotCertParticolari, 0, creditiTmpTotCertParticolari.Length)
            Array.Clear(creditiTmpComputabParticolari, 0, creditiTmpComputabParticolari.Length)
            Array.Clear(creditiTmpObbligatoriParticolari, 0, creditiTmpObbligatoriParticolari.Length)

            'ciclo di scarico degli array relativi alle varie tipologie: creditici certificati
            For i = 1 To creditiTmpTotCertParticolari.Length - 1

                ' creditiTmpTotCertParticolari is declared from numEvFormParticolari like the Tot
                ' arrays, so the loop above visits every type. A type whose period total is zero
                ' produces no totals item.
                If creditiTmpTotCertParticolariTot(i) > 0 Then
                    DatiEcDettaglioCreditiAutocertificatiEvParticolari.CleanData()
                    DatiEcDettaglioCreditiAutocertificatiEvParticolari.IDTipoEventoParticolare = i
                    DatiEcDettaglioCreditiAutocertificatiEvParticolari.TipoEventoParticolare = cComputeCredits.GetDescrizioneEvFormParticolare(i)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiTotali = creditiTmpTotCertParticolariTot(i)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiComputabili = creditiTmpComputabParticolariTot(i)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolari.TotCreditiObbligatori = creditiTmpObbligatoriParticolariTot(i)
                    DatiEcDettaglioCreditiAutocertificatiEvParticolari.flgTotali = True

                    p_DatiEcDettaglioCreditiAutocertificatiEvParticolari.Add(DatiEcDettaglioCreditiAutocertificatiEvParticolari)

                End If

            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Builds the master-credit detail from cComputeCredits.TabellaAccreditiMaster. Consecutive
    ''' qualifying rows with the same IDEvForm merge into one item, which takes the date, edition
    ''' type and title of the group's first row. One totals item for the whole period follows. Only
    ''' approved, certified, ordinary rows with NumCrediti above zero qualify, and rows merge only
    ''' when adjacent. Example: IDEvForm 5 rows with 20 and 15, then IDEvForm 7 with 30, give items
    ''' of 3.5 and 3.0 and a total of 6.5.
    ''' </summary>
    Private Sub DettaglioCreditiMaster()
        Dim totCrediti As Double
        Dim totCreditiLocale As Double
        Dim totCreditiComputabiliLocale As Double
        Dim totCreditiObbligatoriLocale As Double
        Dim primaDataEvento As Date
        Dim idEvForm As Integer
        Dim titoloEvForm As String
        Dim TipoEdizione As String
        Dim objRow As DataRow
        Dim DatiEcDettaglioCreditiMaster As modDataStructures.DatiEcDettaglioCreditiMasterStruct
        Try
            'Azzero la collezione
            p_DatiEcDettaglioCreditiMaster = Nothing
            p_DatiEcDettaglioCreditiMaster = New Collection

            'inzializzo la macrostruttura
            DatiEcDettaglioCreditiMaster = New modDataStructures.DatiEcDettaglioCreditiMasterStruct
            DatiEcDettaglioCreditiMaster.CleanData()

            totCrediti = 0
            totCreditiComputabiliLocale = 0
            totCreditiObbligatoriLocale = 0
            totCreditiLocale = 0

            titoloEvForm = ""
            TipoEdizione = ""

            ' Seeds the first group from row 0, so that the first qualifying row with the same
            ' IDEvForm continues that group instead of closing an empty one.
            If cComputeCredits.TabellaAccreditiMaster.Rows.Count > 0 Then

                idEvForm = cComputeCredits.TabellaAccreditiMaster.Rows(0)("IDEvForm")
                primaDataEvento = cComputeCredits.TabellaAccreditiMaster.Rows(0)("DataEvento")
                TipoEdizione = cComputeCredits.TabellaAccreditiMaster.Rows(0)("TipoEdizione")
                titoloEvForm = cComputeCredits.TabellaAccreditiMaster.Rows(0)("TitoloEvForm")

            End If

            For Each objRow In cComputeCredits.TabellaAccreditiMaster.Rows
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = False) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    (IsDBNull(objRow!NumCrediti) = False AndAlso CType(objRow!NumCrediti, Integer) > 0) And _
                       IsDBNull(objRow!DataApprovazione) = False AndAlso CType(objRow!flgAutocertificato, Boolean) = False Then

                    ' Particular events are left out of the master detail; only rows with a
                    ' missing or zero IDEvFormParticolare are grouped.
                    If IsDBNull(objRow!IDEvFormParticolare) = True OrElse CType(objRow!IDEvFormParticolare, Integer) = 0 Then


                        ' A new IDEvForm closes the previous group. A group whose sum is zero is
                        ' not added, which covers a seeded group whose rows were all filtered out.
                        ' The new group's date, type and title come from the current row.
                        If CType(objRow!IDEvForm, Integer) <> idEvForm Then
                            DatiEcDettaglioCreditiMaster.DataEvento = primaDataEvento
                            DatiEcDettaglioCreditiMaster.TipoEvento = TipoEdizione
                            DatiEcDettaglioCreditiMaster.Descrizione = titoloEvForm
                            DatiEcDettaglioCreditiMaster.Crediti = totCreditiLocale

                            DatiEcDettaglioCreditiMaster.TotCreditiTotali = 0
                            DatiEcDettaglioCreditiMaster.TotCreditiComputabili = 0
                            DatiEcDettaglioCreditiMaster.TotCreditiObbligatori = 0
                            DatiEcDettaglioCreditiMaster.flgTotali = False

                            If totCreditiLocale > 0 Then p_DatiEcDettaglioCreditiMaster.Add(DatiEcDettaglioCreditiMaster)

                            totCreditiLocale = 0
                            DatiEcDettaglioCreditiMaster.CleanData()
                            idEvForm = CType(objRow!IDEvForm, Integer)
                            primaDataEvento = CType(objRow!DataEvento, Date)
                            TipoEdizione = objRow!TipoEdizione
                            titoloEvForm = objRow!TitoloEvForm

                        End If

                        ' totCrediti and the computable and mandatory sums run over the whole
                        ' period and are never reset per group; only totCreditiLocale restarts
                        ' with each group.
                        totCrediti += CDbl(objRow!NumCrediti) / 10

                        totCreditiLocale += CDbl(objRow!NumCrediti) / 10

                        If cComputeCredits.IsPersonExemptedForYear(CType(objRow!DataEvento, Date).Year) = False Then
                            totCreditiComputabiliLocale += CDbl(objRow!NumCrediti) / 10
                        End If

                        If CType(objRow!flgCreditiSpecifici, Boolean) Then
                            totCreditiObbligatoriLocale += CDbl(objRow!NumCrediti) / 10
                        End If
                    End If

                End If
            Next

            ' Closes the last group, which no later change of IDEvForm would close.
            If totCreditiLocale > 0 Then

                DatiEcDettaglioCreditiMaster.DataEvento = primaDataEvento
                DatiEcDettaglioCreditiMaster.TipoEvento = TipoEdizione
                DatiEcDettaglioCreditiMaster.Descrizione = titoloEvForm
                DatiEcDettaglioCreditiMaster.Crediti = totCreditiLocale

                DatiEcDettaglioCreditiMaster.TotCreditiTotali = 0
                DatiEcDettaglioCreditiMaster.TotCreditiComputabili = 0
                DatiEcDettaglioCreditiMaster.TotCreditiObbligatori = 0
                DatiEcDettaglioCreditiMaster.flgTotali = False

                p_DatiEcDettaglioCreditiMaster.Add(DatiEcDettaglioCreditiMaster)

                totCreditiLocale = 0

                DatiEcDettaglioCreditiMaster.CleanData()

            End If

            ' The totals item is added only when some master credits qualified, and it carries no
            ' date or description.
            If totCrediti > 0 Then
                DatiEcDettaglioCreditiMaster.CleanData()
                DatiEcDettaglioCreditiMaster.TotCreditiTotali = totCrediti
                DatiEcDettaglioCreditiMaster.TotCreditiComputabili = totCreditiComputabiliLocale
                DatiEcDettaglioCreditiMaster.TotCreditiObbligatori = totCreditiObbligatoriLocale
                DatiEcDettaglioCreditiMaster.flgTotali = True

                p_DatiEcDettaglioCreditiMaster.Add(DatiEcDettaglioCreditiMaster)
            End If

        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Lists each approved row of TabellaAccrediti with flgAnnullato True, flgDisabilitato False
    ''' and positive credits. There is no year grouping and no totals item. Certified and
    ''' autocertified rows, ordinary and particular, are all included, since neither flag is tested.
    ''' </summary>
    Protected Overrides Sub DettaglioCreditiAnnullatiInternal()
        Dim DatiEcDettaglioCreditiAnnullati As modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct

        Try
            'Azzero la collezione
            p_DatiEcDettaglioCreditiAnnullati = Nothing
            p_DatiEcDettaglioCreditiAnnullati = New Collection

            'inzializzo la macrostruttura
            DatiEcDettaglioCreditiAnnullati = New modDataStructures.DatiEcDettaglioCreditiAnnullatiStruct
            DatiEcDettaglioCreditiAnnullati.CleanData()

            For Each objRow As DataRow In cComputeCredits.TabellaAccrediti.Rows
                If IsDBNull(objRow!DataEvento) = False And _
                    (IsDBNull(objRow!flgAnnullato) = False AndAlso CType(objRow!flgAnnullato, Boolean) = True) And _
                    (IsDBNull(objRow!flgDisabilitato) = False AndAlso CType(objRow!flgDisabilitato, Boolean) = False) And _
                    (IsDBNull(objRow!NumCrediti) = False AndAlso CType(objRow!NumCrediti, Integer) > 0) And _
                       IsDBNull(objRow!DataApprovazione) = False Then

                    DatiEcDettaglioCreditiAnnullati.DataEvento = CType((objRow!DataEvento), Date)
                    DatiEcDettaglioCreditiAnnullati.TipoEvento = Utils.NullToString(objRow!TipoEdizione, "")
                    ' NomeAnnullamento supplies the cancellation type shown for the row; a null
                    ' becomes an empty string.
                    DatiEcDettaglioCreditiAnnullati.TipoAnnullamento = Utils.NullToString(objRow!NomeAnnullamento, "")
                    DatiEcDettaglioCreditiAnnullati.Descrizione = Utils.NullToString(objRow!TitoloEdizione, "")
                    DatiEcDettaglioCreditiAnnullati.Crediti = CDbl(objRow!NumCrediti) / 10
                    DatiEcDettaglioCreditiAnnullati.flgCreditiObbligatori = CType(objRow!flgCreditiSpecifici, Boolean)

                    p_DatiEcDettaglioCreditiAnnullati.Add(DatiEcDettaglioCreditiAnnullati)

                    DatiEcDettaglioCreditiAnnullati.CleanData()
                End If

            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one exemption item per calendar year from dateFrom.Year to dateTo.Year, keyed by the
    ''' year string, including years without any exemption. Example: a period spanning three
    ''' calendar years yields three items.
    ''' </summary>
    Protected Overrides Sub ConteggiEsenzioniInternal()
        Dim anno As Integer
        Dim descEsentato As String
        Dim datiEcEsenzioni As modDataStructures.DatiEcEsenzioniStruct
        Try
            'Azzero la collezione
            p_DatiEsenzioni = Nothing
            p_DatiEsenzioni = New Collection

            datiEcEsenzioni = New modDataStructures.DatiEcEsenzioniStruct

            datiEcEsenzioni.CleanData()
            ' Both bounds are inclusive. If dateFrom falls in a later year than dateTo, the loop
            ' runs zero times and the collection stays empty.
            For anno = cComputeCredits.dateFrom.Year To cComputeCredits.dateTo.Year
                'decsEsentato conterrà la descrizione delle forme di esenzione se presenti nell'anno
                descEsentato = Nothing
                ' descEsentato is cleared just before this, so the Descrizione stored for a year
                ' is whatever the exemption lookup leaves for that year alone, not the previous
                ' year's text.
                datiEcEsenzioni.Periodo = anno.ToString
                datiEcEsenzioni.CreditiEsentati = cComputeCredits.GetCreditiEsentatiPerAnno(anno, descEsentato)
                ' Mandatory exempted credits come from a separate lookup that does not use
                ' descEsentato.
                datiEcEsenzioni.CreditiEsentatiObbligatori = cComputeCredits.GetCreditiEsentatiPerAnnoSpecifici(anno)

                datiEcEsenzioni.Descrizione = descEsentato
                ' Keyed by the year string, which is unique on each pass of the loop, so Add
                ' cannot meet a duplicate key.
                p_DatiEsenzioni.Add(datiEcEsenzioni, datiEcEsenzioni.Periodo)
                datiEcEsenzioni.CleanData()
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


#End Region

End Class
