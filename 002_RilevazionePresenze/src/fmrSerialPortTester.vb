''' <summary>
''' Test Lettori: listens on the chosen COM port through SerialPortReader and shows each reading: the
''' tracks, the device recognised (badge, barcode or unknown) and the fields ISIBadge or ISIBarcode parsed.
''' </summary>
Public Class fmrSerialPortTester
    Implements IISIRS232

    Private lettore As SerialPortReader

    Private Sub fmrSerialPortTester_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            For Each numero As Integer In AbstractSerialPortReader.GetComPortsNumber()
                cmbPorta.Items.Add(numero)
            Next
            If cmbPorta.Items.Count > 0 Then cmbPorta.SelectedIndex = 0
        Catch ex As Exception
            ' The number can still be typed in
            IXVEBEX.ReallyCommonCommand.Log(ex, False, "Elenco porte COM", False, False)
        End Try
    End Sub

    Private Sub btnAvvia_Click(sender As Object, e As EventArgs) Handles btnAvvia.Click
        Dim numero As Integer
        If Not Integer.TryParse(cmbPorta.Text, numero) Then
            MsgBox("Indicare il numero della porta COM", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        FermaLettore()
        lettore = New SerialPortReader()
        lettore.Client = Me
        lettore.comPortNumber = numero
        lettore.init()
        lettore.IniziaRicezione()
        Scrivi("In ascolto su COM" & numero)
        btnAvvia.Enabled = False
        btnFerma.Enabled = True
    End Sub

    Private Sub btnFerma_Click(sender As Object, e As EventArgs) Handles btnFerma.Click
        FermaLettore()
        btnAvvia.Enabled = True
        btnFerma.Enabled = False
    End Sub

    Private Sub fmrSerialPortTester_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FermaLettore()
    End Sub

    Private Sub FermaLettore()
        If lettore Is Nothing Then Exit Sub
        lettore.FineRicezione()
        Scrivi("Fine ascolto su COM" & lettore.comPortNumber)
        lettore = Nothing
    End Sub

    ''' <summary>Called by the reader on a pool thread once it has parsed the reading.</summary>
    Public Sub DataReceived(ByVal tracce As Hashtable, ByVal device As IISIRS232.enDevices) Implements IISIRS232.DataReceived
        Dim r As SerialPortReader = lettore
        Dim testo As New System.Text.StringBuilder(Now.ToString("HH:mm:ss") & " lettura: " & device.ToString & vbCrLf)
        For Each chiave As Integer In tracce.Keys.Cast(Of Integer).OrderBy(Function(k) k)
            testo.Append("Traccia " & chiave & " = " & tracce(chiave).ToString & vbCrLf)
        Next
        If r IsNot Nothing AndAlso device = IISIRS232.enDevices.Badge Then testo.Append(r.LastReadedBadgeFields.ToString)
        If r IsNot Nothing AndAlso device = IISIRS232.enDevices.Barcode Then testo.Append(r.LastReadedBarcodeFields.ToString)
        Scrivi(testo.ToString)
    End Sub

    ''' <summary>The tester has no panel to blink: each reading shows up in the list.</summary>
    Public Sub BlinkPannello() Implements IISIRS232.BlinkPannello
    End Sub

    Private Sub Scrivi(ByVal testo As String)
        If txtLetture.InvokeRequired Then
            txtLetture.BeginInvoke(New Action(Of String)(AddressOf Scrivi), testo)
        Else
            txtLetture.AppendText(testo & vbCrLf)
        End If
    End Sub

End Class
