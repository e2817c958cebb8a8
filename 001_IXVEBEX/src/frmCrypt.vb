''' <summary>
''' Encrypts or decrypts the text box in place with the key box, then lists the text and key as VB
''' chr() concatenation expressions, and separately shows a hex SHA256 hash of another box. Both
''' cipher handlers call UpdateVB after replacing the text, so the listing matches the new result.
''' </summary>
Public Class frmCrypt

    Private Sub btnEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncrypt.Click
        Try
            ' The result overwrites the input, so pressing Encrypt twice encrypts already
            ' encrypted text.
            tbText.Text = Crypto.Encrypt(tbText.Text, tbKey.Text)
            UpdateVB()
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub


    Private Sub btnDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecrypt.Click
        Try
            tbText.Text = Crypto.Decrypt(tbText.Text, tbKey.Text)
            UpdateVB()
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub


    Private Sub UpdateVB()
        Try
            Dim t As String = "Text:" & vbNewLine
            Dim c As String = tbText.Text
            For i As Integer = 0 To c.Length - 1
                ' Each character becomes its Asc code, so "AB" builds chr(65) & chr(66) & with a
                ' trailing separator.
                t &= "chr(" & Asc(c(i)) & ") & "
            Next
            ' Cutting two characters drops the dangling "& " left by the loop.
            t = t.Substring(0, t.Length - 2)

            tbVB.Text = t & vbNewLine & vbNewLine

            t = "Key:" & vbNewLine
            c = tbKey.Text
            For i As Integer = 0 To c.Length - 1
                t &= "chr(" & Asc(c(i)) & ") & "
            Next

            t = t.Substring(0, t.Length - 2)

            tbVB.Text &= t & vbNewLine & vbNewLine
        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    Private Sub btnHash_Click(sender As Object, e As EventArgs) Handles btnHash.Click
        Try
            Dim s As Byte() = Crypto.GenerateHashB(Crypto.enHashAlgorithm.SHA256, thToHash.Text)
            Dim h As String = ""
            For i As Integer = 0 To s.Length - 1
                ' Each byte becomes two uppercase hex digits, so 32 SHA256 bytes give 64
                ' characters.
                h &= s(i).ToString("X2")
            Next
            thHashRes.Text = "Hash in stringa HexEncoded: " & h
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub
End Class
