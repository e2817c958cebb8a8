' Shows a running FTP log in a rich text box. The most recently built form is stored in a shared
' field, so any thread can log through a shared method. That method marshals each message to the
' UI thread with Invoke. Lines with credentials are masked, and the shared reference is cleared
' when that form closes.
Imports System.Windows.Forms

Public Class frmLogFtp

    Public Delegate Sub LogFtpMessageInternalDelegate(ByVal pMessage As String)
    Private Shared mFrmLogFtp As frmLogFtp

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mFrmLogFtp = Me
    End Sub

    ''' <summary>
    ''' Forwards only when a form exists and the caller is on another thread. Invoke blocks until
    ''' the UI thread has appended the line.
    ''' </summary>
    Public Shared Sub LogFtpMessage(ByVal pMessage As String)
        Try
            If Not (mFrmLogFtp Is Nothing) AndAlso mFrmLogFtp.InvokeRequired Then
                Dim d As New LogFtpMessageInternalDelegate(AddressOf LogFtpMessageInternal)
                mFrmLogFtp.Invoke(d, New Object() {(pMessage)})
            End If
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, False)
        End Try

    End Sub

    Private Shared Sub LogFtpMessageInternal(ByVal pMessage As String)
        Try
            SyncLock mFrmLogFtp
                If Not (mFrmLogFtp Is Nothing) Then
                    ' Comparing on the upper-cased text matches any casing. The whole line is
                    ' replaced with asterisks, so neither the user nor the password appears.
                    If pMessage.ToUpper.Contains("PASS ") OrElse pMessage.ToUpper.Contains("USER ") Then
                        mFrmLogFtp.rtbLog.Text = mFrmLogFtp.rtbLog.Text & vbCrLf & "*********************"
                    Else
                        mFrmLogFtp.rtbLog.Text = mFrmLogFtp.rtbLog.Text & vbCrLf & pMessage
                    End If
                    ' Putting the caret at the end and scrolling to it keeps the newest line
                    ' visible.
                    mFrmLogFtp.rtbLog.SelectionLength = 0
                    mFrmLogFtp.rtbLog.SelectionStart = mFrmLogFtp.rtbLog.Text.Length
                    mFrmLogFtp.rtbLog.ScrollToCaret()
                End If
            End SyncLock
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, False)
        End Try

    End Sub

    Private Sub frmLogFtp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' The Is Me check stops an older form that is closing from clearing the reference to a
            ' newer one.
            If mFrmLogFtp Is Me Then mFrmLogFtp = Nothing
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try

    End Sub

End Class
