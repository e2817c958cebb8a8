''' <summary>
''' A timer that closes its assigned form once its interval passes without a restart. Setting
''' ParentForm moves the form's Closing subscription from the old form to the new one. That way,
''' however the form closes, the timer gets stopped and does not fire on it later.
''' RestartAutoCloseCountDown stops and starts the timer to begin the wait again. Each tick stops
''' the timer, pumps pending messages briefly, then closes the form. Exceptions are passed to
''' ErrorLog.Log rather than thrown.
''' </summary>
Public Class AutoCloseFormTimer
    Inherits Timer
    Private m_ParentForm As Form
    ''' <summary>
    ''' Assigns through the ParentForm property so the Closing handler is attached. Enabled defaults
    ''' to True, so the countdown begins on construction.
    ''' </summary>
    Public Sub New(ByVal ParentForm As Form, ByVal TimeOutMilliSec As Integer, Optional ByVal Enabled As Boolean = True)
        Try
            Me.ParentForm = ParentForm
            Me.Interval = TimeOutMilliSec
            Me.Enabled = Enabled
        Catch ex As Exception
            ErrorLog.Log("Errore New", ex, False, "", True, True, False)
        End Try
    End Sub

    Public Property ParentForm() As Form
        Get
            Try
                Return m_ParentForm
            Catch ex As Exception
                ErrorLog.Log("Errore Property ParentForm", ex, False, "", True, True, False)
                Return Nothing
            End Try
        End Get
        Set(ByVal Value As Form)
            Try
                ' Detach from the previous form first, so closing it can no longer stop this
                ' timer.
                If Not IsNothing(m_ParentForm) Then
                    RemoveHandler m_ParentForm.Closing, AddressOf FormClosingHandler
                End If
                m_ParentForm = Value
                If Not IsNothing(m_ParentForm) Then
                    AddHandler m_ParentForm.Closing, AddressOf FormClosingHandler
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore Property ParentForm", ex, False, "", True, True, False)
            End Try
        End Set
    End Property
    Public Sub RestartAutoCloseCountDown()
        ' Static locals in an instance method keep one flag per instance; a nested call while the
        ' flag is set returns without restarting.
        Static DontDoReentrant As Boolean = False
        Try
            If Not DontDoReentrant Then
                DontDoReentrant = True
            Else
                Exit Sub
            End If
            ' Stop followed by Start makes the full interval count again from now, e.g. 5000 ms
            ' after the last call.
            Me.Stop()
            Me.Interval = Me.Interval
            Me.Start()
        Catch ex As Exception
            ErrorLog.Log("Errore RestartAutoCloseCountDown", ex, False, "", True, True, False)
        Finally
            DontDoReentrant = False
        End Try
    End Sub
    Private Sub AutoCloseCountDown_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Tick
        Try
            ' Stopping before pumping messages keeps the timer from ticking again while
            ' WaitDoEvents runs.
            Me.Stop()
            Me.Enabled = False
            WaitDoEvents()
            If Not IsNothing(Me.ParentForm) Then
                Me.ParentForm.Close()
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore AutoCloseCountDown_Tick", ex, False, "", True, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Pumps the message queue four times with 25 ms pauses, about 75 ms in total.
    ''' </summary>
    Private Sub WaitDoEvents()
        Try
            Application.DoEvents()
            Threading.Thread.Sleep(25)
            Application.DoEvents()
            Threading.Thread.Sleep(25)
            Application.DoEvents()
            Threading.Thread.Sleep(25)
            Application.DoEvents()
        Catch ex As Exception
            ErrorLog.Log("Errore wait", ex, False, "", True, True, False)
        End Try
    End Sub
    Private Sub FormClosingHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Closing can be raised again while WaitDoEvents pumps messages; the flag makes such
        ' nested calls return at once, and Finally clears it.
        Static DontDoReentrant As Boolean = False
        Try
            If Not DontDoReentrant Then
                DontDoReentrant = True
            Else
                Exit Sub
            End If
            Me.Stop()
            Me.Enabled = False
            WaitDoEvents()
        Catch ex As Exception
            ErrorLog.Log("Errore FormClosingHandler", ex, False, "", True, True, False)
        Finally
            DontDoReentrant = False
        End Try
    End Sub
End Class
