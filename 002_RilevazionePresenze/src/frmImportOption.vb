''' <summary>
''' Holds the user's import choice: cancelImport stays True unless OK is pressed, and the two radio
''' buttons keep overwriteData matching the overwrite selection, for the caller to read after the
''' form closes.
''' </summary>
Public Class frmImportOption

    Property overwriteData() As Boolean = False
    ''' <summary>
    ''' Starting True means closing by Cancel or the window's close box both count as cancelling.
    ''' </summary>
    Property cancelImport() As Boolean = True

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        cancelImport = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub RadioButtonNotOverwrite_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonNotOverwrite.CheckedChanged
        ' Both handlers run when the selection switches, and each sets the same resulting value.
        Me.overwriteData = Not CType(sender, RadioButton).Checked
    End Sub

    Private Sub RadioButtonOverwrite_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonOverwrite.CheckedChanged
        Me.overwriteData = CType(sender, RadioButton).Checked
    End Sub
End Class
