Imports System.Windows.Forms

''' <summary>
''' Answers the modal dialogs that the program opens while a test drives a form: every 100 ms the topmost modal form is
''' handed to Handle when set (true when handled: the program's own dialogs); otherwise, on a file dialog, SaveAs is
''' typed and Save pressed, and on a message box the button named as Answer, or OK, is pressed. Texts keeps what each
''' answered message box said. The answer is posted, so that a dialog it opens in turn finds the timer free.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public Answer As DialogResult = DialogResult.Yes
    Public Handle As Func(Of Form, Boolean)
    Public SaveAs As String
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>Every form seen open, for the test to dispose: Mono's finalizer of an undisposed dialog lays out its owner.</summary>
    Public ReadOnly Seen As New HashSet(Of Form)
    Private ReadOnly timer As New Timer With {.Interval = 100}
    Private posted As Boolean

    Public Sub New()
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        Seen.UnionWith(Application.OpenForms.Cast(Of Form))
        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse posted Then Return
        posted = True
        f.BeginInvoke(New Action(Sub()
                                     posted = False
                                     Act(f)
                                 End Sub))
    End Sub

    Private Sub Act(ByVal f As Form)
        If Handle IsNot Nothing AndAlso Handle(f) Then Return
        ' Mono's file dialog: the file name is typed in its editable combo box
        Dim name = AllControls(f).OfType(Of ComboBox).FirstOrDefault(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown)
        Dim save = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text = "Save")
        If SaveAs IsNot Nothing AndAlso name IsNot Nothing AndAlso save IsNot Nothing Then
            name.Text = SaveAs
            save.PerformClick()
            Return
        End If
        ' Mono's message box: its buttons are named by the result they give; its text is a field of the form
        Dim buttons = f.Controls.OfType(Of Button).ToList()
        Dim b = If(buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = Answer.ToString()), buttons.FirstOrDefault(Function(x) x.Text = "OK"))
        If b Is Nothing Then Return
        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Texts.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
        b.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
