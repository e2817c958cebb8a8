Option Strict On
Option Explicit On 
Namespace Utilita
Public Class frmSceltaPassword

    ''' <summary>
    ''' Asks for the password twice through two separate password dialogs, and stores it only if
    ''' both entries match. The first entry is kept in vecchiaPassword and the confirmation in
    ''' nuovaPassword.
    ''' </summary>
    Private Sub cmdImpostaPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpostaPassword.Click
        Dim vecchiaPassword As String
        Dim nuovaPassword As String

        Dim frmRichiestaPasswordFrm As New Presenze.Rilevazione.frmRichiestaPassword
        With frmRichiestaPasswordFrm
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "Digitare la password"
            .ShowDialog()
            ' Cancelling the first dialog ends the handler, so nothing is compared or saved.
            If .ButtonClicked = Windows.Forms.DialogResult.OK Then
                vecchiaPassword = .PasswordDigitata
                .Close()
            Else
                .Close()
                Exit Sub
            End If
        End With

        Dim frmRichiestaPasswordFrm2 As New Presenze.Rilevazione.frmRichiestaPassword
        With frmRichiestaPasswordFrm2
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "Confermare la password"
            .ShowDialog()
            If .ButtonClicked = Windows.Forms.DialogResult.OK Then
                .Close()
                nuovaPassword = .PasswordDigitata
            Else
                ' Cancelling the confirmation also leaves the stored password unchanged.
                .Close()
                Exit Sub
            End If
        End With

        ' A mismatch is reported and stops the handler before the save.
        If vecchiaPassword <> nuovaPassword Then
            MessageBox.Show("Le password inserite non corrispondono")
            Exit Sub
        End If

        ' An empty or Nothing entry is stored as the literal "none" rather than as an empty value.
        If (vecchiaPassword = "") Or (IsNothing(vecchiaPassword) = True) Then vecchiaPassword = "none"

        If ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "PresenzePassword", vecchiaPassword, "", " ", False) = True Then
            MessageBox.Show("La password è stata impostata correttamente")
            ' The global copy is updated only after a successful save, so an empty entry is cached
            ' as "none" too.
            g.PresenzePassword = vecchiaPassword
        Else
            MessageBox.Show("Si è verificato un errore durante l'impostazione della password")
        End If
    End Sub
End Class
End Namespace
