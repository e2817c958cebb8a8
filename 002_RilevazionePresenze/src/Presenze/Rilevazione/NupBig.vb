' A numeric up/down box: the buttons and the ValoreNumerico setter all write into the text box,
' whose change handler parses the text, clamps negatives to zero and raises NupTextChanged with
' the accepted value.
Namespace Presenze.Rilevazione
Public Class NupBig

    Private Valore As Integer = 0
    Public Event NupTextChanged(ByVal Valore As Integer)

    Public Property ValoreNumerico() As Integer
        Get
            Return Valore
        End Get
        Set(ByVal Valore As Integer)
            Me.Valore = Valore
            txtValore.Text = Valore.ToString
        End Set
    End Property

    Private Sub cmdPIU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPIU.Click
        ' Valore changes only in the text handler, so minus at 0 writes -1, which is then reset to
        ' 0.
        txtValore.Text = (Valore + 1).ToString
    End Sub

    Private Sub cmdMENO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMENO.Click
        txtValore.Text = (Valore - 1).ToString
    End Sub

    Private Sub txtValore_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValore.TextChanged
        Try
            ' Non-numeric text throws here before Valore is assigned, so the previous value is
            ' restored below.
            Valore = txtValore.Text
            If Valore < 0 Then
                Valore = 0
                ' Setting the text re-enters this handler, which raises NupTextChanged.
                txtValore.Text = "0"
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Valore non valido")
            txtValore.Text = Valore.ToString
            Exit Sub
        End Try
        RaiseEvent NupTextChanged(Valore)
    End Sub


End Class
End Namespace
