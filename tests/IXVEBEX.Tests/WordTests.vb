Imports System.Reflection
Imports IXVEBEX.WordPrint

''' <summary>WordPrint's mail merge through Word's stand-in (stubs/Word): the data document it saves and the
''' template it opens with that data attached, as the user would print it.</summary>
Public Class WordTests

    ''' <summary>
    ''' Like WordStampeTests.Folder, but it writes its own three-field Lettera.doc and registers
    ''' errors.log, so failures can be read back from the log.
    ''' </summary>
    Private Shared Function Folder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ixvebex-word-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir & "pers")
        g.docPath = dir
        g.docPersPath = dir & "pers" & Path.DirectorySeparatorChar
        ErrorLog.ShowDialogs = False
        ErrorLog.AddLogFile(dir & "errors.log")
        File.WriteAllText(dir & "Lettera.doc", "Gentile {MERGEFIELD Nome} {MERGEFIELD Cognome}" & vbCrLf & "{MERGEFIELD Indirizzo}" & vbCrLf)
        Return dir
    End Function

    Private Shared Function People() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Nome")
        dt.Columns.Add("Cognome")
        dt.Columns.Add("Indirizzo")
        ' The address values hold a CRLF and a tab, to check how the data document keeps a line
        ' break and a tab.
        dt.Rows.Add("Mario", "Rossi", "Via Roma" & vbCrLf & "12")
        dt.Rows.Add("Anna", "Bianchi", "Piazza" & vbTab & "Duomo 1")
        Return dt
    End Function

    ''' <summary>
    ''' Reads a private instance field of WordPrint by reflection. A wrong name makes GetField
    ''' return Nothing, and GetValue then throws NullReferenceException.
    ''' </summary>
    Private Shared Function Hidden(wp As WordPrint, name As String) As Object
        Return GetType(WordPrint).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(wp)
    End Function

    Private Shared Function Saved(doc As interop_Office97_Word.Document, file As String) As String
        doc.SaveAs(file)
        Return IO.File.ReadAllText(file)
    End Function

    <Fact>
    Public Sub LoadWordMailMergeDocument_SavesTheRowsAsDataAndMergesOneLetterPerRow()
        Dim dir = Folder()
        Dim dataFile As String
        Using wp As New WordPrint
            wp.LoadWordMailMergeDocument(People(), "Lettera.doc", WordMailMergeType.wdFormLetters, WordPrintLoadMode.IsiWordPrintDefaultVersion)
            ' The path is read while wp is alive, because the check after Using needs it to show
            ' that Dispose deleted the file.
            dataFile = CStr(Hidden(wp, "TempDocDataFile"))
            ' the data document: a table of the header row and one row per record, then Word's closing paragraph;
            ' the line break survives as ^l -> manual break, the tab becomes a space
            Assert.Equal("Nome" & vbTab & "Cognome" & vbTab & "Indirizzo" & vbCrLf &
                         "Mario" & vbTab & "Rossi" & vbTab & "Via Roma" & ChrW(11) & "12" & vbCrLf &
                         "Anna" & vbTab & "Bianchi" & vbTab & "Piazza Duomo 1" & vbCrLf & vbCrLf, File.ReadAllText(dataFile))
            ' The intermediate text data file does not survive the load; only the data document
            ' remains.
            Assert.False(File.Exists(CStr(Hidden(wp, "TempTxtDataFile"))))

            Dim doc = CType(Hidden(wp, "WrdDoc"), interop_Office97_Word.Document)
            Assert.True(doc.ReadOnly)
            ' Splitting on the form feed gives one piece for each merged letter, here one for each
            ' of the two rows.
            Dim letters = Saved(doc, dir & "out.txt").Split(ChrW(12))
            Assert.Equal(2, letters.Length)
            ' ChrW(11) is Word's manual line break, so the CRLF inside the address stays within
            ' one field.
            Assert.Equal("Gentile Mario Rossi" & vbCrLf & "Via Roma" & ChrW(11) & "12" & vbCrLf, letters(0))
            Assert.StartsWith("Gentile Anna Bianchi", letters(1))
        End Using
        ' Dispose quits Word and removes the data document
        Assert.False(File.Exists(dataFile))
    End Sub

    <Fact>
    Public Sub LoadWordMailMergeDocument_EditModeCopiesTheTemplateToThePersonalFolderAndShowsFieldCodes()
        Dim dir = Folder()
        Using wp As New WordPrint
            ' IsiWordEditUserVersion first copies the template into docPersPath, then opens that
            ' copy writable, with field codes and no data.
            wp.LoadWordMailMergeDocument(People(), "Lettera.doc", WordMailMergeType.wdFormLetters, WordPrintLoadMode.IsiWordEditUserVersion)
            Assert.True(File.Exists(g.docPersPath & "Lettera.doc"))
            Dim doc = CType(Hidden(wp, "WrdDoc"), interop_Office97_Word.Document)
            Assert.False(doc.ReadOnly)
            Assert.Equal(g.docPersPath & "Lettera.doc", Path.Combine(doc.Path, doc.Name))
            Dim text = Saved(doc, dir & "out.txt")
            Assert.Contains("{MERGEFIELD Nome}", text)
            Assert.DoesNotContain("Mario", text)
        End Using
    End Sub

    <Fact>
    Public Sub LoadWordMailMergeDocument_NoRowsOrNoTemplateIsLoggedAndOpensNothing()
        Dim dir = Folder()
        Using wp As New WordPrint
            ' Clone copies the columns but no rows. The load is refused and logged, yet WrdApp
            ' stays, so Word is kept for the next call.
            wp.LoadWordMailMergeDocument(People().Clone(), "Lettera.doc", WordMailMergeType.wdFormLetters, WordPrintLoadMode.IsiWordPrintDefaultVersion)
            Assert.Null(Hidden(wp, "WrdDoc"))
            Assert.NotNull(Hidden(wp, "WrdApp"))

            ' A missing template under IsiWordPrintAutoSelect releases Word as well, so both
            ' fields end up Nothing.
            wp.LoadWordMailMergeDocument(People(), "Manca.doc", WordMailMergeType.wdFormLetters, WordPrintLoadMode.IsiWordPrintAutoSelect)
            Assert.Null(Hidden(wp, "WrdDoc"))
            ' the failed launch quits Word for good
            Assert.Null(Hidden(wp, "WrdApp"))
        End Using
        Dim log = File.ReadAllText(dir & "errors.log")
        Assert.Contains("Nessun dato da stampare", log)
        ' The message holds the full path, that is g.docPath followed by the file name.
        Assert.Contains("La stampa '" & dir & "Manca.doc' non esiste.", log)
    End Sub
End Class
