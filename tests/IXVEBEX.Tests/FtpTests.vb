''' <summary>
''' The FTP jobs against the server that .ci/run starts on 127.0.0.1 (IXVEBEX_FTP_HOST, _PORT, _USER,
''' _PASSWORD). The ISI* variants of myFtp read their settings through OleDb and are not run here.
''' </summary>
Public Class FtpTests

    Private Shared ReadOnly Host As String = Setting("IXVEBEX_FTP_HOST", "127.0.0.1")
    Private Shared ReadOnly Port As Integer = CInt(Setting("IXVEBEX_FTP_PORT", "2121"))
    Private Shared ReadOnly User As String = Setting("IXVEBEX_FTP_USER", "ixvebex")
    Private Shared ReadOnly Password As String = Setting("IXVEBEX_FTP_PASSWORD", "ixvebex-test")

    Private Shared Function Setting(name As String, fallback As String) As String
        Dim value As String = Environment.GetEnvironmentVariable(name)
        Return If(String.IsNullOrEmpty(value), fallback, value)
    End Function

    Private Shared Function Commander() As FtpCommander
        Return New FtpCommander With {.Server = Host, .Port = Port, .User = User, .Password = Password, .DelayBetweenRetry = 10}
    End Function

    ''' <summary>A local file whose bytes include CR, LF and NUL, so a text-mode transfer would show.</summary>
    Private Shared Function LocalFile(name As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), name)
        Dim bytes(4999) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = CByte((i * 7) Mod 256)
        Next
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    Public Sub New()
        ErrorLog.ShowDialogs = False
    End Sub

    <Fact>
    Public Sub MyFtp_UploadedFileIsListedDownloadedEqualAndDeleted()
        Dim name As String = "up-" & Guid.NewGuid.ToString("N") & ".bin"
        Dim sent As String = LocalFile(name)
        Dim back As String = sent & ".back"

        Assert.True(myFtp.upload(sent, Host, User, Password, "/", Port))
        Assert.Equal(FtpCommander.enBoolean.eTrue, Commander.FileExist(name, "/", 1))
        Assert.True(myFtp.download(name, back, Host, User, Password, "/", Port))
        Assert.Equal(IO.File.ReadAllBytes(sent), IO.File.ReadAllBytes(back))

        Assert.True(myFtp.delete(name, Host, User, Password, "/", Port))
        Assert.Equal(FtpCommander.enBoolean.eFalse, Commander.FileExist(name, "/", 1))
        ' gone: neither download nor delete finds it any more
        Assert.False(myFtp.download(name, back, Host, User, Password, "/", Port))
        Assert.False(myFtp.delete(name, Host, User, Password, "/", Port))
    End Sub

    <Fact>
    Public Sub WrongPassword_IsRefusedAndNothingIsSent()
        Dim name As String = "pw-" & Guid.NewGuid.ToString("N") & ".bin"
        Assert.False(myFtp.upload(LocalFile(name), Host, User, Password & "x", "/", Port))
        Dim session As New FtpManager(Host, User, Password & "x", "/", Port)
        Assert.StartsWith("530", session.MessageString)
        session.CloseFtpConnection()
        Assert.Equal(FtpCommander.enBoolean.eFalse, Commander.FileExist(name, "/", 1))
    End Sub

    <Fact>
    Public Sub FtpCommander_CreatesTheMissingDirectoryThenUploadsAndDeletesThere()
        Dim dir As String = "dir-" & Guid.NewGuid.ToString("N")
        Dim name As String = "cmd-" & Guid.NewGuid.ToString("N") & ".bin"
        Dim c As FtpCommander = Commander()

        Assert.Equal(FtpCommander.enBoolean.eFalse, c.FileExist(name, "/" & dir, 1))
        Assert.Equal(FtpCommander.enBoolean.eTrue, c.CreateDirectoryIfMissing(" / ", "/" & dir & "/"))
        Assert.Equal(FtpCommander.enBoolean.eTrue, c.CreateDirectoryIfMissing("/", dir))
        Assert.Equal(FtpCommander.enBoolean.eError, c.CreateDirectoryIfMissing("/" & dir & "/missing", "x"))

        Assert.True(c.UploadFile(LocalFile(name), "/" & dir, "copy.bin", 2))
        Assert.Equal(FtpCommander.enBoolean.eTrue, c.FileExist("copy.bin", "/" & dir, 1))
        Assert.True(c.DeleteFile("copy.bin", "/" & dir, 1))
        ' a file that is not there is not deleted
        Assert.False(c.DeleteFile("copy.bin", "/" & dir, 1))
        Assert.False(c.UploadFile(LocalFile(name), "/" & dir & "/missing", 1))
    End Sub

End Class
