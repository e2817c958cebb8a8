' Asks for a password typed on the Tastiera control and keeps the outcome for the caller to read
' once the form has closed. Init binds txtPassword to Tastiera and starts an AutoCloseFormTimer.
' Every Tastiera_ButtonClicked event restarts that countdown. On OK, the typed text is compared
' against the value given through Password: a match sets the result properties and closes the
' form, a mismatch clears the text for another try. Password must be set before the user confirms,
' and ButtonClicked, PasswordCorretta and PasswordDigitata hold meaningful values only after
' close.
Imports System.Data.OleDb
Imports ISIADOLibs
Imports IXVEBEX

Namespace Presenze.Rilevazione
Partial Public Class frmRichiestaPassword

    ''' <summary>
    ''' Expected password; if it is never set and stays Nothing, any typed text is accepted on OK.
    ''' </summary>
    Private m_Password As String
    ''' <summary>
    ''' Becomes True only on an accepted OK, so Cancel or any other close leaves it False.
    ''' </summary>
    Private m_PasswordCorretta As Boolean = False
    Private m_PasswordDigitata As String
    ''' <summary>
    ''' Stays DialogResult.None, the enum's zero value, unless OK was accepted or Cancel was
    ''' pressed, so the caller can tell when the form closed some other way.
    ''' </summary>
    Private m_ButtonClicked As System.Windows.Forms.DialogResult

    Private AutoCloseFormCountDownTimer As IXVEBEX.AutoCloseFormTimer

    Public Sub New()
        MyBase.New()
        Try

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            Init()

        Catch ex As Exception
            ErrorLog.Log("Errore New", ex, False, "", True, True, False)
        End Try
    End Sub

#Region "Properties"

    Public WriteOnly Property Password() As String
        Set(ByVal Value As String)
            Try
                m_Password = Value
            Catch ex As Exception
                ErrorLog.Log("Public WriteOnly Property Password", ex, False, "", True, True, False)
            End Try
        End Set
    End Property

    Public ReadOnly Property PasswordCorretta() As Boolean
        Get
            Try
                Return m_PasswordCorretta
            Catch ex As Exception
                ErrorLog.Log("Public ReadOnly Property PasswordCorretta", ex, False, "", True, True, False)
            End Try
        End Get
    End Property

    Public ReadOnly Property PasswordDigitata() As String
        Get
            Try
                Return m_PasswordDigitata
            Catch ex As Exception
                ErrorLog.Log("Public ReadOnly Property PasswordDigitata", ex, False, "", True, True, False)
            End Try
        End Get
    End Property

    Public ReadOnly Property ButtonClicked() As DialogResult
        Get
            Try
                Return m_ButtonClicked
            Catch ex As Exception
                ErrorLog.Log("Public ReadOnly Property ButtonClicked", ex, False, "", True, True, False)
            End Try
        End Get
    End Property

#End Region

    Private Sub Init()
        Try
            Tastiera.BindedTextBox = txtPassword

            AutoCloseFormCountDownTimer = New AutoCloseFormTimer(Me, g.FormTimeOut, True)

        Catch ex As Exception
            ErrorLog.Log("Errore Init", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub Tastiera_ButtonClicked(ByVal ButtonKind As System.Windows.Forms.DialogResult) Handles Tastiera.ButtonClicked
        Try
            ' Any button press counts as activity, a rejected attempt included, so the countdown
            ' starts over from full.
            AutoCloseFormCountDownTimer.RestartAutoCloseCountDown()

            ' ButtonKind values other than OK and Cancel only restart the timer.
            Select Case ButtonKind
                Case DialogResult.OK
                    ' Both sides are upper-cased, so "abc" matches "ABC"; OrElse keeps ToUpper
                    ' from being called on a Nothing m_Password.
                    If m_Password Is Nothing OrElse Tastiera.TestoDigitato.ToUpper() = m_Password.ToUpper() Then
                        m_ButtonClicked = DialogResult.OK

                        ' Kept exactly as typed, not upper-cased.
                        m_PasswordDigitata = Tastiera.TestoDigitato
                        m_PasswordCorretta = True

                        Me.Close()

                    Else
                        MsgBox("Password errata. Reinserirla.", MsgBoxStyle.Critical)

                        ' The form stays open for a retry, and m_PasswordCorretta stays False.
                        Tastiera.TestoDigitato = ""
                    End If

                Case DialogResult.Cancel
                    m_ButtonClicked = DialogResult.Cancel

                    Me.Close()
            End Select
        Catch ex As Exception
            ErrorLog.Log("Errore Tastiera_ButtonClicked", ex, False, "", True, True, False)
        End Try
    End Sub

End Class
End Namespace
