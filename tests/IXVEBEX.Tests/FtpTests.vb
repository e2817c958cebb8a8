Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The FTP jobs against the server that .ci/run starts on 127.0.0.1 (IXVEBEX_FTP_HOST, _PORT, _USER,
''' _PASSWORD). The ISI* variants of myFtp and frmFtpConfig use the settings in a test AlboDb's Z_Opzioni.
''' </summary>
Public Class FtpTests

    ''' <summary>
    ''' The connection settings come from the IXVEBEX_FTP_* environment variables, each falling back
    ''' to a fixed value. Shared ReadOnly fields are read once, when the class is first used. Port
    ''' goes through CInt, so a non-numeric IXVEBEX_FTP_PORT makes the class fail to initialize and
    ''' every test in it fails.
    ''' </summary>
    Private Shared ReadOnly Host As String = Setting("IXVEBEX_FTP_HOST", "127.0.0.1")
    Private Shared ReadOnly Port As Integer = CInt(Setting("IXVEBEX_FTP_PORT", "2121"))
    Private Shared ReadOnly User As String = Setting("IXVEBEX_FTP_USER", "ixvebex")
    Private Shared ReadOnly Password As String = Setting("IXVEBEX_FTP_PASSWORD", "ixvebex-test")

    ''' <summary>
    ''' An unset variable and an empty one both give the fallback, because String.IsNullOrEmpty
    ''' treats them the same.
    ''' </summary>
    Friend Shared Function Setting(name As String, fallback As String) As String
        Dim value As String = Environment.GetEnvironmentVariable(name)
        Return If(String.IsNullOrEmpty(value), fallback, value)
    End Function

    ''' <summary>
    ''' Each call builds a new FtpCommander with the same credentials. The tests use it to check
    ''' independently what myFtp or another commander left on the server.
    ''' </summary>
    Private Shared Function Commander() As FtpCommander
        Return New FtpCommander With {.Server = Host, .Port = Port, .User = User, .Password = Password, .DelayBetweenRetry = 10}
    End Function

    ''' <summary>A local file whose bytes include CR, LF and NUL, so a text-mode transfer would show.</summary>
    Private Shared Function LocalFile(name As String) As String
        ' The file goes in the temp folder under the name given, so the remote name and the local
        ' name match. Calling again with the same name overwrites the file.
        Dim file As String = Path.Combine(Path.GetTempPath(), name)
        Dim bytes(4999) As Byte
        For i As Integer = 0 To bytes.Length - 1
            ' Byte i is i*7 Mod 256. Because 7 is odd, i = 0..255 produces every byte value
            ' exactly once. The 5000 bytes therefore contain CR (13), LF (10) and NUL many times;
            ' for example, i = 38 gives 266 Mod 256 = 10.
            bytes(i) = CByte((i * 7) Mod 256)
        Next
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    Public Sub New()
        ' xUnit builds a new instance for every test, so ErrorLog.ShowDialogs is switched off
        ' before each test runs.
        ErrorLog.ShowDialogs = False
    End Sub

    <Fact>
    Public Sub MyFtp_UploadedFileIsListedDownloadedEqualAndDeleted()
        ' A GUID in the name keeps each run and each test apart on the shared server root.
        Dim name As String = "up-" & Guid.NewGuid.ToString("N") & ".bin"
        Dim sent As String = LocalFile(name)
        Dim back As String = sent & ".back"

        ' The steps must stay in this order: upload, check the listing with a separate commander,
        ' download, compare bytes, delete, then check that the file is gone.
        Assert.True(myFtp.upload(sent, Host, User, Password, "/", Port))
        Assert.Equal(FtpCommander.enBoolean.eTrue, Commander.FileExist(name, "/", 1))
        Assert.True(myFtp.download(name, back, Host, User, Password, "/", Port))
        ' Comparing every byte catches any line-ending or NUL translation made during upload or
        ' download.
        Assert.Equal(IO.File.ReadAllBytes(sent), IO.File.ReadAllBytes(back))

        Assert.True(myFtp.delete(name, Host, User, Password, "/", Port))
        Assert.Equal(FtpCommander.enBoolean.eFalse, Commander.FileExist(name, "/", 1))
        ' gone: neither download nor delete finds it any more
        Assert.False(myFtp.download(name, back, Host, User, Password, "/", Port))
        ' A second delete of the same name returns False instead of throwing.
        Assert.False(myFtp.delete(name, Host, User, Password, "/", Port))
    End Sub

    <Fact>
    Public Sub WrongPassword_IsRefusedAndNothingIsSent()
        Dim name As String = "pw-" & Guid.NewGuid.ToString("N") & ".bin"
        ' An upload with a wrong password only returns False. A direct FtpManager session shows
        ' the reason: reply code 530, which in FTP means "not logged in".
        Assert.False(myFtp.upload(LocalFile(name), Host, User, Password & "x", "/", Port))
        Dim session As New FtpManager(Host, User, Password & "x", "/", Port)
        Assert.StartsWith("530", session.MessageString)
        session.CloseFtpConnection()
        ' The absence check uses the correct credentials, so eFalse means the failed upload left
        ' nothing behind.
        Assert.Equal(FtpCommander.enBoolean.eFalse, Commander.FileExist(name, "/", 1))
    End Sub

    <Fact>
    Public Sub FtpCommander_CreatesTheMissingDirectoryThenUploadsAndDeletesThere()
        Dim dir As String = "dir-" & Guid.NewGuid.ToString("N")
        Dim name As String = "cmd-" & Guid.NewGuid.ToString("N") & ".bin"
        Dim c As FtpCommander = Commander()

        ' The directory does not exist yet. Asking for a file inside it still gives eFalse, not
        ' eError.
        Assert.Equal(FtpCommander.enBoolean.eFalse, c.FileExist(name, "/" & dir, 1))
        ' Surrounding blanks and slashes are tolerated. Both " / " and "/dir/" resolve to one new
        ' folder under the root.
        Assert.Equal(FtpCommander.enBoolean.eTrue, c.CreateDirectoryIfMissing(" / ", "/" & dir & "/"))
        ' Calling again for a directory that already exists still gives eTrue, so the call can be
        ' repeated safely.
        Assert.Equal(FtpCommander.enBoolean.eTrue, c.CreateDirectoryIfMissing("/", dir))
        ' The parent "/dir/missing" does not exist, so the result is eError. The method only
        ' creates the last path level.
        Assert.Equal(FtpCommander.enBoolean.eError, c.CreateDirectoryIfMissing("/" & dir & "/missing", "x"))

        ' This overload takes a remote name ("copy.bin") that differs from the local one.
        Assert.True(c.UploadFile(LocalFile(name), "/" & dir, "copy.bin", 2))
        Assert.Equal(FtpCommander.enBoolean.eTrue, c.FileExist("copy.bin", "/" & dir, 1))
        Assert.True(c.DeleteFile("copy.bin", "/" & dir, 1))
        ' a file that is not there is not deleted
        Assert.False(c.DeleteFile("copy.bin", "/" & dir, 1))
        ' Uploading into a directory that does not exist returns False. UploadFile does not create
        ' directories.
        Assert.False(c.UploadFile(LocalFile(name), "/" & dir & "/missing", 1))
    End Sub

    ''' <summary>Z_Opzioni's FTP settings (group Formazione) pointing at the test server, in folder dir.</summary>
    Private Shared Sub Settings(db As TrainingDatabase, dir As String)
        ' This inserts eight rows in group Formazione; the FtpConfig test expects exactly that
        ' count. Upload and download use the same folder, so a file sent by ISIupload can be
        ' fetched back by ISIdownload. AutoDelete is "True".
        For Each s In {("XmlFtpEnabled", "True"), ("XmlFtpServer", Host), ("XmlFtpPort", CStr(Port)), ("XmlFtpUser", User), ("XmlFtpPassword", Password),
                       ("XmlFtpUploadDirectory", dir), ("XmlFtpDownloadDirectory", dir), ("XmlFtpAutoDeleteDownloadedFiles", "True")}
            db.Exec("INSERT INTO Z_Opzioni (Gruppo, Nome, Descrizione, Valore) VALUES ('Formazione', ?, ?, ?)", s.Item1, "FTP: " & s.Item1, s.Item2)
        Next
    End Sub

    <Fact>
    Public Sub ISIupload_ISIdownload_ISIdelete_TakeTheirSettingsFromZ_Opzioni()
        ' The folder keeps its leading slash for the ISI calls. Substring(1) drops it so the
        ' folder is created under "/".
        Dim dir As String = "/isi-" & Guid.NewGuid.ToString("N")
        Dim name As String = "isi-" & Guid.NewGuid.ToString("N") & ".bin"
        Dim sent As String = LocalFile(name)
        ' The backup folder ends with a separator because the test builds the expected backup path
        ' by plain concatenation, backup & name.
        Dim backup As String = Path.Combine(Path.GetTempPath(), "bk-" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(backup)
        ' The remote folder is created with the commander before ISIupload runs.
        Assert.Equal(FtpCommander.enBoolean.eTrue, Commander.CreateDirectoryIfMissing("/", dir.Substring(1)))
        Using db As New TrainingDatabase
            Settings(db, dir)
            Assert.True(myFtp.ISIupload(db.Connection, sent, True, False, backup))
            Assert.True(File.Exists(backup & name))                    ' the local backup copy
            Assert.Equal(FtpCommander.enBoolean.eTrue, Commander.FileExist(name, dir, 1))
            Assert.True(myFtp.ISIdownload(db.Connection, name, sent & ".back", False))
            Assert.Equal(File.ReadAllBytes(sent), File.ReadAllBytes(sent & ".back"))
            ' After the delete, absence is checked through a separate commander.
            Assert.True(myFtp.ISIdelete(db.Connection, name))
            Assert.Equal(FtpCommander.enBoolean.eFalse, Commander.FileExist(name, dir, 1))

            ' a missing setting refuses the transfer; switched off, nothing is sent and that counts as done
            db.Exec("DELETE FROM Z_Opzioni WHERE Nome = ?", "XmlFtpPassword")
            ' Only the password row is missing and XmlFtpEnabled is still "True", so the upload is
            ' refused.
            Assert.False(myFtp.ISIupload(db.Connection, sent, False))
            db.Exec("UPDATE Z_Opzioni SET Valore = ? WHERE Nome = ?", "False", "XmlFtpEnabled")
            ' With XmlFtpEnabled set to "False" the call reports success. The file was already
            ' deleted earlier, so its absence proves nothing was sent.
            Assert.True(myFtp.ISIupload(db.Connection, sent, False))
            Assert.Equal(FtpCommander.enBoolean.eFalse, Commander.FileExist(name, dir, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ISIupload_ISIdownload_ISIdelete_WithoutTheEnableSettingAreSwitchedOff()
        Dim name As String = "off-" & Guid.NewGuid.ToString("N") & ".bin"
        Dim sent As String = LocalFile(name)
        Using db As New TrainingDatabase
            Settings(db, "/")
            db.Exec("DELETE FROM Z_Opzioni WHERE Nome = ?", "XmlFtpEnabled")
            ' Without an XmlFtpEnabled row, all three calls return True even though the other
            ' settings are present.
            Assert.True(myFtp.ISIupload(db.Connection, sent, False))
            Assert.True(myFtp.ISIdownload(db.Connection, name, sent & ".back", False))
            Assert.True(myFtp.ISIdelete(db.Connection, name))
            ' The download did nothing, so no local copy appears.
            Assert.False(File.Exists(sent & ".back"))
        End Using
    End Sub

    <Fact>
    Public Sub FtpConfig_ShowsTheXmlFtpSettingsAndSavesTheEditedValueWhenClosed()
        Using db As New TrainingDatabase
            ' The "/in" folder is never created. The form only shows and saves settings; it does
            ' not connect.
            Settings(db, "/in")
            Using f As New frmFtpConfig(db.Connection)
                ' Show followed by DoEvents lets the form load and bind its grid before the test
                ' inspects it.
                f.Show()
                Application.DoEvents()
                Dim grid = f.Controls.OfType(Of UltraGrid)().Single()
                ' only the XmlFtp* options of Formazione, only Valore editable
                Assert.Equal(8, grid.Rows.Count)
                Assert.True(grid.DisplayLayout.Bands(0).Columns("Gruppo").Hidden)
                Assert.Equal(Activation.AllowEdit, grid.DisplayLayout.Bands(0).Columns("Valore").CellActivation)
                Assert.Equal(Activation.Disabled, grid.DisplayLayout.Bands(0).Columns("Nome").CellActivation)
                ' the user types a new port and closes the form with the cell still in edit
                Dim view = grid.Controls.OfType(Of DataGridView)().Single()
                ' The row is found by Nome instead of by position, so the test does not depend on
                ' the grid's row order.
                Dim row = Enumerable.Range(0, view.Rows.Count).Single(Function(i) CStr(view.Rows(i).Cells("Nome").Value) = "XmlFtpPort")
                view.CurrentCell = view.Rows(row).Cells("Valore")
                ' BeginEdit(True) selects the cell's whole text, so setting Text replaces the old
                ' port.
                Assert.True(view.BeginEdit(True))
                view.EditingControl.Text = "990"
                ' The form is closed with the edit still pending. Saving must commit that pending
                ' edit, or "990" would be lost.
                f.Close()
            End Using
            ' The check runs after the form is disposed. Only the edited option changes;
            ' XmlFtpEnabled keeps "True".
            Assert.Equal("990", SQLUtils.ExecSqlScalar("SELECT Valore FROM Z_Opzioni WHERE Nome = 'XmlFtpPort'", db.Connection, Nothing))
            Assert.Equal("True", SQLUtils.ExecSqlScalar("SELECT Valore FROM Z_Opzioni WHERE Nome = 'XmlFtpEnabled'", db.Connection, Nothing))
        End Using
    End Sub

End Class
