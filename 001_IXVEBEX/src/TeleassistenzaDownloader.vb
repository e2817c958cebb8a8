Option Compare Text
Imports System
Imports System.Net
Imports System.IO

Public Class TeleassistenzaDownloader

    ''' <summary>
    ''' Declared WithEvents so that the DownloadDataCompleted event reaches wc_DownloadDataCompleted
    ''' through its Handles clause.
    ''' </summary>
    Private WithEvents webDownloader As New WebClient()
    Private fileLocale As String
    ''' <summary>
    ''' The thread is created with the form and started from Downloader_Shown. It runs
    ''' StartDownload, which only kicks off the asynchronous download and then ends.
    ''' </summary>
    Private downloadThread As New System.Threading.Thread(AddressOf StartDownload)

    ''' <summary>
    ''' When the form is shown, this picks the temp-folder path for the executable and then starts
    ''' the download thread. The label animation meanwhile runs from Timer1.
    ''' </summary>
    Private Sub Downloader_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            System.Windows.Forms.Application.DoEvents()
            'Controllo se già esiste

            fileLocale = IO.Path.GetTempPath() & "TeleAssistenza_VELVOVO.exe"

            ' An old copy is deleted first. If deletion fails (for example, the file is still in
            ' use), the error is swallowed and the existence check below decides the name.
            If System.IO.File.Exists(fileLocale) Then
                '================== PRIMA RIMUOVIAMO IL PROGRAMMA
                Try
                    System.IO.File.Delete(fileLocale)
                Catch ex As Exception
                End Try

                If System.IO.File.Exists(fileLocale) Then
                    Dim r1 As New Random()
                    ' Next(100000, 999999) gives 100000 to 999998, so the name always has a
                    ' six-digit suffix, e.g. TeleAssistenza_VELVOVO482917.exe.
                    fileLocale = IO.Path.GetTempPath() & "TeleAssistenza_VELVOVO" + r1.Next(100000, 999999).ToString() & ".exe"
                End If
            End If

            System.Windows.Forms.Application.DoEvents()
            downloadThread.Start()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub StartDownload()
        'Avvio procedura asincrona da thread esterno
        'Altrimenti qua viene intercettato estremamente tardi e il processo di download non viene eseguito prima del dialogresult
        Try

            'Async da Thread esterno; l'indirizzo è nel registro (Formazione\TeleassistenzaUrl), se vuoto quello predefinito
            Dim url As String = ISIRegistry.GetISIKey(ISIRegistry.Chiavi.Formazione, ISIRegistry.vociReg.TeleassistenzaUrl)
            ' An empty registry value falls back to this fixed address.
            If url = "" Then url = "https://downloads.supportdesk.example/assistenza/TeleAssistenza_VELVOVO.exe"
            ' DownloadDataAsync returns at once. The bytes arrive later in DownloadDataCompleted,
            ' which can be raised on a thread other than the UI one.
            webDownloader.DownloadDataAsync(New Uri(url))

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Its signature matches SaveAndLaunchTeleassistenzaAndCloseInternal so that Invoke can pass
    ''' the event arguments through an object array.
    ''' </summary>
    Delegate Sub SaveAndLaunchTeleassistenzaAndCloseCallBack(e As System.Net.DownloadDataCompletedEventArgs)

    ''' <summary>
    ''' Gestisce fine di downlod e salva file
    ''' Ricordare Dispose del file prima di chiusura applicazione
    ''' </summary>
    ''' <param name="sender">Mittente</param>
    ''' <param name="e">Argomenti</param>
    Private Sub wc_DownloadDataCompleted(sender As Object, e As System.Net.DownloadDataCompletedEventArgs) Handles webDownloader.DownloadDataCompleted
        Try
            ' Saving, launching and closing all touch the form, so they are handed to the UI
            ' thread by the method below.
            SaveAndLaunchTeleassistenzaAndClose(e)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    Private Sub SaveAndLaunchTeleassistenzaAndClose(e As System.Net.DownloadDataCompletedEventArgs)
        Try
            If Me.InvokeRequired Then
                Dim d As New SaveAndLaunchTeleassistenzaAndCloseCallBack(AddressOf SaveAndLaunchTeleassistenzaAndCloseInternal)
                ' Invoke blocks until the UI thread has run the internal method, and that method
                ' reports its own errors.
                Me.Invoke(d, New Object() {e})
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub SaveAndLaunchTeleassistenzaAndCloseInternal(e As System.Net.DownloadDataCompletedEventArgs)
        Try

            ' Reading e.Result rethrows the download's error when it failed or was cancelled. In
            ' that case the Catch shows it, nothing is launched and the form stays open.
            SaveBinaryFile(fileLocale, e.Result)
            System.Windows.Forms.Application.DoEvents()

            ' The executable starts only after the bytes are fully written and the stream is
            ' closed, so the process never sees a partial file.
            System.Diagnostics.Process.Start(fileLocale)
            System.Windows.Forms.Application.DoEvents()

            Me.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Using disposes the stream even when Write fails. The rethrown exception reaches
    ''' SaveAndLaunchTeleassistenzaAndCloseInternal.
    ''' </summary>
    Private Sub SaveBinaryFile(ByVal FilePath As String, ByVal FileContent() As Byte)
        Try
            Using Bin As FileStream = File.Create(FilePath)
                Bin.Write(FileContent, 0, FileContent.Length)
                Bin.Close()
            End Using
        Catch ex As Exception
            ' Shown once, by the caller, which then launches nothing.
            Throw
        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' The label cycles through four states, "attendere" with 0, 1, 2 and 3 dots, one step
            ' per tick. Any other text restarts the cycle at zero dots.
            Select Case lblWait.Text
                Case "attendere"
                    lblWait.Text = "attendere."
                Case "attendere."
                    lblWait.Text = "attendere.."
                Case "attendere.."
                    lblWait.Text = "attendere..."
                Case "attendere..."
                    lblWait.Text = "attendere"
                Case Else
                    lblWait.Text = "attendere"
            End Select

            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


End Class
