''' <summary>
''' Runs account-statement reports through ReportUtils.LanciaReportCR9suDataset instead of writing
''' files. The constructors record the people, the logo choice and the year-constraint settings, and
''' SetReportMargins can store custom margins beforehand. For several people, MakeMultiReport trims
''' dsReport to the requested ids and splits them into parts of item4Print people, each with its own
''' report document and dataset copy. GetReportDocument picks the template from IsiProxy.CodOrdine
''' and the logo flag, and applies any stored margins to each document it creates.
''' </summary>
Public Class ReportEstrattiContoPrint

    Inherits ReportEstrattiConto

    ''' <summary>
    ''' Chooses between the with-logo and no-logo templates; it only matters on the CodOrdine branch
    ''' that offers both.
    ''' </summary>
    Private withLogo As Boolean

    ''' <summary>
    ''' Margins in twips; -1 means not set, so GetReportDocument leaves the template's own margin
    ''' unchanged.
    ''' </summary>
    Private CRtopMargin As Integer = -1
    Private CRbottomMargin As Integer = -1
    Private CRleftMargin As Integer = -1
    Private CRrightMargin As Integer = -1

    ''' <summary>
    ''' Multi-person constructor; the id array drives both the filtering and the part split in
    ''' MakeMultiReport.
    ''' </summary>
    Public Sub New(ByVal askingForm As Form, ByVal arrayIDPersona As Array, ByVal conn As OleDb.OleDbConnection, Optional ByVal reportLogo As Boolean = False, Optional ByVal IDVingoloGruppoAnni As Integer = -1, Optional ByVal VerificaSoloSingoliAnni As Boolean = False)
        MyBase.New()
        singleReport = False

        '20180719
        Me.IDVingoloGruppoAnni = IDVingoloGruppoAnni
        Me.VerificaSoloSingoliAnni = VerificaSoloSingoliAnni
        '--

        withLogo = reportLogo
        arrayIDPersonaReport = arrayIDPersona

        Init(askingForm, conn)
    End Sub

    ''' <summary>
    ''' Single-person constructor; it marks the run as single and stores the one id.
    ''' </summary>
    Public Sub New(ByVal askingForm As Form, ByVal idPersona As Integer, ByVal conn As OleDb.OleDbConnection, Optional ByVal reportLogo As Boolean = False, Optional ByVal IDVingoloGruppoAnni As Integer = -1, Optional ByVal VerificaSoloSingoliAnni As Boolean = False)
        MyBase.New()
        singleReport = True

        '20180719
        Me.IDVingoloGruppoAnni = IDVingoloGruppoAnni
        Me.VerificaSoloSingoliAnni = VerificaSoloSingoliAnni
        '--

        withLogo = reportLogo
        IDPersonaReport = idPersona


        Init(askingForm, conn)
    End Sub

    ''' <summary>
    ''' Takes margins in centimetres and stores them as twips, at 567 per centimetre: 2 cm becomes
    ''' 1134. The values apply only to documents that GetReportDocument creates afterwards. A
    ''' negative input stores a negative value, which GetReportDocument then ignores.
    ''' </summary>
    Public Sub SetReportMargins(ByVal TopMargin As Double, ByVal BottomMargin As Double, ByVal LeftMargin As Double, ByVal RightMargin As Double)
        'il margine del documento...vd. richiesta del 20051202: 
        '**
        '**  E???iò i titoli che hai trovato mi sembrano più vicini al margine inferiore della pagina rispetto a quanto siano lo sono quelli degli altri commi.
        '**  Inoltre, le parole "DATA AGGIORNAMENTO" che si trovano in fondo, sono leggermente al di sotto dell’estremità inferiore, quindi non riescono a 
        '**  visualizzarsi tutte.
        '**

        Try
            'converto le misure che provengono in cm in misure "Twip(!? Twips)" ovvero "punti"/"buchi".
            CRtopMargin = CType(TopMargin * 567, Integer)
            CRbottomMargin = CType(BottomMargin * 567, Integer)
            CRleftMargin = CType(LeftMargin * 567, Integer)
            CRrightMargin = CType(RightMargin * 567, Integer)
        Catch ex As Exception
            ErrorLog.Log("Errore", ex)
        End Try
    End Sub

    Protected Overrides Sub LoadReportDataInternal()

        Try
            ' Same sections as the PDF export, queued for the same dateFrom to dateTo range. The
            ' section 9 table is queued only when a year-constraint group is set.
            BkgLoader.AddTableToLoad(dsReport, "MasterTable_Anagrafiche", GetSqlReportByPoints(0, Me.dateFrom, Me.dateTo), CommandType.Text, "Cognome, Nome")
            BkgLoader.AddTableToLoad(dsReport, "Punto1_ListaRiassuntiva", GetSqlReportByPoints(1, Me.dateFrom, Me.dateTo))
            BkgLoader.AddTableToLoad(dsReport, "Punto2_Esenzioni", GetSqlReportByPoints(2, Me.dateFrom, Me.dateTo))
            BkgLoader.AddTableToLoad(dsReport, "Punto3_CredCert", GetSqlReportByPoints(3, Me.dateFrom, Me.dateTo))
            BkgLoader.AddTableToLoad(dsReport, "Punto4_CredCertEvPart", GetSqlReportByPoints(4, Me.dateFrom, Me.dateTo))
            BkgLoader.AddTableToLoad(dsReport, "Punto5_CredAutocert", GetSqlReportByPoints(5, Me.dateFrom, Me.dateTo))
            BkgLoader.AddTableToLoad(dsReport, "Punto6_CredAutocertEvPart", GetSqlReportByPoints(6, Me.dateFrom, Me.dateTo))
            BkgLoader.AddTableToLoad(dsReport, "Punto7_CredMaster", GetSqlReportByPoints(7, Me.dateFrom, Me.dateTo))
            BkgLoader.AddTableToLoad(dsReport, "Punto8_CredAnn", GetSqlReportByPoints(8, Me.dateFrom, Me.dateTo))

            '20180719
            If Me.IDVingoloGruppoAnni <> -1 Then
                BkgLoader.AddTableToLoad(dsReport, "Punto9_VerificaVincoliAnni", GetSqlReportByPoints(9, Me.dateFrom, Me.dateTo))
            End If
            '--
            BkgLoader.AddTableToLoad(dsReport, "L_EvFormParticolari", "SELECT * FROM L_EvFormParticolari", CommandType.Text, "")

            Try
                If g.CompilatoInDebug Then
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore nela Creazione nel DB delle query per la struttura del file XSD", ex)
            End Try

            ' Runs the queued loads; any failure ends the report through OnStopReport and is
            ' logged.
            BkgLoader.LoadAllSchemaAndDataTables(False)
        Catch ex As Exception
            OnStopReport(Me, ex)
            ErrorLog.Log("Errore in caricamento dati per Report.", ex)
        End Try
    End Sub


    Protected Overrides Sub MakeSingleReport()

        Try

            Dim cr As CrystalDecisions.CrystalReports.Engine.ReportDocument = GetReportDocument()
            ' The single person's report uses the whole of dsReport as loaded.
            ReportUtils.LanciaReportCR9suDataset(cr, dsReport, "Stampa Estratti Conto", , fieldsFormula)

            OnStopReport(Me, Nothing)

        Catch ex As Exception
            OnStopReport(Me, ex)
            ErrorLog.Log("Errore HandleDataLoadedThreadPrincipale", ex)
        End Try

    End Sub

    Protected Overrides Sub MakeMultiReport(ByVal item4Print As Integer)

        Try
            Dim rowCnt As Integer
            Dim tb As DataTable 'Table da controllare su ogni area.
            Dim pIx, dtIx, ix As Integer 'Persona da controllare
            Dim PersonaDaConservare As Boolean
            Dim cr() As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim parzdsReport() As DataSet


            '01 Nel dataset globale, elimino le persone che non riguardano la chiamata attuale dalle righe.
            '===============================================================================
            '           Si deve fare qua in quanto con la lunga attesa 
            '           a volte tutti insieme sovraccaricano il database
            '===============================================================================
            For dtIx = 0 To dsReport.Tables.Count - 1
                ' Drops rows for people outside arrayIDPersonaReport from each table with an
                ' IDPersona column, then commits the deletions. Rows are walked backwards so
                ' deletions do not shift unvisited rows.
                If dsReport.Tables(dtIx).Columns.IndexOf("IDPersona") <> -1 Then
                    tb = dsReport.Tables(dtIx)
                    For rowCnt = tb.Rows.Count - 1 To 0 Step -1
                        pIx = CType(tb.Rows(rowCnt)("IDPersona"), Integer)
                        PersonaDaConservare = False
                        For ix = 0 To arrayIDPersonaReport.Length - 1
                            If pIx = CType(arrayIDPersonaReport.GetValue(ix), Integer) Then
                                PersonaDaConservare = True
                                Exit For
                            End If
                        Next
                        If Not PersonaDaConservare Then tb.Rows(rowCnt).Delete()
                    Next
                    tb.AcceptChanges()
                End If
            Next
            If g.CompilatoInDebug Then
            End If
            '04 Ciclo di export

            '10 Creazione del numero parti per i vari report
            Dim partNum As Integer = item4Print
            ' The part count is the number of people divided by the part size, rounded up. For 53
            ' people in parts of 20, 53 \ 20 = 2, plus 1 for the remainder of 13, gives 3 parts. A
            ' part size of 0 raises a division error that ends the run through the Catch, and no
            ' people gives 0 parts with nothing launched.
            Dim NumEcIteration As Integer = arrayIDPersonaReport.Length \ partNum
            If arrayIDPersonaReport.Length Mod partNum > 0 Then
                NumEcIteration = NumEcIteration + 1
            End If
            Dim partCnt As Integer


            'redim dataset e crystal report in base a numero iterazioni
            ReDim parzdsReport(NumEcIteration - 1), cr(NumEcIteration - 1)

            'Creazione dei vari DataSet (senza dati ma solo con le tabelle e i campi).
            For partCnt = 0 To NumEcIteration - 1

                cr(partCnt) = GetReportDocument()
                ' Each part starts as a full copy of the already trimmed dsReport and keeps only
                ' its own slice of people.
                parzdsReport(partCnt) = dsReport.Copy()

                'Ciclo su tutti i dataset.
                For dtIx = 0 To parzdsReport(partCnt).Tables.Count() - 1

                    'Ciclo su tutti le tabelle in cerca di quelle con il campo "IDPersona".
                    If parzdsReport(partCnt).Tables(dtIx).Columns.IndexOf("IDPersona") <> -1 Then
                        tb = parzdsReport(partCnt).Tables(dtIx)


                        '01 20060130 : mi pare un errore.
                        '03 20090126: Controllato a fondo. 
                        'Sono le tabelle, quelle vuote che devono restare, e dentro ci sono le righe degli utenti (PersonaDaConservare = True)
                        For rowCnt = tb.Rows.Count - 1 To 0 Step -1
                            pIx = CType(tb.Rows(rowCnt)("IDPersona"), Integer)
                            PersonaDaConservare = False
                            ' Part partCnt keeps array positions from partCnt*partNum up to the
                            ' smaller of the part's last position and the end of the array: with
                            ' 53 people and parts of 20, part 2 keeps positions 40 to 52.
                            For ix = partCnt * partNum To CType(IIf((partNum * (partCnt + 1) - 1) > arrayIDPersonaReport.Length - 1, arrayIDPersonaReport.Length - 1, partNum * (partCnt + 1) - 1), Integer)
                                If pIx = CType(arrayIDPersonaReport.GetValue(ix), Integer) Then
                                    PersonaDaConservare = True
                                    Exit For
                                End If
                            Next
                            If Not PersonaDaConservare Then tb.Rows(rowCnt).Delete()
                        Next

                        tb.AcceptChanges()
                    End If
                Next
            Next
            '04 Ciclo di stampa del dataset
            For partCnt = NumEcIteration - 1 To 0 Step -1
                ReportUtils.LanciaReportCR9suDataset(cr(partCnt), parzdsReport(partCnt), "Stampa Estratti Conto - Parte " & (partCnt + 1).ToString & " di " & NumEcIteration.ToString, , fieldsFormula)
                OnECDone(Me, Nothing, partCnt + 1, NumEcIteration)
            Next
            OnStopReport(Me, Nothing)
        Catch ex As Exception
            OnStopReport(Me, ex)
            ErrorLog.Log("Errore HandleDataLoadedThreadPrincipale", ex)
        End Try
    End Sub
    Private Function GetReportDocument() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim cr As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim mypath As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim localassembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(IIf(mypath.EndsWith("\"), mypath & "IXVEBEX.dll", mypath & "\IXVEBEX.dll"))

        ' Codes starting with "COM-MI" get one of the two logo variants; every other code gets the
        ' standard template.
        If IsiProxy.CodOrdine.StartsWith("COM-MI") Then
            If withLogo Then
                cr = CType(localassembly.CreateInstance("IXVEBEX.ReportEstrattiContoCOMMI_with_logo3"), CrystalDecisions.CrystalReports.Engine.ReportDocument)
            Else
                cr = CType(localassembly.CreateInstance("IXVEBEX.ReportEstrattiContoCOMMI_no_logo3"), CrystalDecisions.CrystalReports.Engine.ReportDocument)
            End If
        Else
            cr = CType(localassembly.CreateInstance("IXVEBEX.ReportEstrattiContoRP"), CrystalDecisions.CrystalReports.Engine.ReportDocument)
        End If

        'setto i margini del report in funzione dei parametri personalizzati
        Dim mymargin As CrystalDecisions.Shared.PageMargins = cr.PrintOptions.PageMargins

        ' Only margins set through SetReportMargins, meaning zero or more, replace the template's
        ' values. ApplyPageMargins then writes the combined set to the document.
        If CRtopMargin >= 0 Then mymargin.topMargin = CRtopMargin
        If CRbottomMargin >= 0 Then mymargin.bottomMargin = CRbottomMargin
        If CRleftMargin >= 0 Then mymargin.leftMargin = CRleftMargin
        If CRrightMargin >= 0 Then mymargin.rightMargin = CRrightMargin

        cr.PrintOptions.ApplyPageMargins(mymargin)

        Return cr
    End Function
End Class
