' Opens document templates in Word or Crystal Reports and fills them with data. A template's path
' is resolved by GetNomeStampa, which prefers or creates a personal copy over the default one. The
' mode passed in decides whether Word unlocks the template for editing or locks it so only form
' fields can be filled. Form-field printing first calls ApriStampaConWord, which returns the
' document, a scratch NewDoc and a name-to-index Collection, and then calls
' InserisciFormFieldDaSQL with those. Mail merge prints write a tab-delimited data file with
' CreaFileStampaUnioneDaSQL before a merge function attaches it. Text comparisons in this module,
' including document path and name matching, ignore case.
Option Compare Text

Imports System.Data.OleDb
Imports interop_Office97_Word
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO

''' <summary>
''' Word automation is late-sensitive to call order, so each opener below creates its own visible
''' Word instance rather than sharing one.
''' </summary>
Public Module ISIStampe
    <CLSCompliant(False)> _
       Public Function CreaCollectionDaDocumento(ByRef doc As Document) As Microsoft.VisualBasic.Collection
        Dim ff As FormField
        Dim c As New Microsoft.VisualBasic.Collection
        Dim i As Integer = 0

        For Each ff In doc.FormFields
            ' The counter advances even when Add fails, so the stored index stays aligned with the
            ' field's real position in the document.
            i += 1
            ' Collection keys are case-insensitive and must be unique, so a repeated name throws
            ' here; it is swallowed and the first field with that name keeps the key.
            Try
                c.Add(i, ff.Name)
            Catch ex As Exception
            End Try
        Next
        Return c
    End Function

    <CLSCompliant(False)> _
    Public Function ApriStampaConWord(ByVal NomeStampa As String, ByVal Modo As TipoAperturaStampa,
                                      ByRef Col As Microsoft.VisualBasic.Collection,
                                      Optional ByRef NewDoc As Document = Nothing, Optional ByVal UserID As String = "") As Document
        Dim Doc As Document = Nothing
        ' In ModificaStampa mode this call may copy the default template into the personal folder
        ' before returning the personal path.
        Dim NomeFile As String = GetNomeStampa(NomeStampa, Modo)
        Try
            If Not File.Exists(NomeFile) Then
                MessageBox.Show("La stampa " & vbNewLine & NomeFile & vbNewLine & "non esiste.", g.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If

            Dim appWord As New interop_Office97_Word.Application

            ' Cleared before any Word work, so if an exception follows, the caller's collection is
            ' Nothing rather than a stale one.
            Col = Nothing
            appWord.Visible = True
            If Modo = TipoAperturaStampa.ModificaStampa Then
                ' The blank document is created only when editing; InserisciFormField appends
                ' newly created form fields to it.
                NewDoc = appWord.Documents.Add()
            End If

            ' Positional arguments are FileName, ConfirmConversions and ReadOnly, so the template
            ' opens read-only in every mode except ModificaStampa.
            Doc = appWord.Documents.Open(NomeFile, True, Modo <> TipoAperturaStampa.ModificaStampa)

            appWord.ActiveWindow.View.Type = WdViewType.wdNormalView
            If Modo = TipoAperturaStampa.ModificaStampa Then
                'Doc is opened in editing mode
                If Doc.ProtectionType <> WdProtectionType.wdNoProtection Then Doc.Unprotect()
            Else
                'Doc is opened in read only mode
                If Doc.ProtectionType <> WdProtectionType.wdAllowOnlyFormFields Then Doc.Protect(WdProtectionType.wdAllowOnlyFormFields, True)
            End If
            appWord.WindowState = WdWindowState.wdWindowStateMaximize
            Col = CreaCollectionDaDocumento(Doc)
            If Modo = TipoAperturaStampa.ModificaStampa Then
                ' Tiles the template window and the new document window so both are visible while
                ' editing.
                appWord.Windows.Arrange()
            End If

        Catch ex As Exception
            ErrorLog.Log("ApriStampaConWord", ex, False, "", True, True, False)
        End Try
        ' Doc is returned even if a step after Open failed, in which case Col may still be
        ' Nothing.
        Return Doc
    End Function
    <CLSCompliant(False)>
    Public Function ApriStampaWordMailMerge(ByVal NomeStampa As String, DatiFileTitle As String, ByVal Modo As TipoAperturaStampa, Optional ByVal UserID As String = "") As Document
        Dim appWord As interop_Office97_Word.Application = Nothing
        Dim Doc As Document = Nothing
        ' Returns Nothing without a message when the data file is missing, unlike the template
        ' check above.
        Dim NomeFile As String = GetNomeStampa(NomeStampa, Modo)
        If Not File.Exists(NomeFile) Then
            MessageBox.Show("La stampa " & vbNewLine & NomeFile & vbNewLine & "non esiste.", g.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If
        ' The data file name is joined directly onto g.docPath, so DatiFileTitle must be relative
        ' to that folder.
        Dim fullDataFileTitle As String = g.docPath & DatiFileTitle
        If Not File.Exists(fullDataFileTitle) Then
            Return Nothing
        End If
        Try

            appWord = New interop_Office97_Word.Application
            appWord.Visible = True
            Doc = appWord.Documents.Open(NomeFile, True, Modo <> TipoAperturaStampa.ModificaStampa)
            appWord.ActiveWindow.View.Type = WdViewType.wdNormalView
            Select Case Modo
                Case Else
                    ' Every mode goes through Case Else, so the template is always unprotected
                    ' before the merge is configured.
                    If Doc.ProtectionType <> WdProtectionType.wdNoProtection Then Doc.Unprotect()
            End Select
            appWord.WindowState = WdWindowState.wdWindowStateMaximize


            ' Resetting the type to not-a-merge-document first drops any data source already
            ' attached to the template, before it is made a form-letter main document again.
            Doc.MailMerge.MainDocumentType = WdMailMergeMainDocType.wdNotAMergeDocument
            Doc.MailMerge.MainDocumentType = WdMailMergeMainDocType.wdFormLetters
            ' Positional arguments after the name and format are ConfirmConversions, ReadOnly,
            ' LinkToSource and AddToRecentFiles; the empty strings are the source passwords and
            ' connection details.
            Doc.MailMerge.OpenDataSource(fullDataFileTitle, WdOpenFormat.wdOpenFormatAuto, False, True, True, False, "", "", False, "", "", "", "", "")
            Doc.MailMerge.ViewMailMergeFieldCodes = 9999998
        Catch ex As Exception
            ErrorLog.Log("ApriStampaWordMailMerge2", ex, False, "NomeStampa=" & NomeStampa & " DatiFileTitle" & DatiFileTitle & " Modo" & Modo.ToString, True, True, False)
        End Try
        Return Doc
    End Function
    ''' <summary>
    ''' Holds the last document opened by ApriStampaWordMailMerge2 so App_DocumentBeforeClose can
    ''' recognise it; cleared after that handler saves it or when opening fails.
    ''' </summary>
    Private WordMailMerge2Doc As Document
    Public Sub ApriStampaWordMailMerge2(ByVal NomeStampa As String, DatiFileName As String,
                                            ByVal Modo As TipoAperturaStampa, Optional ByVal UserID As String = "", Optional wordFilePassword As String = "",
                                            Optional ByVal UnlinkDataSourceBeforeClosingIfOpenedInEditingMode As Boolean = False)
        Dim NomeFileStampa As String
        Dim appWord As interop_Office97_Word.Application = Nothing
        Dim Doc As Document = Nothing

        If Not WordMailMerge2Doc Is Nothing Then
            Doc = WordMailMerge2Doc
        End If
        Try
            ' Resolve the template and verify both files before starting Word, so no Word instance
            ' is left open on a missing file.
            NomeFileStampa = GetNomeStampa(NomeStampa, Modo)
            If Not File.Exists(NomeFileStampa) Then
                MessageBox.Show("La stampa " & vbNewLine & NomeFileStampa & vbNewLine & "non esiste.", g.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If Not File.Exists(DatiFileName) Then
                MessageBox.Show("La i dati " & vbNewLine & DatiFileName & vbNewLine & "non esistono.", g.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            appWord = New interop_Office97_Word.Application

            appWord.Visible = True
            Doc = appWord.Documents.Open(NomeFileStampa, True, Modo <> TipoAperturaStampa.ModificaStampa)
            appWord.ActiveWindow.View.Type = WdViewType.wdNormalView
            Select Case Modo
                Case Else
                    If Doc.ProtectionType <> WdProtectionType.wdNoProtection Then Doc.Unprotect()
            End Select
            appWord.WindowState = WdWindowState.wdWindowStateMaximize
            Doc.MailMerge.MainDocumentType = WdMailMergeMainDocType.wdNotAMergeDocument
            Doc.MailMerge.MainDocumentType = WdMailMergeMainDocType.wdFormLetters
            ' The same password is passed as PasswordDocument, PasswordTemplate,
            ' WritePasswordDocument and WritePasswordTemplate, so a protected data file opens with
            ' one password.
            Doc.MailMerge.OpenDataSource(DatiFileName, WdOpenFormat.wdOpenFormatAuto, False, True, True,
                                         False, wordFilePassword, wordFilePassword, False, wordFilePassword, wordFilePassword, "", "", "")
            ' Edit mode shows the merge field codes (-1 is True) so the template can be changed;
            ' other modes show merged data (0 is False).
            If Modo = TipoAperturaStampa.ModificaStampa Then
                Doc.MailMerge.ViewMailMergeFieldCodes = -1
            Else
                Doc.MailMerge.ViewMailMergeFieldCodes = 0
            End If
            WordMailMerge2Doc = Doc
            If UnlinkDataSourceBeforeClosingIfOpenedInEditingMode AndAlso Modo = TipoAperturaStampa.ModificaStampa Then
                ' The handler is attached to this Word instance only when editing and the caller
                ' asks for it; in every other case the data source stays linked when the document
                ' closes.
                AddHandler appWord.DocumentBeforeClose, AddressOf App_DocumentBeforeClose
            End If

        Catch ex As Exception
            ErrorLog.Log("ApriStampaWordMailMerge2", ex, False, "NomeStampa=" & NomeStampa & " DatiFileName" & DatiFileName & " Modo" & Modo.ToString, True, True, False)

            ' On failure the half-opened document and its Word instance are closed so no orphaned
            ' Word process remains.
            If Not IsNothing(Doc) Then
                Doc.Close()
            End If
            If Not IsNothing(appWord) Then
                appWord.Quit()
            End If
            WordMailMerge2Doc = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Word raises this for every document the instance closes; only the one held in
    ''' WordMailMerge2Doc is matched, by folder and file name.
    ''' </summary>
    Private Sub App_DocumentBeforeClose(ByVal Doc As Document, ByRef Cancel As Boolean)
        If WordMailMerge2Doc IsNot Nothing AndAlso (WordMailMerge2Doc.Path = Doc.Path And WordMailMerge2Doc.Name = Doc.Name) Then
            ' A read-only document cannot be saved, so it is left as it is.
            If Doc.ReadOnly Then
                Exit Sub
            End If
            Doc.MailMerge.ViewMailMergeFieldCodes = -1
            ' Detaches the data source before saving, so the stored template no longer points at
            ' the data file it was edited with.
            Doc.MailMerge.MainDocumentType = WdMailMergeMainDocType.wdNotAMergeDocument
            Doc.Save()
            ' Cleared so that later closes of any document, including this one, are not handled
            ' again.
            WordMailMerge2Doc = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Turns a tab-delimited text file, such as one written by CreaFileStampaUnioneDaSQL, into a
    ''' Word table saved as a new document.
    ''' </summary>
    Public Sub CreaFileWordConTabellaConteneteFileDiTesto(ByVal txtSourceFile As String, ByVal newWordDestinationFile As String, Optional ByVal password As String = "")
        Dim app As interop_Office97_Word.Application = Nothing
        Dim doc As Document = Nothing
        Try
            ' A missing source file ends the call silently with no destination written.
            If Not (File.Exists(txtSourceFile)) Then Exit Sub
            ' Any existing destination is removed first so SaveAs always writes a fresh file.
            If File.Exists(newWordDestinationFile) Then File.Delete(newWordDestinationFile)
            app = New interop_Office97_Word.Application
            doc = app.Documents.Add()
            doc.ActiveWindow.Selection.InsertFile(txtSourceFile, , False)
            doc.ActiveWindow.Selection.WholeStory()
            ' Each tab becomes a cell boundary and each line a row, so the first line of the text
            ' file becomes the header row.
            doc.ActiveWindow.Selection.ConvertToTable(Separator:=WdTableFieldSeparator.wdSeparateByTabs)

            If password <> "" Then
                ' Positional arguments are FileName, FileFormat, LockComments, Password,
                ' AddToRecentFiles and WritePassword, so one password guards both opening and
                ' changing the file.
                doc.SaveAs(newWordDestinationFile, WdSaveFormat.wdFormatDocument,
                                  , password, False, password)
            Else
                doc.SaveAs(newWordDestinationFile, WdSaveFormat.wdFormatDocument,
                                  , , False)
            End If
            ' The text source is deleted only after SaveAs succeeds; if anything above throws, it
            ' is kept.
            If File.Exists(txtSourceFile) Then File.Delete(txtSourceFile)
        Catch ex As Exception
            ErrorLog.Log("Errore nella creazione del documento di word con la tabella dei dati.", ex, False, "txtSourceFile=" & txtSourceFile & " newWordDestinationFile" & newWordDestinationFile, True, True, False)

        Finally
            ' The document was already saved, so closing without saving discards nothing; this
            ' runs on success and on error so Word always quits.
            If Not IsNothing(doc) Then doc.Close(WdSaveOptions.wdDoNotSaveChanges)
            If Not IsNothing(app) Then app.Quit()
        End Try


    End Sub
    ''' <summary>
    ''' Writes the query result as a tab-delimited file with a header row of column names, for use
    ''' as a mail merge data source; returns False on no data or on error.
    ''' </summary>
    Public Function CreaFileStampaUnioneDaSQL(ByVal Conn As OleDb.OleDbConnection, ByVal SQL As String,
                                              ByVal FileName As String,
                                              Modo As TipoAperturaStampa) As Boolean
        Dim sw As StreamWriter = Nothing
        Dim dt As New DataTable
        Try
            DataUtils.LoadSchemaAndData(Conn, dt, SQL, "", True, CommandType.Text, Nothing)
            ' Only printing needs real rows; editing a template goes ahead with an empty result so
            ' the field names are still available.
            If Modo <> TipoAperturaStampa.ModificaStampa Then
                If dt.Rows.Count = 0 Then
                    MessageBox.Show("Nessun dato da stampare", g.AppTitle, MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)
                    Return False
                End If
            End If
            sw = New StreamWriter(FileName, False)
            For i As Integer = 0 To dt.Columns.Count - 1
                ' Header names are written as they are, while the placeholder and data rows below
                ' are cleaned of tabs, line breaks and double quotes.
                sw.Write(dt.Columns(i).ColumnName)
                If i < dt.Columns.Count - 1 Then sw.Write(ControlChars.Tab)
            Next
            sw.Write(ControlChars.NewLine)
            ' In edit mode a sample row of "_Name_" placeholders comes first, so the template
            ' shows recognisable values even when the query returns no rows.
            If Modo = TipoAperturaStampa.ModificaStampa Then
                For i As Integer = 0 To dt.Columns.Count - 1
                    Dim Campo As String = "_" & dt.Columns(i).ColumnName & "_"
                    ' Tabs become spaces, CR-LF pairs become ", " and each double quote becomes
                    ' two single quotes, keeping one record per line and one value per tab; for
                    ' example a value He said "hi", then a line break, then bye is written as He
                    ' said ''hi'', bye.
                    Campo = Campo.Replace(ControlChars.Tab, " ").Replace(ControlChars.NewLine, ", ").Replace(Chr(34), "''")
                    sw.Write(Campo)
                    If i < dt.Columns.Count - 1 Then sw.Write(ControlChars.Tab)
                Next
                sw.Write(ControlChars.NewLine)
                For r As Integer = 0 To dt.Rows.Count - 1
                    For i As Integer = 0 To dt.Columns.Count - 1
                        sw.Write(dt.Rows(r)(i).ToString.Replace(ControlChars.Tab, " ").Replace(ControlChars.NewLine, ", ").Replace(Chr(34), "''"))
                        If i < dt.Columns.Count - 1 Then sw.Write(ControlChars.Tab)
                    Next
                    sw.Write(ControlChars.NewLine)
                Next
            Else
                For r As Integer = 0 To dt.Rows.Count - 1
                    For i As Integer = 0 To dt.Columns.Count - 1
                        sw.Write(dt.Rows(r)(i).ToString.Replace(ControlChars.Tab, " ").Replace(ControlChars.NewLine, ", ").Replace(Chr(34), "''"))
                        If i < dt.Columns.Count - 1 Then sw.Write(ControlChars.Tab)
                    Next
                    sw.Write(ControlChars.NewLine)
                Next
            End If
            ' Closing flushes the buffered text; the catch block closes the writer too so the file
            ' is not left locked.
            sw.Close()
            Return True
        Catch ex As Exception
            If Not sw Is Nothing Then
                sw.Close()
            End If
            ErrorLog.Log("CreaFileStampaUnioneDaSQL", ex, False, "", True, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Chooses between the personal template folder (g.docPersPath) and the default one
    ''' (g.docPath); the paths are plain concatenation of folder and name.
    ''' </summary>
    Public Function GetNomeStampa(ByVal NomeStampa As String, Modo As TipoAperturaStampa) As String
        Dim NomeFileStampa As String
        Select Case Modo
            Case TipoAperturaStampa.Stampa
                ' Plain printing uses the personal copy when it exists and otherwise falls back to
                ' the default template.
                If File.Exists(g.docPersPath & NomeStampa) Then
                    NomeFileStampa = g.docPersPath & NomeStampa
                Else
                    NomeFileStampa = g.docPath & NomeStampa
                End If
            Case TipoAperturaStampa.StampaPersonalizzata
                NomeFileStampa = g.docPersPath & NomeStampa
            Case TipoAperturaStampa.StampaPredefinita
                NomeFileStampa = g.docPath & NomeStampa
            Case TipoAperturaStampa.ModificaStampa
                ' Editing always works on the personal copy: the default template is copied there
                ' once, without overwriting, so the default is never modified.
                If Not File.Exists(g.docPersPath & NomeStampa) AndAlso File.Exists(g.docPath & NomeStampa) Then
                    File.Copy(g.docPath & NomeStampa, g.docPersPath & NomeStampa, False)
                End If
                NomeFileStampa = g.docPersPath & NomeStampa
            Case Else
                ' Unknown modes yield an empty name, which callers then fail to find as a file.
                NomeFileStampa = ""
        End Select
        Return NomeFileStampa
    End Function
    <CLSCompliant(False)>
    Public Function InserisciFormFieldDaSQL(ByVal Conn As OleDbConnection, ByVal SQL As String, ByVal doc As Document,
                                          ByVal NewDoc As Document, ByVal col As Microsoft.VisualBasic.Collection,
                                          Optional ByVal Quanti As Integer = 1,
                                          Optional modo As TipoAperturaStampa = TipoAperturaStampa.Stampa) As Boolean
        Dim dt As New DataTable
        Try
            ' Only ModificaStampa turns on field creation; every other mode fills existing fields.
            DataUtils.LoadSchemaAndData(Conn, dt, SQL, "", True, CommandType.Text, Nothing)
            Dim CreaCampo As Boolean = modo = TipoAperturaStampa.ModificaStampa
            Return InserisciFormFieldDaDataTable(dt, doc, NewDoc, col, Quanti, CreaCampo)
        Catch ex As Exception
            ErrorLog.Log("InserisciFormFieldDaSQL", ex, False, "", True, True, False)
            Return False
        End Try
    End Function


    <CLSCompliant(False)>
    Public Function InserisciFormFieldDaDataTable(ByVal dt As DataTable,
                                                  ByVal doc As Document,
                                                  ByVal NewDoc As Document, ByVal col As Microsoft.VisualBasic.Collection,
                                                  ByVal Quanti As Integer,
                                                  ByVal CreaCampo As Boolean) As Boolean
        ' Uses only the first row of the table; an empty table throws on Rows(0), which is logged
        ' and returns False.
        Dim Valore As String
        Try

            For j As Integer = 0 To dt.Columns.Count - 1
                Valore = dt.Rows(0)(j).ToString
                InserisciFormField(doc, NewDoc, dt.Columns(j).ColumnName, Valore, col, CreaCampo)
                ' Repeated copies of a field are named with a numeric suffix from 2 upward; for
                ' column Nome with Quanti = 3 the fields Nome, Nome2 and Nome3 all receive the
                ' same value.
                If Quanti > 1 Then
                    For I As Integer = 2 To Quanti
                        InserisciFormField(doc, NewDoc, dt.Columns(j).ColumnName & I.ToString, Valore, col, CreaCampo)
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            ErrorLog.Log("", ex, False, "", True, True, False)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Looks up NomeFF in the collection from CreaCollectionDaDocumento. A known field is filled
    ''' with Valore unless creating. An unknown field is added to NewDoc only when CreaFormField is
    ''' set.
    ''' </summary>
    <CLSCompliant(False)>
    Public Sub InserisciFormField(ByVal doc As Document, ByVal NewDoc As Document, ByVal NomeFF As String, ByVal Valore As String, ByVal col As Microsoft.VisualBasic.Collection, Optional ByVal CreaFormField As Boolean = False)
        ' Bare line feeds are removed before the value is written into Word.
        Valore = Valore.Replace(ControlChars.Lf, "")
        Dim NomeFormField As Object
        NomeFormField = Nothing
        Try
            ' Collection.Item throws when the key is absent, so the catch block below is the
            ' "field not found" path.
            NomeFormField = col.Item(NomeFF)
        Catch ex As Exception
            If doc.ReadOnly Then Exit Sub

            ' The lookup threw before assigning, so NomeFormField is still Nothing at this point.
            If NomeFormField Is Nothing Then
                If CreaFormField Then
                    If NewDoc.ProtectionType <> WdProtectionType.wdNoProtection Then NewDoc.Unprotect()
                    ' The range covers the last character of NewDoc; a line break is added and the
                    ' range taken again so each created field lands on its own new line at the
                    ' end.
                    Dim rng As interop_Office97_Word.Range = NewDoc.Range(NewDoc.Range.End - 1, NewDoc.Range.End)
                    rng.InsertAfter(ControlChars.NewLine)
                    rng = NewDoc.Range(NewDoc.Range.End - 1, NewDoc.Range.End)

                    ' CREARE CAMPI
                    Dim FF As FormField
                    FF = NewDoc.FormFields.Add(rng, WdFieldType.wdFieldFormTextInput)
                    FF.OwnStatus = True
                    ' The field name is also used as its default text, help text, status text and
                    ' shown result, so the new field is labelled with its own name.
                    FF.TextInput.Default = NomeFF
                    FF.Name = NomeFF
                    FF.HelpText = NomeFF
                    FF.StatusText = NomeFF
                    FF.Result = NomeFF
                End If
                Exit Sub
            End If
        End Try

        If Not CreaFormField Then
            Try
                If Valore.Length > 255 Then
                    'per la mezzo a problema nel restituire piu' di 255 caratteri da un formfiled inserito in un documento esterno
                    If doc.ProtectionType <> WdProtectionType.wdNoProtection Then doc.Unprotect()
                    ' Long values are inserted as plain text just before the field, which requires
                    ' the document to be unprotected, and the field result is then cleared so the
                    ' text is not shown twice.
                    doc.FormFields.Item(NomeFormField).Range.InsertBefore(Valore)
                    doc.Protect(WdProtectionType.wdAllowOnlyFormFields, True)
                    doc.FormFields.Item(NomeFormField).Result = ""
                    If doc.ProtectionType <> WdProtectionType.wdAllowOnlyFormFields Then doc.Protect(WdProtectionType.wdAllowOnlyFormFields, True)
                Else
                    ' Errors while filling a single field are ignored so the remaining fields are
                    ' still processed.
                    doc.FormFields.Item(NomeFormField).Result = Valore
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Loads a Crystal report template, points its tables at the given database and shows it in a
    ''' modal viewer.
    ''' </summary>
    Public Sub LanciaReport(ByRef rptFileTitle As String, ByVal dbFileName As String, dbPassword As String, _
                            Optional ByVal RecordSelectionFormula As String = "", _
                            Optional ByVal Formulas() As String = Nothing, _
                            Optional ByVal DisplayGroupTree As Boolean = False)
        Dim ReportViewer As New frmStampeViewer
        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        Try
            rpt = LoadReportDocument(rptFileTitle)
            ' LoadReportDocument has already shown a warning or logged the error, so this exits
            ' quietly.
            If rpt Is Nothing Then Exit Sub
            SetupReportDocument(rpt, dbFileName, dbPassword, RecordSelectionFormula, Formulas)
            ReportViewer.CrystalReportDocument = rpt
            ReportViewer.crv.ShowGroupTreeButton = True
            ' The viewer is modal, so this call returns only after the user closes the report.
            ReportViewer.ShowDialog()
        Catch ex As Exception
            ErrorLog.Log("LanciaReport " & vbNewLine & _
                         "rptFileTitle = " & rptFileTitle & vbNewLine & _
                         "dbFileName = " & dbFileName & vbNewLine & _
                         "StackTrace = " & ex.StackTrace & vbNewLine & _
                         "---------------" & vbNewLine, ex, False, "", True, True, False)
        End Try

    End Sub
    ''' <summary>
    ''' Margins are given in centimetres and converted to twips at 567 per centimetre; for example
    ''' 1.5 becomes CInt(850.5) = 850, as CInt rounds halves to the even number.
    ''' </summary>
    Public Sub SetReportMargins(ByRef rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument, TopMargin As Double, BottomMargin As Double, LeftMargin As Double, RightMargin As Double)
        Try
            Dim margins As CrystalDecisions.Shared.PageMargins = rpt.PrintOptions.PageMargins
            With margins
                .topMargin = CInt(TopMargin * 567)
                .bottomMargin = CInt(BottomMargin * 567)
                .leftMargin = CInt(LeftMargin * 567)
                .rightMargin = CInt(RightMargin * 567)
            End With
            ' Changing the copied margins has no effect until they are applied back to the print
            ' options.
            rpt.PrintOptions.ApplyPageMargins(margins)
        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try
    End Sub

    Public Function LoadReportDocument(rptFileTitle As String) As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim rpt As New ReportDocument

        Try
            ' Uses Stampa mode, so a personal copy of the report takes priority over the default
            ' one.
            Dim NomeFileStampa As String = GetNomeStampa(rptFileTitle, TipoAperturaStampa.Stampa)
            If File.Exists(NomeFileStampa) Then
                rpt.Load(NomeFileStampa)

                Return rpt
            Else
                MessageBox.Show("Impossibile trovare la stampa" & vbNewLine & rptFileTitle, g.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return Nothing
            End If
        Catch ex As Exception
            ErrorLog.Log("LanciaReport " & vbNewLine & _
                         "rptFileTitle = " & rptFileTitle & vbNewLine & _
                         "dbFileName = " & g.dbFileName & vbNewLine & _
                         "StackTrace = " & ex.StackTrace & vbNewLine & _
                         "---------------" & vbNewLine, ex, False, "", True, True, False)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Sets the database connection on every table of the report and of each subreport, then the
    ''' record filter and formula fields.
    ''' </summary>
    Public Sub SetupReportDocument(ByRef rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument, _
                                      ByVal dbFileName As String, _
                                      ByVal dbPassword As String, _
                                      Optional ByVal RecordSelectionFormula As String = "", _
                                      Optional ByVal Formulas() As String = Nothing)
        Try
            Dim LogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo
            For Each rpt_Table As CrystalDecisions.CrystalReports.Engine.Table In rpt.Database.Tables
                LogOnInfo = rpt_Table.LogOnInfo
                ' The database file name is used as both server and database name, with its
                ' password, for each table.
                LogOnInfo.ConnectionInfo.ServerName = dbFileName
                LogOnInfo.ConnectionInfo.DatabaseName = dbFileName
                LogOnInfo.ConnectionInfo.Password = dbPassword
                rpt_Table.ApplyLogOnInfo(LogOnInfo)
            Next
            For Each rptObj As CrystalDecisions.CrystalReports.Engine.ReportObject In rpt.ReportDefinition.ReportObjects
                If TypeOf rptObj Is CrystalDecisions.CrystalReports.Engine.SubreportObject Then
                    Dim rptSubreportObj As CrystalDecisions.CrystalReports.Engine.SubreportObject = CType(rptObj,  _
                    CrystalDecisions.CrystalReports.Engine.SubreportObject)
                    ' Subreports keep their own table connections, so each one is opened and given
                    ' the same logon details as the main report.
                    Dim ReportSource As CrystalDecisions.CrystalReports.Engine.ReportDocument = rpt.OpenSubreport(rptSubreportObj.SubreportName)
                    For Each rpt_Table As CrystalDecisions.CrystalReports.Engine.Table In ReportSource.Database.Tables
                        LogOnInfo = rpt_Table.LogOnInfo
                        LogOnInfo.ConnectionInfo.ServerName = dbFileName
                        LogOnInfo.ConnectionInfo.DatabaseName = dbFileName
                        LogOnInfo.ConnectionInfo.Password = dbPassword
                        rpt_Table.ApplyLogOnInfo(LogOnInfo)
                    Next
                End If
            Next
            ' An empty filter leaves the report's own selection formula in place.
            If RecordSelectionFormula <> "" Then rpt.RecordSelectionFormula = RecordSelectionFormula
            If Not Formulas Is Nothing Then
                ' Formulas is read in pairs: even positions hold a formula field name, the next
                ' position its new text, so {"Titolo", "'Elenco'"} sets field Titolo; an
                ' odd-length array throws on the last pair and the error is logged.
                For I As Integer = 0 To Formulas.Length - 1 Step 2
                    rpt.DataDefinition.FormulaFields(Formulas(I)).Text = Formulas(I + 1)
                Next
            End If
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub
End Module
