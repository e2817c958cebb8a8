Option Compare Text

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.Reflection


''' <summary>
''' Writes the rows to a temporary Word data document, then opens a template in WrdApp with that
''' document attached as its mail merge source.
''' </summary>
Public Class WordPrint
    Implements IDisposable

    Private TempTxtDataFile As String           '--> File che verra creato in automatico ad ogni chiamata di LoadWordMailMergeDocument per contenere i dati
    Private TempDocDataFile As String           '--> File che verra creato in automatico ad ogni chiamata di LoadWordMailMergeDocument per contenere i dati come Documento Word (Vedi Pwd4DocDataFile).
    Private Pwd4DocDataFile As String           '--> Password del Documento Word che conterra i dati.
    Private WrdApp As interop_Office97_Word.Application
    Private WrdDoc As interop_Office97_Word.Document


    Public Enum WordPrintLoadMode As Integer
        LoadWordFileFullPathName = 0    '--> L'ultimo controllo Dati JCKCTL e' la fullPathName del documento Word da caricare in modalita read-only
        IsiWordPrintAutoSelect = 1      '--> Carica il WordPrint con un file Dati Agggiornato. Se esiste il file dei dati nell'Area Dati (non condivisa) utente lo carica altrimenti lo carica dall'Area Dati condivisa
        IsiWordPrintDefaultVersion = 2  '--> Carica il WordPrint presente nel file Agggiornato dell'Area Dati condivisa
        IsiWordPrintUserVersion = 3     '--> Carica il WordPrint personalizzato e gia aggiornato presente nel File dei Dati utente
        IsiWordEditUserVersion = 4      '--> Carica il documento in modalita' editing. Se non esite il file dei dati nell'Area Dati (non condivisa) utente, lo copia da quella condivisa
    End Enum


    ''' <summary>
    ''' Only these two values set a merge type. Any other value leaves the template as
    ''' wdNotAMergeDocument.
    ''' </summary>
    Public Enum WordMailMergeType As Integer
        wdMailingLabels = 0
        wdFormLetters = 1
    End Enum

    Public Sub New()
        Try

            Dim i As New Random
            ' Both names are the temp folder plus a fixed prefix, four random numbers and ".temp".
            ' One Random instance supplies all eight numbers, so successive calls give different
            ' values.
            TempTxtDataFile = Path.GetTempPath & "~lnt100ABCDtx9sa876k45" & i.Next(10000, Integer.MaxValue).ToString() & i.Next(20000, Integer.MaxValue).ToString() & i.Next(30000, Integer.MaxValue).ToString() & i.Next(Integer.MaxValue).ToString() & ".temp"

            TempDocDataFile = Path.GetTempPath & "~lnt100ABCEdo9sa876nb6" & i.Next(10000, Integer.MaxValue).ToString() & i.Next(20000, Integer.MaxValue).ToString() & i.Next(30000, Integer.MaxValue).ToString() & i.Next(Integer.MaxValue).ToString() & ".temp"

            Pwd4DocDataFile = "mywordpwd"

            ' One visible Word instance per WordPrint object. It is reused for the template and
            ' released in Dispose.
            WrdApp = New interop_Office97_Word.Application

            DeleteTempFile()

        Catch ex As Exception
            ' Errors are only logged. The object is still returned, possibly without WrdApp.
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    ' Procedure : LoadWordMailMergeDocument
    ' Date      : 03/02/2007
    ' Purpose   : Carica il modello Word da stampare con i dati passati allInterno del parametro RowArray.
    '             I campi nella Mail Merge debbono essere numerati a partire dalla posizione 0
    ' Parametri
    ' RowArray  : Array di righe contenente i dati da stampare
    ' WordMailMergeDocumentPathName
    '           : File da caricare
    ' DocumentLoadMode
    '           : Modalità di caricamento del documento
    '           : WordPrintLoadMode.LoadWordFileFullPathName: L'ultimo controllo Dati JCKCTL e la FullPathName del documento Word
    '           : WordPrintLoadMode.IsiWordPrintAutoSelect: Il caricamento del WordPrint avviene con la seguente regola:
    '                   < Cerca nell'Area dei Dati Personale se è già presente il WordPrint Personalizzato e Aggiornato. 
    '                      Se non è presente carica quello Predefinito dall'Area Dalti Generale (vale anche per selezione campioni)
    '          : WordPrintLoadMode.IsiWordPrintDefaultVersion: Carica sempre il WordPrint Predefinito dell'Area Dati Generale
    '          : WordPrintLoadMode.IsiWordPrintUserVersion: Carica sempre il WordPrint Personalizzato dell'Area Dati Personale
    '
    '---------------------------------------------------------------------------------------
    Public Sub LoadWordMailMergeDocument(ByVal RowArray() As DataRow, _
                                         ByVal WordMailMergeDocumentPathName As String, _
                                         ByVal WordMailMergeDocumentType As WordMailMergeType, _
                                         ByVal DocumentLoadMode As WordPrintLoadMode)
        Dim sw As StreamWriter = Nothing
        Try

            ' Pwd4DocDataFile is never restored here. After one edit-mode call, every later call
            ' on this instance also saves and opens the data file without a password.
            If DocumentLoadMode = WordPrintLoadMode.IsiWordEditUserVersion Then
                Pwd4DocDataFile = ""
            End If

            DeleteTempFile()

            ' This is checked after DeleteTempFile, so an empty call still removes the previous
            ' data files. The exception goes to this method's catch and is only logged, never
            ' passed to the caller.
            If RowArray.Length = 0 Then
                Throw New Exception("Errore: Nessun dato da stampare.")
            End If

            Dim r As DataRow
            Dim i, k As Integer

            sw = System.IO.File.CreateText(TempTxtDataFile)

            'Prima riga (titoli colonne)

            For i = 0 To RowArray(0).Table.Columns.Count - 1
                If i > 0 Then
                    sw.Write(vbTab)
                End If
                sw.Write(RowArray(0).Table.Columns(i).ColumnName)
            Next

            sw.WriteLine()

            For k = 0 To RowArray.Length - 1

                r = RowArray(k)

                'Riga Dati

                For i = 0 To RowArray(0).Table.Columns.Count - 1
                    If i > 0 Then
                        sw.Write(vbTab)
                    End If

                    ' Each value is flattened onto one tab-separated line. A CR or LF would start
                    ' a new record, and a tab would shift the columns. Line breaks become the text
                    ' "^l", which CreateTempWordDataSoruceFile turns back into breaks. Tabs become
                    ' spaces and are lost.
                    sw.Write(CStr(Utils.NullToZero(r.Item(i), " ")).Replace(vbCrLf, "^l").Replace(vbCr, "^l").Replace(vbLf, "^l").Replace(vbTab, " "))
                Next

                sw.WriteLine()

            Next

            ' The writer is closed before Word reads the file, so all rows are flushed.
            sw.Close()

            CreateTempWordDataSoruceFile(RowArray(0).Table.Columns.Count)

            LaunchWordMailMergeDocument(WordMailMergeDocumentPathName, WordMailMergeDocumentType, DocumentLoadMode)

        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
            ' Releases the text file if writing stopped partway, so DeleteTempFile can remove it.
            If sw IsNot Nothing Then
                sw.Close()
            End If

        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    ' Procedure : LoadWordMailMergeDocument
    ' Date      : 03/02/2007
    ' Purpose   : Carica il modello Word da stampare con i dati passati allInterno del parametro dt.
    '             I campi nella Mail Merge debbono essere numerati a partire dalla posizione 0
    ' Parametri

    ' dt        : DataTable da stampare
    ' DocumentLoadMode
    '           : Modalità di caricamento del documento
    '           : WordPrintLoadMode.LoadWordFileFullPathName: L'ultimo controllo Dati JCKCTL e la FullPathName del documento Word
    '           : WordPrintLoadMode.IsiWordPrintAutoSelect: Il caricamento del WordPrint avviene con la seguente regola:
    '                   < Cerca nell'Area dei Dati Personale se è già presente il WordPrint Personalizzato e Aggiornato. 
    '                      Se non è presente carica quello Predefinito dall'Area Dalti Generale (vale anche per selezione campioni)
    '          : WordPrintLoadMode.IsiWordPrintDefaultVersion: Carica sempre il WordPrint Predefinito dell'Area Dati Generale
    '          : WordPrintLoadMode.IsiWordPrintUserVersion: Carica sempre il WordPrint Personalizzato dell'Area Dati Personale
    '
    '---------------------------------------------------------------------------------------
    Public Sub LoadWordMailMergeDocument(ByVal dt As DataTable, _
                                         ByVal WordMailMergeDocumentPathName As String, _
                                         ByVal WordMailMergeDocumentType As WordMailMergeType, _
                                         ByVal DocumentLoadMode As WordPrintLoadMode)

        Try
            ' For an empty table the upper bound is -1 and the array has zero elements. The
            ' row-array overload then raises its "no data" error.
            Dim RowArray(dt.Rows.Count - 1) As DataRow
            Dim i As Integer

            For i = 0 To dt.Rows.Count - 1
                RowArray(i) = dt.Rows(i)
            Next

            ' Errors inside the row-array overload are logged there. This catch only sees failures
            ' while copying rows, such as a Nothing table.
            LoadWordMailMergeDocument(RowArray, WordMailMergeDocumentPathName, WordMailMergeDocumentType, DocumentLoadMode)

        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try


    End Sub

    ''' <summary>
    ''' Each file is deleted in its own Try, so failing to delete one does not stop the other.
    ''' Errors here are silently ignored.
    ''' </summary>
    Private Sub DeleteTempFile()
        Try
            '-- Elimina eventuali temp creati 
            Try
                If File.Exists(TempTxtDataFile) Then
                    File.Delete(TempTxtDataFile)
                End If
            Catch ex As Exception

            End Try
            Try
                If File.Exists(TempDocDataFile) Then
                    File.Delete(TempDocDataFile)
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ErrorLog.Log("Errore nell'eliminazione dei dati temporanei", ex, False, "", True, True, False)
        End Try

    End Sub


    '---------------------------------------------------------------------------------------
    ' Procedure : CreateTempWordDataSoruceFile
    ' Date      : 19/01/2007
    ' Purpose   : Carica il Data File Tempororaneo utilizzato come sorgente dati negli WordPrint
    '---------------------------------------------------------------------------------------
    '
    Private Sub CreateTempWordDataSoruceFile(ByVal ColumnNumber As Integer)
        Dim wrdDataApp As interop_Office97_Word.Application = Nothing
        Dim wrdDataDoc As interop_Office97_Word.Document = Nothing
        Try

            ' Without the text file no data document is created. LaunchWordMailMergeDocument then
            ' fails on its TempDocDataFile check.
            If Not File.Exists(TempTxtDataFile) Then Return

            ' Removes a data document left by an earlier call. A failed delete is ignored, and
            ' SaveAs then meets the existing file.
            Try
                If File.Exists(TempDocDataFile) Then
                    File.Delete(TempDocDataFile)
                End If
            Catch ex As Exception

            End Try

            ' A separate Word instance builds the data file. It is closed and quit in Finally on
            ' every path, so the user's visible instance never shows this document.
            wrdDataApp = New interop_Office97_Word.Application

            '-- Crea un nuovo documento e preleva il dato da TempTxtDataFile
            '-- poi lo converte nella tabella che andrà a formare il datasource

            wrdDataDoc = wrdDataApp.Documents.Add(System.Reflection.Missing.Value, System.Reflection.Missing.Value)
            wrdDataDoc.ActiveWindow.Selection.InsertFile(TempTxtDataFile, Missing.Value, False, Missing.Value, Missing.Value)

            wrdDataDoc.ActiveWindow.Selection.WholeStory()

            ' Splits on tabs into exactly ColumnNumber columns. The header line becomes the first
            ' table row, and mail merge reads that row as the field names.
            wrdDataDoc.ActiveWindow.Selection.ConvertToTable(interop_Office97_Word.WdTableFieldSeparator.wdSeparateByTabs, System.Reflection.Missing.Value, ColumnNumber, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)

            With wrdDataDoc.ActiveWindow.Selection.Find
                ' Word find treats "^^" as a literal caret, so this matches the "^l" text written
                ' into the data file and turns it into real manual line breaks inside the table
                ' cells. It has to run after the text is inserted, because a plain text file
                ' cannot hold those breaks.
                .Execute(FindText:="^^l", ReplaceWith:="^l", Replace:=interop_Office97_Word.WdReplace.wdReplaceAll)
            End With


            If Pwd4DocDataFile <> "" Then
                ' The same value is set as both the open password and the write password.
                ' AddToRecentFiles is False, so the temporary file stays off Word's recent list.
                wrdDataDoc.SaveAs(TempDocDataFile, interop_Office97_Word.WdSaveFormat.wdFormatDocument, , Pwd4DocDataFile, False, Pwd4DocDataFile)
            Else
                wrdDataDoc.SaveAs(TempDocDataFile, interop_Office97_Word.WdSaveFormat.wdFormatDocument, , , False)
            End If


            ' Only the Word data document is kept. The plain text copy is removed once the save
            ' has succeeded.
            Try
                If File.Exists(TempTxtDataFile) Then
                    File.Delete(TempTxtDataFile)
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)

            'Tentativo di chiudere Word o eliminarlo

            Try
                Try
                    If Not IsNothing(wrdDataDoc) Then
                        wrdDataDoc.Close()
                    End If
                Catch ex3 As Exception
                End Try
                Try
                    If Not IsNothing(wrdDataApp) Then
                        wrdDataApp.Quit()
                    End If

                Catch ex3 As Exception
                End Try
                Try
                    If Not IsNothing(wrdDataDoc) Then
                        wrdDataDoc = Nothing
                    End If
                Catch ex3 As Exception
                End Try
                Try
                    If Not IsNothing(wrdDataApp) Then
                        wrdDataApp = Nothing
                    End If
                Catch ex3 As Exception
                End Try

            Catch ex1 As Exception

            End Try

        Finally
            ' The document is closed before Quit. Each step has its own Try, so one failure does
            ' not skip the rest.
            Try
                Try
                    If Not IsNothing(wrdDataDoc) Then
                        wrdDataDoc.Close()
                    End If
                Catch ex3 As Exception
                End Try
                Try
                    If Not IsNothing(wrdDataApp) Then
                        wrdDataApp.Quit()
                    End If

                Catch ex3 As Exception
                End Try
                Try
                    If Not IsNothing(wrdDataDoc) Then
                        wrdDataDoc = Nothing
                    End If
                Catch ex3 As Exception
                End Try
                Try
                    If Not IsNothing(wrdDataApp) Then
                        wrdDataApp = Nothing
                    End If
                Catch ex3 As Exception
                End Try

            Catch ex As Exception

            End Try
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : GetWordPrintFullPathName
    ' Date      : 19/01/2007
    ' Purpose   : Ritorna il Path compreto del documento Word o WordPrint
    ' Parametri
    ' WordPrintFileName
    '           : Nome del file Word o e suo estensione senza path
    ' LoadMode  : Modalità di caricamento del documento
    '           : WordPrintLoadMode.LoadWordFileFullPathName: L'ultimo controllo Dati JCKCTL e la FullPathName del documento Word
    '           : WordPrintLoadMode.IsiWordPrintAutoSelect: Il caricamento del WordPrint avviene con la seguente regola:
    '                   < Cerca nell'Area dei Dati Personale se è già presente il WordPrint Personalizzato e Aggiornato. 
    '                      Se non è presente carica quello Predefinito dall'Area Dalti Generale (vale anche per selezione campioni)
    '          : WordPrintLoadMode.IsiWordPrintDefaultVersion: Carica sempre il WordPrint Predefinito dell'Area Dati Generale
    '          : WordPrintLoadMode.IsiWordPrintUserVersion: Carica sempre il WordPrint Personalizzato dell'Area Dati Personale
    '
    '---------------------------------------------------------------------------------------
    Private Function GetWordPrintFullPathName(ByVal WordPrintFileName As String, ByVal LoadMode As WordPrintLoadMode) As String
        Try
            Select Case LoadMode
                Case WordPrintLoadMode.IsiWordPrintAutoSelect
                    ' Paths are joined by plain concatenation, so g.docPersPath and g.docPath must
                    ' already end with a path separator.
                    If File.Exists(g.docPersPath & WordPrintFileName) Then
                        Return g.docPersPath & WordPrintFileName
                    Else
                        Return g.docPath & WordPrintFileName
                    End If
                Case WordPrintLoadMode.IsiWordPrintUserVersion
                    Return g.docPersPath & WordPrintFileName
                Case WordPrintLoadMode.IsiWordPrintDefaultVersion
                    Return g.docPath & WordPrintFileName
                Case WordPrintLoadMode.IsiWordEditUserVersion
                    If Not File.Exists(g.docPersPath & WordPrintFileName) Then
                        ' The copy is made only when the personal file is absent, and overwrite is
                        ' False, so an existing personal copy is never replaced. If the shared
                        ' file is missing, the exception leads to "".
                        File.Copy(g.docPath & WordPrintFileName, g.docPersPath & WordPrintFileName, False)
                    End If
                    Return g.docPersPath & WordPrintFileName
                Case WordPrintLoadMode.LoadWordFileFullPathName
                    Return WordPrintFileName
                ' Any other value returns "". The caller then fails on
                ' File.Exists and logs "La stampa '' non esiste.".
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
            Return ""
        End Try

    End Function


    '---------------------------------------------------------------------------------------
    ' Date      : 03/02/2007
    ' Purpose   : Passaggio delle costanti dell'enumeratore WordPrintLoadMode
    '             Modifica della modalità di caricamento del WordPrint
    '---------------------------------------------------------------------------------------
    Private Sub LaunchWordMailMergeDocument(ByVal WordPrintFileName As String, ByVal WordMailMergeDocumentType As WordMailMergeType, ByVal DocumentLoadMode As WordPrintLoadMode)
        Dim WordPrintFullPathName As String
        Try

            WordPrintFullPathName = GetWordPrintFullPathName(WordPrintFileName, DocumentLoadMode)

            ' Both files are checked before Word is made visible, so a missing file fails without
            ' showing a window.
            If Not File.Exists(WordPrintFullPathName) Then
                Throw New Exception("La stampa '" & WordPrintFullPathName & "' non esiste.")
            End If

            If Not File.Exists(TempDocDataFile) Then
                Throw New Exception("I dati '" & TempDocDataFile & "' non esistono.")
            End If


            WrdApp.Visible = True

            'Aprde il documento di stampa
            WrdDoc = WrdApp.Documents.Open(WordPrintFullPathName, True, DocumentLoadMode <> WordPrintLoadMode.IsiWordEditUserVersion, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)

            WrdDoc.ActiveWindow.View.Type = interop_Office97_Word.WdViewType.wdNormalView

            ' Unprotect is called with no password. A template protected with a password throws
            ' here, and the catch below then quits WrdApp.
            If WrdDoc.ProtectionType <> interop_Office97_Word.WdProtectionType.wdNoProtection Then
                WrdDoc.Unprotect(Missing.Value)
            End If
            WrdApp.WindowState = interop_Office97_Word.WdWindowState.wdWindowStateMaximize

            ' Resetting to wdNotAMergeDocument first detaches any data source or merge type saved
            ' in the template, so only the type chosen below and the temporary data file apply.
            WrdDoc.MailMerge.MainDocumentType = interop_Office97_Word.WdMailMergeMainDocType.wdNotAMergeDocument

            'Imposta il tipo del documento di stampa
            Select Case WordMailMergeDocumentType
                Case WordMailMergeType.wdMailingLabels
                    WrdDoc.MailMerge.MainDocumentType = interop_Office97_Word.WdMailMergeMainDocType.wdMailingLabels
                Case WordMailMergeType.wdFormLetters
                    WrdDoc.MailMerge.MainDocumentType = interop_Office97_Word.WdMailMergeMainDocType.wdFormLetters
                Case Else

            End Select

            'Carica la sorgente dati
            WrdDoc.MailMerge.OpenDataSource(TempDocDataFile, interop_Office97_Word.WdOpenFormat.wdOpenFormatAuto, False, True, True, False, Pwd4DocDataFile, Pwd4DocDataFile, False, Pwd4DocDataFile, Pwd4DocDataFile, "", "", "")

            If DocumentLoadMode = WordPrintLoadMode.IsiWordEditUserVersion Then
                'Imposta la visualizzazione del Codici Campi della MailMerge
                WrdDoc.MailMerge.ViewMailMergeFieldCodes = -1
            Else
                'Imposta la visualizzazione del Codici Campi della MailMerge
                WrdDoc.MailMerge.ViewMailMergeFieldCodes = 0
            End If


        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)

            'Tentativo di chiudere Word o eliminarlo

            Try
                Try
                    If Not IsNothing(WrdDoc) Then
                        WrdDoc.Close()
                    End If
                Catch ex3 As Exception
                End Try


                Try
                    If Not IsNothing(WrdApp) Then
                        WrdApp.Quit()
                    End If

                Catch ex3 As Exception
                End Try


                Try
                    If Not IsNothing(WrdDoc) Then
                        ' After this cleanup WrdApp is Nothing for the rest of this instance, so a
                        ' later launch on the same instance ends in this catch.
                        WrdDoc = Nothing
                    End If
                Catch ex3 As Exception
                End Try

                Try
                    If Not IsNothing(WrdApp) Then
                        WrdApp = Nothing
                    End If
                Catch ex3 As Exception
                End Try

            Catch ex1 As Exception

            End Try

        End Try

    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Standard dispose pattern. Both Word objects are released whatever value disposing has.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Temporary files are deleted last, after Word has quit and no longer holds the data source
    ''' open.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Try
            Try
                If Not IsNothing(WrdDoc) Then
                    WrdDoc.Close()
                End If
            Catch ex3 As Exception
            End Try


            Try
                If Not IsNothing(WrdApp) Then
                    WrdApp.Quit()
                End If

            Catch ex3 As Exception
            End Try


            Try
                If Not IsNothing(WrdDoc) Then
                    WrdDoc = Nothing
                End If
            Catch ex3 As Exception
            End Try

            Try
                If Not IsNothing(WrdApp) Then
                    WrdApp = Nothing
                End If
            Catch ex3 As Exception
            End Try

        Catch
            ' Inghiottiamo tutti gli errori perchè non saprei come comportarmi
            ' in caso di errore.
        End Try

        Me.DeleteTempFile()
    End Sub


End Class
