Imports System.Reflection
Imports System.Windows.Forms
Imports RilevazionePresenze

''' <summary>The main menu: every item opens its form, and nothing reaches the error log.</summary>
Public Class MainMenuTests
    Implements IDisposable

    Private ReadOnly dbs As New TestDatabases()
    Private ReadOnly log As String

    Public Sub New()
        ' The folder is joined to the file name without a separator, so Folder must end in one.
        log = dbs.Folder & "ErrorLog.log"
        IXVEBEX.ErrorLog.AddLogFile(log)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dbs.Dispose()
    End Sub

    <Fact>
    Public Sub EachMenuItem_OpensItsForm()
        ' The keys are the Tag values of the item buttons. PresenzeRilevate expects Nothing: its
        ' modal lesson choice is closed by the timer below, the form then closes, and no form
        ' stays active.
        Dim expected As New Dictionary(Of String, String) From {
            {"ImportazioneDati", "frmImportazione"}, {"Rilevazione", "frmPreparaRilevazioneSemplice"}, {"PresenzeRilevate", Nothing},
            {"Esportazione", "frmEsportazione"}, {"RilevazioneMulti", "frmPreparaRilevazioneBis"}, {"TestSeriali", "fmrSerialPortTester"},
            {"DbRemotoPath", "frmCercaDatabase"}, {"DbLocalePath", "frmCercaDatabase"}, {"Password", "frmSceltaPassword"},
            {"Configurazione", "frmOpzioni"}, {"TrasferisciPresenzeExtra", "frmTrasferisciPresenzeExtra"}, {"NascondiLezioni", "frmNascondiLezione"}}
        Dim opened As New Dictionary(Of String, String)
        ' a form that asks first (the lesson choice of Presenze Effettuate) is a modal dialog: it is cancelled, and
        ' Presenze Effettuate then closes
        Dim closer As New Timer With {.Interval = 300}
        ' Every 300 ms, every modal form is closed. The list is built first because closing a form
        ' changes OpenForms.
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        closer.Start()
        Using menu As New frmPrincipale()
            menu.Show()
            Dim bar = DirectCast(GetType(frmPrincipale).GetField("_ulb31", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(menu), Control)
            ' The group count is taken once, and each group button is looked up again by index
            ' after every click.
            For g As Integer = 0 To bar.Controls.OfType(Of Button).Count() - 1
                bar.Controls.OfType(Of Button).ElementAt(g).PerformClick() ' opening a group builds its item buttons anew
                Application.DoEvents()
                ' ToList takes the item buttons before any click, so buttons rebuilt by a click do
                ' not disturb the loop.
                For Each item In bar.Controls.OfType(Of FlowLayoutPanel).Single().Controls.OfType(Of Button).ToList()
                    ' The button's Tag is an object whose own Tag property is read late-bound.
                    Dim tag As String = CStr(CallByName(item.Tag, "Tag", CallType.Get))
                    If Not expected.ContainsKey(tag) Then Continue For
                    item.PerformClick()
                    Application.DoEvents()
                    ' The menu's active form is read by reflection. When no form is active, "?."
                    ' stores Nothing.
                    Dim active = DirectCast(GetType(frmPrincipale).GetField("_oFrmAttiva", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(menu), Form)
                    opened(tag) = active?.GetType().Name
                Next
            Next
            menu.Close()
        End Using
        closer.Stop()
        ' Both sides are sorted by key, so click order doesn't matter. An item that was never
        ' found is missing from opened, and the test fails.
        Assert.Equal(expected.OrderBy(Function(p) p.Key), opened.OrderBy(Function(p) p.Key))
        ' When the log exists, its text becomes the failure message.
        Assert.False(File.Exists(log), If(File.Exists(log), File.ReadAllText(log), ""))
    End Sub
End Class
