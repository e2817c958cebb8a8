''' <summary>
''' Full-screen, always-on-top lock form that keeps pulling itself back to the front until one of
''' its three buttons is passed. init sizes it to the primary screen and wires a 100 ms timer and
''' the Leave, LostFocus and Deactivate events to one handler, which calls Riseleziona to reactivate
''' and reposition the form. Each button pauses the timer and asks for g.PresenzePassword through
''' frmRichiestaPassword, unless the password is Nothing or "none". On success the button stores its
''' choice in action and closes the form. On failure the button and timer are turned back on, and
''' action can be read once the form has closed.
''' </summary>
Public Class frmLockScreen

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        init()
    End Sub

    ''' <summary>
    ''' Outcome codes for action; the handlers here set only ShowMainMenu, OpenPreparaRilevazione
    ''' and CloseApplication.
    ''' </summary>
    Public Enum actionType
        none = 0
        OpenPreparaRilevazione = 1
        CloseApplication = 2
        ShowMainMenu = 3
        OpenLockScreen = 4
    End Enum

    ''' <summary>
    ''' Stays none unless a button's authorization succeeds, so the form closing any other way
    ''' leaves none.
    ''' </summary>
    Public action As actionType = actionType.none

    Sub init()
        ' The tick runs the same handler as the focus-loss events, so the form is raised again
        ' every 100 ms even when no focus event fires.
        TimerRiselezionatore.Interval = 100
        TimerRiselezionatore.Enabled = True
        Me.TopMost = True
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Normal Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
        If Me.Top <> 0 Then Me.Top = 0
        If Me.Left <> 0 Then Me.Left = 0
        If Me.Height <> 0 Then Me.Height = Screen.PrimaryScreen.Bounds.Height
        If Me.Width <> 0 Then Me.Width = Screen.PrimaryScreen.Bounds.Width
        AddHandler TimerRiselezionatore.Tick, AddressOf HandlerRiselezionamento
        AddHandler Me.Leave, AddressOf HandlerRiselezionamento
        AddHandler Me.LostFocus, AddressOf HandlerRiselezionamento
        AddHandler Me.Deactivate, AddressOf HandlerRiselezionamento

        ' Centres RilevPres across the form, which has just been set to screen width; a width of
        ' 1920 and a button of 400 give Left 760.
        RilevPres.Left = (Me.Width - RilevPres.Width) / 2

    End Sub

    Private Sub HandlerRiselezionamento(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Static flag persists between calls. A call that arrives while Riseleziona is still
        ' running, for example from events raised by Activate, therefore returns at once instead
        ' of recursing.
        Static handling As Boolean = False
        If handling = False Then
            handling = True
            Riseleziona()
            handling = False
        End If
    End Sub

    Private Sub Riseleziona()
        ' Second guard for direct reentry; Finally clears it even if a window call throws, so
        ' later ticks are not blocked for good.
        Static riselezionando As Boolean = False
        If riselezionando = False Then
            riselezionando = True
            Try
                Me.Activate()
                Me.TopMost = True
                If Me.WindowState <> System.Windows.Forms.FormWindowState.Normal Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                End If
                If Me.Top <> 0 Then Me.Top = 0
                If Me.Left <> 0 Then Me.Left = 0
                If Me.Height <> 0 Then Me.Height = Screen.PrimaryScreen.Bounds.Height
                If Me.Width <> 0 Then Me.Width = Screen.PrimaryScreen.Bounds.Width
            Finally
                riselezionando = False
            End Try
        End If
    End Sub

    Private Sub Sblocco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sblocco.Click
        Try
            Dim autorizzazioneOttenuta As Boolean = False
            Sblocco.Enabled = False
            ' Stops only the periodic reactivation while the password dialog is open; the
            ' focus-event handlers stay attached.
            TimerRiselezionatore.Enabled = False
            ' Nothing or the literal "none" means no password is configured, and access is granted
            ' without a prompt.
            If g.PresenzePassword Is Nothing OrElse g.PresenzePassword = "none" Then
                autorizzazioneOttenuta = True
            Else
                Dim frm As New RilevazionePresenze.Presenze.Rilevazione.frmRichiestaPassword
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.Password = g.PresenzePassword
                frm.TopMost = True
                frm.ShowDialog()
                ' PasswordCorretta is read before Dispose; the dialog is not touched afterwards.
                If frm.PasswordCorretta = True Then
                    autorizzazioneOttenuta = True
                Else
                    autorizzazioneOttenuta = False
                End If
                frm.Dispose()
            End If
            If autorizzazioneOttenuta = True Then
                action = actionType.ShowMainMenu
                Me.Close()
            Else
                ' On refusal the lock behaviour and this button are restored so the user can try
                ' again.
                TimerRiselezionatore.Enabled = True
                Sblocco.Enabled = True
            End If
        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so the lock form stays open.
            IXVEBEX.ErrorLog.Log("Errore Sblocco_Click", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub RilevPres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RilevPres.Click
        Try
            Dim autorizzazioneOttenuta As Boolean = False
            RilevPres.Enabled = False
            TimerRiselezionatore.Enabled = False
            If g.PresenzePassword Is Nothing OrElse g.PresenzePassword = "none" Then
                autorizzazioneOttenuta = True
            Else
                Dim frm As New RilevazionePresenze.Presenze.Rilevazione.frmRichiestaPassword
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.Password = g.PresenzePassword
                frm.TopMost = True
                frm.ShowDialog()
                If frm.PasswordCorretta = True Then
                    autorizzazioneOttenuta = True
                Else
                    autorizzazioneOttenuta = False
                End If
                frm.Dispose()
            End If
            If autorizzazioneOttenuta = True Then
                ' Same flow as Sblocco_Click; only the recorded action differs.
                action = actionType.OpenPreparaRilevazione
                Me.Close()
            Else
                TimerRiselezionatore.Enabled = True
                RilevPres.Enabled = True
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore RilevPres_Click", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub Uscita_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Uscita.Click
        Try
            Dim autorizzazioneOttenuta As Boolean = False
            Uscita.Enabled = False
            TimerRiselezionatore.Enabled = False
            If g.PresenzePassword Is Nothing OrElse g.PresenzePassword = "none" Then
                autorizzazioneOttenuta = True
            Else
                Dim frm As New RilevazionePresenze.Presenze.Rilevazione.frmRichiestaPassword
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.Password = g.PresenzePassword
                frm.TopMost = True
                frm.ShowDialog()
                If frm.PasswordCorretta = True Then
                    autorizzazioneOttenuta = True
                Else
                    autorizzazioneOttenuta = False
                End If
                frm.Dispose()
            End If
            If autorizzazioneOttenuta = True Then
                ' Same flow again; CloseApplication is left for the caller to act on after the
                ' form closes.
                action = actionType.CloseApplication
                Me.Close()
            Else
                TimerRiselezionatore.Enabled = True
                Uscita.Enabled = True
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Uscita_Click", ex, False, "", True, True, False)
        End Try
    End Sub

End Class
