Imports System.Windows.Forms

''' <summary>
''' Answers the modal dialogs that the program opens while a test drives a form: every 100 ms it hands the topmost
''' modal form to Handle when set (true when handled: the program's own dialogs), and otherwise presses, on a message
''' box, the button named as Answer, or OK. Texts keeps what each answered message box said.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public Answer As DialogResult = DialogResult.Yes
    Public Handle As Func(Of Form, Boolean)
    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly timer As New Timer With {.Interval = 100}

    Public Sub New()
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse (Handle IsNot Nothing AndAlso Handle(f)) Then Return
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
