Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports Infragistics.Win.UltraWinGrid
Imports ISIADOLibs
Imports RilevazionePresenze

''' <summary>
''' The menu's data jobs through their forms, on fresh databases (the shipped schema and the training database's
''' sample data): import, export, attendance list, move of extra swipes, hidden lessons, options, password.
''' </summary>
Public Class DataJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Built for each test (xUnit makes a new instance each time). dialogs is used below through
    ''' Answer, Texts, Handle, SaveAs and Seen.
    ''' </summary>
    Private ReadOnly dbs As New TestDatabases()
    Private ReadOnly dialogs As New Dialogs()

    Public Sub New()
        Principale.PresenzeDbDAOEngine = New DAO.DBEngineClass()            ' as Principale.Main's InitClass
    End Sub

    ''' <summary>
    ''' Dialogs are disposed first, then every form still open or seen by dialogs, and the databases
    ''' last, after all the forms that used them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        dialogs.Dispose()
        For Each f In Application.OpenForms.Cast(Of Form).Concat(dialogs.Seen).ToList()
            f.Dispose()
        Next
        dbs.Dispose()
    End Sub

    ''' <summary>The rows of a query on one of the two database files, read with SQLite itself, columns joined by |.</summary>
    Private Function Rows(ByVal db As String, ByVal sql As String) As List(Of String)
        Dim result As New List(Of String)
        ' Reads the database file directly with SQLite, not through the application's connection.
        ' A null becomes "" and columns are joined by "|", so the asserts compare strings such as
        ' "1|540|1020|True".
        Using conn As New SqliteConnection("Data Source=" & dbs.Folder & db & ".mdb")
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn), r = cmd.ExecuteReader()
                While r.Read()
                    result.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) If(r.IsDBNull(i), "", Convert.ToString(r.GetValue(i))))))
                End While
            End Using
        End Using
        Return result
    End Function

    Private Sub Swipes(ByVal table As String, ParamArray personLessonMinutes As Integer()())
        For Each s In personLessonMinutes
            ' Each swipe is {person, lesson, minutes}, and lesson 0 is written as NULL. Ora holds
            ' the minutes, and Data is today's local midnight plus those minutes: 540 gives 09:00
            ' today.
            TestDatabases.RunScript(dbs.Folder & "PresenzeDb.mdb", String.Format("INSERT INTO {0} (IDPersona, IDLezione, Ora, Data) VALUES ({1}, {2}, {3}, datetime('now', 'localtime', 'start of day', '+{3} minutes'))", table, s(0), If(s(1) = 0, "NULL", s(1).ToString()), s(2)))
        Next
    End Sub

    Private Shared Sub Activate(ByVal grid As UltraGrid, ByVal column As String, ByVal value As Integer)
        ' First throws if no row holds that value, which makes a missing edition or lesson fail
        ' the test at this point.
        grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).First(Function(r) CInt(r.Cells(column).Value) = value)
    End Sub

    Private Shared Function Column(ByVal grid As UltraGrid, ParamArray keys As String()) As List(Of String)
        ' One string for each grid row, in grid order, with the chosen cells joined by "|" and an
        ' empty value for Nothing.
        Return grid.Rows.Cast(Of UltraGridRow).Select(Function(r) String.Join("|", keys.Select(Function(k) Convert.ToString(r.Cells(k).Value)))).ToList()
    End Function

    ''' <summary>Answers frmImportOption, the choice offered for an edition imported before: overwrite or not.</summary>
    Private Sub AnswerImportOption(ByVal overwrite As Boolean)
        ' Handle returns True for a dialog it answered and False for any other. Assigning it
        ' replaces the previous handler.
        dialogs.Handle = Function(d)
                             Dim o = TryCast(d, frmImportOption)
                             If o Is Nothing Then Return False
                             o.RadioButtonOverwrite.Checked = overwrite
                             o.btnOK.PerformClick()
                             Return True
                         End Function
    End Sub

    ''' <summary>Imports an edition through frmImportazione as its Importa button does; overwrite answers frmImportOption.</summary>
    Private Sub Import(ByVal idEdizione As Integer, Optional ByVal overwrite As Boolean = False)
        AnswerImportOption(overwrite)
        ' The import runs inside the button's click, so it has finished by the time the Using
        ' disposes the form.
        Using f As New frmImportazione(Principale.PresenzeDbISIConn.getConnection, g.PresenzeDbFileName, g.AlboDbFileName)
            f.Show()
            f.uosFiltro.Controls.OfType(Of RadioButton).Single(Function(r) r.Text = "Tutti").PerformClick()   ' also the editions already started
            Activate(f.uGrid, "IDEdizione", idEdizione)
            f.Importa.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub Import_EveryPeriodLiesInsideItsSet_AndTuttiImportsTheEditionAlreadyStarted()
        Using f As New frmImportazione(Principale.PresenzeDbISIConn.getConnection, g.PresenzeDbFileName, g.AlboDbFileName)
            f.Show()
            ' Each filter button must lie inside its option set's client area. r.Text names the
            ' button that does not.
            Assert.All(f.uosFiltro.Controls.OfType(Of RadioButton), Sub(r) Assert.True(f.uosFiltro.ClientRectangle.Contains(r.Bounds), r.Text))
        End Using
        Import(2)                                                           ' sample edition 2 started 3 days ago
        Assert.Equal({"2"}, Rows("PresenzeDb", "SELECT IDEdizione FROM Z_EdizioniImportate"))
    End Sub

    <Fact>
    Public Sub ImportAgain_OverwriteNotConfirmed_ThenAnotherEdition_KeepsThatEditionsSwipes()
        Import(1)
        ' Lesson 5 belongs to edition 2, which is imported later. This swipe shows that importing
        ' edition 2 leaves existing swipes alone.
        Swipes("EdizionePresenze", {1, 5, 540})                            ' lesson 5 is edition 2's, not imported yet
        AnswerImportOption(True)
        Using f As New frmImportazione(Principale.PresenzeDbISIConn.getConnection, g.PresenzeDbFileName, g.AlboDbFileName)
            f.Show()
            f.uosFiltro.Controls.OfType(Of RadioButton).Single(Function(r) r.Text = "Tutti").PerformClick()
            Activate(f.uGrid, "IDEdizione", 1)
            ' With overwrite chosen but not confirmed, the re-import of edition 1 does not wipe
            ' the swipes. Yes is then given for edition 2's import.
            dialogs.Answer = DialogResult.No                                ' overwrite chosen, then not confirmed
            f.Importa.PerformClick()
            dialogs.Answer = DialogResult.Yes
            Activate(f.uGrid, "IDEdizione", 2)
            f.Importa.PerformClick()
        End Using
        ' The one swipe survives both the abandoned overwrite and the import of edition 2.
        Assert.Equal({"1|5|540"}, Rows("PresenzeDb", "SELECT IDPersona, IDLezione, Ora FROM EdizionePresenze"))
        Assert.Equal({"1", "2"}, Rows("PresenzeDb", "SELECT IDEdizione FROM Z_EdizioniImportate ORDER BY 1"))
    End Sub

    ''' <summary>Exports a lesson through frmEsportazione as its Esporta button does.</summary>
    Private Sub Export(ByVal idEdizione As Integer, ByVal idLezione As Integer)
        Using f As New frmEsportazione(Principale.PresenzeDbISIConn.getConnection)
            f.Show()
            f.uceMostraTutti.Checked = True
            Activate(f.ugEventi, "IDEdizione", idEdizione)
            Activate(f.ugLezioni, "IDLezione", idLezione)
            f.Esporta.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub Import_CopiesTheEditionIntoTheLocalTables_TheMarkOnTheTrainingDatabase_AndThePhotos()
        ' The photo is placed under the training database's folder. Import must copy it to
        ' FotoProfessionisti beside the local database, as the last assert checks.
        Dim albo = dbs.Folder & "albo/"                                   ' the training database's own folder, for its photos
        Directory.CreateDirectory(albo & "FotoProfessionisti")
        File.WriteAllText(albo & "FotoProfessionisti/RSSMRA80E12F205L.jpg", "foto")
        g.AlboDbPath = albo
        Import(1)
        Assert.Equal({"Importazione terminata!"}, dialogs.Texts)
        ' Both sides are compared as count strings, so every person is copied whatever the sample
        ' size.
        Assert.Equal(Rows("AlboDb", "SELECT count(*) FROM Persone"), Rows("PresenzeDb", "SELECT count(*) FROM Persone"))   ' every person is copied
        Assert.Equal({"1", "2", "3", "5", "6"}, Rows("PresenzeDb", "SELECT IDLezione FROM Lezioni ORDER BY 1"))   ' no final test, no streaming
        Assert.Equal({"1", "2", "3", "6"}, Rows("PresenzeDb", "SELECT IDPersona FROM EdizioneIscritti WHERE IDEdizione = 1 ORDER BY 1"))
        Assert.Equal({"1|Aggiornamento coordinatori per la sicurezza nei cantieri"}, Rows("PresenzeDb", "SELECT * FROM Z_EdizioniImportate"))
        Assert.Equal({"ReadTesserinoSanitario|True"}, Rows("PresenzeDb", "SELECT Nome, Valore FROM Z_Opzioni WHERE Nome LIKE 'ReadTesserino%'"))
        ' Only the imported edition is marked on the training database; edition 2 stays False.
        Assert.Equal({"1|True", "2|False"}, Rows("AlboDb", "SELECT IDEdizione, flgEsportatoInRilevPres FROM Edizioni WHERE IDEdizione < 3"))
        Assert.Equal("foto", File.ReadAllText(dbs.Folder & "FotoProfessionisti/RSSMRA80E12F205L.jpg"))
    End Sub

    <Fact>
    Public Sub Import_ListsTheTrainingEditionsFromTheYearSavedInTheOptions()
        Using f As New frmImportazione(Principale.PresenzeDbISIConn.getConnection, g.PresenzeDbFileName, g.AlboDbFileName)
            ' Sorted as strings because only the content is checked, not the grid order.
            Assert.Equal({"1|False", "2|False", "3|True"}, Column(f.uGrid, "IDEdizione", "DoNotShow").OrderBy(Function(x) x))   ' the streaming-only one is hidden
        End Using
        ' Setting the start year to next year leaves no sample edition to list.
        ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "YearFromLoadEditionEvents", (Date.Today.Year + 1).ToString(), "", " ", False)
        Using f As New frmImportazione(Principale.PresenzeDbISIConn.getConnection, g.PresenzeDbFileName, g.AlboDbFileName)
            Assert.Empty(Column(f.uGrid, "IDEdizione"))
        End Using
    End Sub

    <Fact>
    Public Sub ImportAgain_KeepsOrDeletesTheSwipes_AndReplacesTheEnrolments()
        Import(1)
        Swipes("EdizionePresenze", {1, 1, 540})
        ' Without overwrite the swipe stays; with it, the swipe goes. The enrolment count is 4
        ' both times, so enrolments are replaced, not added.
        Import(1, overwrite:=False)
        Assert.Equal({"1"}, Rows("PresenzeDb", "SELECT count(*) FROM EdizionePresenze"))
        Assert.Equal({"4"}, Rows("PresenzeDb", "SELECT count(*) FROM EdizioneIscritti"))
        Import(1, overwrite:=True)
        Assert.Equal({"0"}, Rows("PresenzeDb", "SELECT count(*) FROM EdizionePresenze"))
        Assert.Equal({"4"}, Rows("PresenzeDb", "SELECT count(*) FROM EdizioneIscritti"))
        ' Three imports ran, and each one reports completion.
        Assert.Equal(3, dialogs.Texts.Where(Function(t) t = "Importazione terminata!").Count())
    End Sub

    ''' <summary>Rossi swipes three times, Bianchi once, Esposito (not enrolled) twice; Rossi swipes in another edition's lesson too.</summary>
    Private Sub ImportAndSwipe()
        Import(1)
        Import(2)
        ' Person 1 swipes in lesson 1 at 540, 600 and 1020, and twice in lesson 6. Person 2 swipes
        ' once at 550, and person 5 at 560 and 1000.
        Swipes("EdizionePresenze", {1, 1, 540}, {1, 1, 600}, {1, 1, 1020}, {2, 1, 550}, {5, 1, 560}, {5, 1, 1000}, {1, 6, 500}, {1, 6, 1100})
        ' Cleared so that later assertions see only the messages of the step under test.
        dialogs.Texts.Clear()
    End Sub

    <Fact>
    Public Sub Export_WritesFirstAndLastSwipe_EnrolsTheSwiper_AndMarksTheLesson()
        ImportAndSwipe()
        Export(1, 1)
        Assert.Equal("Esportazione terminata!", dialogs.Texts.Last())
        ' Only the first and last swipe are kept: person 1 gets 540 and 1020, and the 600 swipe is
        ' dropped. Person 2's single swipe leaves the exit empty.
        Assert.Equal({"1|540|1020|True", "2|550||True", "5|560|1000|True"}, Rows("AlboDb", "SELECT IDPersona, OraEntrata, OraUscita, flgPresDaRilevPres FROM LezioniPresenze WHERE IDLezione = 1 ORDER BY 1"))
        ' Person 5 swiped without being enrolled and is added to the edition's enrolments by the
        ' export.
        Assert.Equal({"5|5|True"}, Rows("AlboDb", "SELECT IDPersona, NumIscrizione, flgDaRilevPres FROM EdizioneIscritti WHERE IDEdizione = 1 AND IDPersona = 5"))
        ' Only the exported lesson gets the detection type A and tolerance 0; lesson 2 keeps empty
        ' values.
        Assert.Equal({"1|A|0", "2||"}, Rows("AlboDb", "SELECT IDLezione, TipoRilevazione, Tolleranza FROM Lezioni WHERE IDLezione IN (1, 2)"))
        ' The export date is stored as today's date followed by " 00:00:00", which this comparison
        ' spells out.
        Assert.Equal({"1|1"}, Rows("PresenzeDb", "SELECT IDEdizione, IDLezione FROM Z_LezioniEsportate WHERE DataEsportazione = date('now', 'localtime') || ' 00:00:00'"))
    End Sub

    <Fact>
    Public Sub Export_WithSingleSwipe_GivesTheExitOfTheOnlySwipe_AndTheDayLongTolerance()
        ImportAndSwipe()
        ' With single swipes on, one swipe gives both entry and exit (550|550), and the tolerance
        ' becomes 1380 minutes, that is 23 hours.
        ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useSingolaStrisciata", "True", "", " ", False)
        Export(1, 1)
        Assert.Equal({"1|540|1020", "2|550|550", "5|560|1000"}, Rows("AlboDb", "SELECT IDPersona, OraEntrata, OraUscita FROM LezioniPresenze WHERE IDLezione = 1 ORDER BY 1"))
        Assert.Equal({"1380"}, Rows("AlboDb", "SELECT Tolleranza FROM Lezioni WHERE IDLezione = 1"))
    End Sub

    <Fact>
    Public Sub Export_OfAnExportedLessonRewritesItOnlyWhenConfirmed_AndAnEmptyLessonIsRefused()
        ImportAndSwipe()
        Export(1, 1)
        Swipes("EdizionePresenze", {2, 1, 1030})
        ' Declining the rewrite leaves lesson 1 as first exported: person 2's new 1030 swipe is
        ' not written.
        dialogs.Answer = DialogResult.No
        Export(1, 1)
        Assert.Equal({"2|550|"}, Rows("AlboDb", "SELECT IDPersona, OraEntrata, OraUscita FROM LezioniPresenze WHERE IDLezione = 1 AND IDPersona = 2"))
        dialogs.Answer = DialogResult.Yes
        Export(1, 1)
        ' After confirming, person 2's last swipe 1030 becomes the exit. Person 5's enrolment
        ' still counts one row, not two.
        Assert.Equal({"1|540|1020", "2|550|1030", "5|560|1000"}, Rows("AlboDb", "SELECT IDPersona, OraEntrata, OraUscita FROM LezioniPresenze WHERE IDLezione = 1 ORDER BY 1"))
        Assert.Equal({"1"}, Rows("AlboDb", "SELECT count(*) FROM EdizioneIscritti WHERE IDEdizione = 1 AND IDPersona = 5"))
        dialogs.Texts.Clear()
        ' Lesson 2 has no swipes, so it is refused with a warning and is not recorded as exported.
        Export(1, 2)
        Assert.StartsWith("Attenzione, questa lezione NON ha nessuna rilevazione!", dialogs.Texts.Single())
        Assert.Empty(Rows("AlboDb", "SELECT * FROM LezioniPresenze WHERE IDLezione = 2"))
        Assert.Equal({"1"}, Rows("PresenzeDb", "SELECT IDLezione FROM Z_LezioniEsportate"))
    End Sub

    <Fact>
    Public Sub AttendanceList_MergesEntryAndExitIntoTheEnrolled_AddsTheWalkIns_ChangesLesson_AndExportsToExcel()
        Import(1)
        Swipes("EdizionePresenze", {1, 1, 540}, {1, 1, 600}, {1, 1, 1020}, {2, 1, 550}, {5, 1, 560}, {5, 1, 1000}, {1, 2, 500})
        Using f As New frmMostraPresenze2(Principale.PresenzeDbISIConn.getConnection, 1, 1, True)
            f.Show()
            ' Minutes shown as h:mm: 540 is 9:00 and 1020 is 17:00 for person 1, and 560 and 1000
            ' give 9:20 and 16:40. The walk-in has no registration number, and enrolled people
            ' without swipes have blank times.
            Assert.Equal({"Bianchi|2|9:10|", "Esposito||9:20|16:40", "Ferrari|4||", "Rossi|1|9:00|17:00", "Verdi|3||"},
                         Column(f.uGridPresenze, "Cognome", "NumIscrizione", "OraIngresso", "OraUscita"))
            ' SaveAs is set before the click, so the save dialog receives this path.
            dialogs.SaveAs = dbs.Folder & "presenze.xls"
            f.btnExportExcel.PerformClick()
            dialogs.Handle = Function(d)
                                 Dim s = TryCast(d, frmSceltaLezione)
                                 If s Is Nothing Then Return False
                                 Activate(s.ugEventi, "IDEdizione", 1)
                                 Activate(s.ugLezioni, "IDLezione", 2)
                                 s.ConfermaLezione.PerformClick()
                                 Return True
                             End Function
            ' The handler picks edition 1, lesson 2, and confirms. Person 1's only swipe there, at
            ' 500, shows as 8:20.
            f.btnChooseLesson.PerformClick()
            Assert.Equal("8:20", Column(f.uGridPresenze, "Cognome", "OraIngresso").Single(Function(r) r.StartsWith("Rossi")).Split("|"c)(1))
        End Using
        Using stream = File.OpenRead(dbs.Folder & "presenze.xls")
            Dim sheet = NPOI.SS.UserModel.WorkbookFactory.Create(stream).GetSheet("Dati Esportati")
            Dim header = sheet.GetRow(0).Cells.Select(Function(c) c.StringCellValue).ToList()
            ' LastRowNum is zero-based, so 6 rows are the header plus the five people. The export
            ' ran before the lesson changed, so it holds lesson 1's times.
            Assert.Equal(6, sheet.LastRowNum + 1)
            Dim rossi = Enumerable.Range(1, 5).Select(Function(r) sheet.GetRow(r)).Single(Function(r) r.GetCell(header.IndexOf("Cognome")).ToString() = "Rossi")
            Assert.Equal({"9:00", "17:00"}, {"OraIngresso", "OraUscita"}.Select(Function(h) rossi.GetCell(header.IndexOf(h)).ToString()))
            Assert.Equal(1, rossi.GetCell(header.IndexOf("IDPersona")).NumericCellValue)
        End Using
    End Sub

    <Fact>
    Public Sub MoveExtraSwipes_CopiesTheLogIntoTheChosenLesson_EmptyingItFirst_AndExportsTheLog()
        Import(1)
        Swipes("EdizionePresenze", {2, 2, 545})
        Swipes("EdizionePresenzeExtra", {5, 0, 600}, {1, 0, 610})
        Using f As New frmTrasferisciPresenzeExtra(Principale.PresenzeDbISIConn.getConnection)
            f.Show()
            f.cmbLezione.Value = 2
            ' Emptying the lesson first removes person 2's swipe at 545, so lesson 2 ends up
            ' holding only the two copied swipes.
            f.chbSvuotaLezione.Checked = True
            f.ConfermaLezione.PerformClick()
            Assert.Equal({"1|610", "5|600"}, Rows("PresenzeDb", "SELECT IDPersona, Ora FROM EdizionePresenze WHERE IDLezione = 2 ORDER BY 1"))
            Assert.Contains("Sono state copiate 2 presenze!", dialogs.Texts)
            dialogs.SaveAs = dbs.Folder & "extra.xls"
            f.btnExportExcel.PerformClick()
        End Using
        Using stream = File.OpenRead(dbs.Folder & "extra.xls")
            Dim sheet = NPOI.SS.UserModel.WorkbookFactory.Create(stream).GetSheet("Dati Esportati")
            ' The sheet's second column, read from row 1 on, lists the two people whose extra
            ' swipes were copied.
            Assert.Equal({"Esposito", "Rossi"}, Enumerable.Range(1, sheet.LastRowNum).Select(Function(r) sheet.GetRow(r).GetCell(1).ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub MoveExtraSwipes_FilteredByName_CopiesOnlyThatPersonsSwipes()
        Import(1)
        Swipes("EdizionePresenzeExtra", {5, 0, 600}, {1, 0, 610}, {1, 0, 620})
        Using f As New frmTrasferisciPresenzeExtra(Principale.PresenzeDbISIConn.getConnection)
            f.Show()
            ' Typing "ros" in the Cognome filter leaves two visible rows, the two extra swipes of
            ' person 1, and only those are copied.
            Find(Of TextBox)(f.ugPres, "Cognome").Text = "ros"                 ' the filter box over the Cognome column
            Assert.Equal(2, f.ugPres.Rows.VisibleRowCount)
            f.cmbLezione.Value = 2
            f.ConfermaLezione.PerformClick()
        End Using
        Assert.Equal({"1|610", "1|620"}, Rows("PresenzeDb", "SELECT IDPersona, Ora FROM EdizionePresenze WHERE IDLezione = 2 ORDER BY 2"))
    End Sub

    <Fact>
    Public Sub HideLesson_MarksItExported_AndTheEditionLeavesTheListsOnceAllItsLessonsAreHidden()
        Import(2)
        Using f As New frmNascondiLezione(Principale.PresenzeDbISIConn.getConnection)
            f.Show()
            Activate(f.ugEventi, "IDEdizione", 2)
            Activate(f.ugLezioni, "IDLezione", 5)
            f.Esporta.PerformClick()
            ' Hiding uses the Esporta button, so lesson 5 shows as exported while lesson 6 stays
            ' unread.
            Assert.Equal({"5|Esportata", "6|Non Rilevata"}, Column(f.ugLezioni, "IDLezione", "Stato"))
        End Using
        Assert.Equal({"2|5|"}, Rows("PresenzeDb", "SELECT * FROM Z_LezioniEsportate"))
        Using f As New frmSceltaLezione(Principale.PresenzeDbISIConn.getConnection)        ' the lesson picker of the lists
            ' Edition 2 is still offered while one of its lessons is not hidden.
            Assert.Equal({"2"}, Column(f.ugEventi, "IDEdizione"))
        End Using
        Using f As New frmNascondiLezione(Principale.PresenzeDbISIConn.getConnection)
            f.Show()
            Activate(f.ugEventi, "IDEdizione", 2)
            Activate(f.ugLezioni, "IDLezione", 6)
            f.Esporta.PerformClick()
        End Using
        ' These forms are never shown; they are built only to read their edition grids, which must
        ' now be empty.
        For Each f As Form In {New frmSceltaLezione(Principale.PresenzeDbISIConn.getConnection), New frmNascondiLezione(Principale.PresenzeDbISIConn.getConnection)}
            Assert.Empty(Column(Find(Of UltraGrid)(f, "ugEventi"), "IDEdizione"))
            f.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub Options_SavedByConfiguraAreReadBack()
        Using f As New frmOpzioni
            f.Show()
            f.uosIsFullScreen.Value = True
            f.uosAutoLockScreen.Value = True
            f.DecSecTimeOut.ValoreNumerico = 2                                      ' below the floor of 3 (30 s)
            f.SecAP.ValoreNumerico = 45
            f.NupBigYearFromLoadEditionEvents.ValoreNumerico = 2025
            ' Checking item index 2 reads back as "COM 3".
            Find(Of CheckedListBox)(f, "clbCOMIgnorate").SetItemChecked(2, True)
            Find(Of Button)(f, "btnSalvaConfigurazione").PerformClick()
        End Using
        Assert.Equal({"Configurazione salvata!", "Chiudere e riavviare il programma per attivare la nuova configurazione."}, dialogs.Texts)
        Using f As New frmOpzioni
            Assert.Equal({True, True}, {CBool(f.uosIsFullScreen.Value), CBool(f.uosAutoLockScreen.Value)})
            Assert.Equal({3, 45, 2025}, {f.DecSecTimeOut.ValoreNumerico, f.SecAP.ValoreNumerico, f.NupBigYearFromLoadEditionEvents.ValoreNumerico})
            Assert.Equal({"COM 3"}, Find(Of CheckedListBox)(f, "clbCOMIgnorate").CheckedItems.Cast(Of String))
        End Using
        ' The saved value 3 becomes 30000 ms, which shows the 30 s floor in the comment above was
        ' applied.
        Assert.Equal(30000, g.FormTimeOut)
    End Sub

    ''' <summary>frmRichiestaPassword is answered with these entries in turn, typed on its keyboard (Nothing: Annulla).</summary>
    Private Sub TypePasswords(ParamArray entries As String())
        ' Each password dialog takes the next entry in turn. Once the queue is empty, further
        ' dialogs are left unanswered.
        Dim queue As New Queue(Of String)(entries)
        dialogs.Handle = Function(d)
                             Dim p = TryCast(d, Presenze.Rilevazione.frmRichiestaPassword)
                             ' a dialog already answered may still show while it closes (AutoCloseFormTimer's DoEvents)
                             If p Is Nothing OrElse queue.Count = 0 OrElse p.ButtonClicked <> DialogResult.None Then Return p IsNot Nothing
                             Dim entry = queue.Dequeue()
                             ' Nothing presses Annulla without typing; any other entry is typed on
                             ' the keyboard control and then confirmed with Ok.
                             If entry IsNot Nothing Then p.Tastiera.TestoDigitato = entry
                             Find(Of Button)(p, If(entry Is Nothing, "cmdAnnulla", "cmdOk")).PerformClick()
                             Return True
                         End Function
    End Sub

    <Fact>
    Public Sub Password_SetTwice_ThenCheckedByTheLockScreen()
        ' The same password is given twice, once for each of the two prompts that setting it
        ' shows.
        TypePasswords("4321", "4321")
        Using f As New Utilita.frmSceltaPassword
            f.Show()
            Find(Of Button)(f, "cmdImpostaPassword").PerformClick()
        End Using
        Assert.Equal({"La password è stata impostata correttamente"}, dialogs.Texts)
        Assert.Equal({"4321"}, Rows("PresenzeDb", "SELECT Valore FROM Z_Opzioni WHERE Nome = 'PresenzePassword'"))
        ' The lock screen first gets a wrong password and shows its error. It asks again, and
        ' Nothing cancels, so the action stays none.
        TypePasswords("1111", Nothing)
        Using f As New frmLockScreen
            f.Show()
            f.Sblocco.PerformClick()
            Assert.Equal(frmLockScreen.actionType.none, f.action)
            TypePasswords("4321")
            f.Sblocco.PerformClick()
            Assert.Equal(frmLockScreen.actionType.ShowMainMenu, f.action)
        End Using
        Assert.Contains("Password errata. Reinserirla.", dialogs.Texts)
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Controls.Find searches all nested controls. Single requires exactly one control with
        ' that name and throws otherwise.
        Return DirectCast(parent.Controls.Find(name, True).Single(), T)
    End Function
End Class
