''' <summary>
''' Prompts for a protocol number: NumProtocollo returns the raw text box content unchecked, and OK
''' sets an OK DialogResult and closes, logging any exception instead.
''' </summary>
Public Class frmNumProtocollo

    ReadOnly Property NumProtocollo() As String
        Get

            Return tbNumeroDiProtocollo.Text

        End Get
    End Property

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErrorLog.Log("", ex, False, "", True, True, False)
        End Try

    End Sub
End Class
