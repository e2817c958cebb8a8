Imports System.Reflection
Imports System.Windows.Forms
Imports RilevazionePresenze
Imports RilevazionePresenze.Presenze.Rilevazione

''' <summary>The recorder (frmRilevatore) on the sample editions as Importazione Dati leaves them, and the multi-lesson
''' preset of frmPreparaRilevazioneBis.</summary>
Public Class RecorderTests
    Implements IDisposable

    Private ReadOnly dbs As New TestDatabases()

    Public Sub New()
        ' Every test gets a new instance and so new databases, and editions 1 and 2 are imported
        ' before each test. The lessons used below (lesson 1 of edition 1, lesson 6 of edition 2)
        ' and their enrolments only exist after this import.
        dbs.ImportEditions(1, 2)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the connections before the temporary folder is deleted, since
        ' TestDatabases.Dispose does both in that order.
        dbs.Dispose()
    End Sub

    Private Function Rows(ByVal sql As String) As String()
        ' Runs the query on the PresenzeDb connection and flattens each row into its values joined
        ' by "/". For example, IDPersona 1 with IDLezione 1 reads "1/1", so the assertions compare
        ' whole result sets as string arrays in query order.
        Return IXVEBEX.DataUtils.LoadDataTable(Principale.PresenzeDbISIConn.getConnection, sql, Nothing, Nothing, Nothing).Rows.Cast(Of DataRow).
            Select(Function(r) String.Join("/", r.ItemArray)).ToArray()
    End Function

    ''' <summary>A recorder admitting the enrolled (payment or not) to these lessons of today.</summary>
    Private Shared Function Recorder(ParamArray edizLez As Integer()) As frmRilevatore
        Dim f As New frmRilevatore With {.TolleranzaRilevazionePresenze = 12 * 60}
        ' The arguments are read as edition/lesson pairs, so Recorder(1, 1, 2, 6) enables lesson 1
        ' of edition 1 and lesson 6 of edition 2. The count must therefore be even.
        For i As Integer = 0 To edizLez.Length - 1 Step 2
            Assert.True(f.LezioneAbilitataAdd(edizLez(i), edizLez(i + 1), frmRilevatore.enTipoPartecipante.Partecipante_NON_Pagante))
        Next
        ' Enrolments are loaded only after every lesson has been enabled, so the load covers all
        ' of them.
        Assert.True(f.LezioniAbilitateLoadIscritti())
        Return f
    End Function

    ''' <summary>A magnetic badge read on door 1, as pnlPorta hands it to the recorder.</summary>
    Private Shared Function Swipe(ByVal f As frmRilevatore, ByVal cf As String, ByVal cognome As String, ByVal nome As String) As frmRilevatore.UIQueueData
        Dim fields As New ISIBadge.BadgeFields With {.CodiceFiscale = cf, .Cognome = cognome, .Nome = nome}
        ' BadgeReadHandler is private, so it is invoked by reflection with door 1's panel as
        ' sender, as a real read arrives. Its reaction goes onto UIQueue instead of the screen,
        ' and Dequeue takes the oldest entry for the assertions.
        GetType(frmRilevatore).GetMethod("BadgeReadHandler", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.PnlPorta1, fields})
        Return CType(f.UIQueue.Dequeue(), frmRilevatore.UIQueueData)
    End Function

    <Fact>
    Public Sub Swipe_LogsTheIdentificationAndSavesTheAttendanceOfWhoIsAdmitted()
        Using f = Recorder(1, 1)
            Dim ui = Swipe(f, "RSSMRA80E12F205L", "ROSSI", "MARIO")       ' enrolled, paid
            Assert.Equal(1, ui.IDPersona)
            Assert.Equal("Rossi Mario", ui.NomePersona)
            ' Only the admitted swipe writes an attendance row.
            Assert.Equal({"1/1"}, Rows("SELECT IDPersona, IDLezione FROM EdizionePresenze"))

            ui = Swipe(f, "SPSLCU85P09F839P", "ESPOSITO", "LUCA")         ' in the registry, not enrolled
            Assert.Contains("Nessun Evento", ui.pnlTitolo)
            ui = Swipe(f, "VRDGPP68B28B157V", "VERDI", "GIUSEPPE")        ' on the waiting list: not admitted here
            Assert.Contains("NON", ui.pnlDesc)
            ui = Swipe(f, "BNCLRA75S43A794X", "BIANCHI", "LAURA")         ' no such fiscal code
            Assert.Contains("Anagrafica non trovata", ui.pnlTitolo)

            ' The three rejected swipes add no attendance.
            Assert.Equal({"1/1"}, Rows("SELECT IDPersona, IDLezione FROM EdizionePresenze"))
            ' Each identified swipe is logged with lesson -1, the admitted one included, in swipe
            ' order. The unknown fiscal code has no person, so it leaves no row here.
            Assert.Equal({"1/-1", "5/-1", "3/-1"}, Rows("SELECT IDPersona, IDLezione FROM EdizionePresenzeExtra ORDER BY IDEdizionePresenze"))
        End Using
    End Sub

    <Fact>
    Public Sub Swipe_FittingTwoLessons_AsksWhichOne()
        Using f = Recorder(1, 1, 2, 6)
            Dim ui = Swipe(f, "RSSMRA80E12F205L", "ROSSI", "MARIO")       ' enrolled in both editions
            ' With two lessons fitting, the recorder queues a question and offers both lessons
            ' instead of picking one.
            Assert.Equal(frmRilevatore.UIQueueData.uiAskUser, ui.flgAction)
            Assert.Equal({1, 6}, ui.LezioniAgibili.Select(Function(l) l.IDLezione).OrderBy(Function(n) n).ToArray())
            ' Nothing is saved until a lesson is chosen.
            Assert.Empty(Rows("SELECT IDPersona FROM EdizionePresenze"))
            ' The arguments are lesson then person, as the saved row "1/6" shows.
            Assert.True(frmRilevatore.SalvaPresenza(6, 1))                 ' the lesson chosen
            Assert.Equal({"1/6"}, Rows("SELECT IDPersona, IDLezione FROM EdizionePresenze"))
        End Using
    End Sub

    <Fact>
    Public Sub AdmittedTypes_ShowTheirTexts_AndTheOneChosenIsKept()
        Dim lez As New frmRilevatore.EdizLez With {.IDEdizione = 1, .IDLezione = 1, .TipoIngressoAmmesso = frmRilevatore.enTipoPartecipante.Partecipante_NON_Pagante}
        ' Loads the lesson's data, including the entry types the dialog offers for it.
        Assert.True(lez.LoadDataFromDB())                                 ' a paid edition: four types
        Dim lezioni = {lez}
        Using d As New Dialogs, f As New frmModificaTipologiaIngresso(lezioni)
            f.Show()
            ' The cell shows the text of the admitted type, not its enum number.
            Dim grid = f.uGrid.Controls.OfType(Of DataGridView).Single(), cell = grid.Rows(0).Cells("TipoIngressoAmmesso")
            Assert.Equal("Iscritti, anche SENZA conferma di pagamento)", cell.FormattedValue)
            grid.CurrentCell = cell
            grid.BeginEdit(True)
            Dim list = DirectCast(grid.EditingControl, ComboBox)
            ' The combo opened for editing starts on the same text the cell showed.
            Assert.Equal(cell.FormattedValue, list.Text)
            list.SelectedIndex = 0                                        ' Iscritti CON conferma di pagamento
            grid.EndEdit()
            ' Confirming writes the chosen type back into the EdizLez array passed to the dialog,
            ' which is checked after both forms are disposed.
            DirectCast(f.Controls.Find("btnConferma", True).Single(), Button).PerformClick()
        End Using
        Assert.Equal(frmRilevatore.enTipoPartecipante.Partecipante_Pagante, lezioni(0).TipoIngressoAmmesso)
    End Sub

    <Fact>
    Public Sub MultiLessonPreset_SavedAndLoadedBack()
        ' The preset's lessons live in the private DataTable "dt", so it is read by reflection.
        Dim dtField = GetType(frmPreparaRilevazioneBis).GetField("dt", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using f As New frmPreparaRilevazioneBis
            Dim dt = CType(dtField.GetValue(f), DataTable)
            Dim lez As New frmRilevatore.EdizLez With {.IDEdizione = 2, .IDLezione = 6}
            Assert.True(lez.LoadDataFromDB())
            ' The row is filled with every column the form's table uses, as if a lesson had been
            ' picked in the form.
            Dim dr = dt.NewRow
            dr("TipoIngressoAmmesso") = frmRilevatore.enTipoPartecipante.In_ListaDattesa
            dr("IDEdizione") = 2
            dr("IDLezione") = 6
            dr("Descrizione") = lez.getShortDescription(False)
            dr("DataSvolgimento") = lez.DataLezione
            dr("TipoEvento") = CInt(lez.TipoEvento)
            dt.Rows.Add(dr)
            f.NupBigTolleranzaRilevazione.ValoreNumerico = 45
            f.cbIgnoraDataLezione.Checked = True
            ' SaveConfig is private and must run before the form is disposed; the second instance
            ' below reads what it stored.
            GetType(frmPreparaRilevazioneBis).GetMethod("SaveConfig", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        End Using
        Using f As New frmPreparaRilevazioneBis
            Dim dt = CType(dtField.GetValue(f), DataTable)
            ' A new form reloads the saved preset on construction: one lesson, its admitted type,
            ' the tolerance and the ignore-date flag all come back.
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal(6, CInt(dt.Rows(0)("IDLezione")))
            Assert.Equal(CInt(frmRilevatore.enTipoPartecipante.In_ListaDattesa), CInt(dt.Rows(0)("TipoIngressoAmmesso")))
            Assert.Equal(45, f.NupBigTolleranzaRilevazione.ValoreNumerico)
            Assert.True(f.cbIgnoraDataLezione.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Start_ClosesThePreparationAndShowsTheRecorder()
        Using dialogs As New Dialogs(), f As New frmPreparaRilevazioneSemplice   ' dialogs: the notice of no readers
            f.Show()
            f.cmbLezione.Value = 1                                              ' today's lesson
            ' Starting disposes the preparation form and records why it closed.
            f.btnAvviaRilevazioneSemplificata.PerformClick()
            Assert.True(f.IsDisposed)
            Assert.Equal(frmPreparaRilevazioneBis.actionType.ClosedForInitRilevazione, f.action)
            Assert.True(f.frmRilev.Visible)
            ' The recorder outlives the preparation form, so the test disposes it itself.
            f.frmRilev.Dispose()
        End Using
    End Sub
End Class
