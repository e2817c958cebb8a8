Imports System.Data.OleDb
Imports System.Reflection
Imports RilevazionePresenze
Imports RilevazionePresenze.Formazione.login

''' <summary>The program's start: the users copied from the training database, the login, the options.</summary>
Public Class StartAndLoginTests
    Implements IDisposable

    ''' <summary>
    ''' No editions are imported here, so the local user table starts empty in every test.
    ''' </summary>
    Private ReadOnly dbs As New TestDatabases()

    Public Sub Dispose() Implements IDisposable.Dispose
        dbs.Dispose()
    End Sub

    Private Function CheckLogin(ByVal user As String, ByVal password As String) As Boolean
        ' Drives the check without the UI: the user name is set directly, the private password
        ' field and the private CheckUserPassword method are reached by reflection.
        Using f As New frmLoginFormazione(Principale.PresenzeDbISIConn.getOleDbConnection)
            f.userNameLogin = user
            GetType(frmLoginFormazione).GetField("passwordLogin", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, password)
            Return CBool(GetType(frmLoginFormazione).GetMethod("CheckUserPassword", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing))
        End Using
    End Function

    <Fact>
    Public Sub Login_UsesTheUsersCopiedFromTheTrainingDatabase()
        Assert.False(CheckLogin("admin", "admin"))                  ' the fresh local database has no users yet
        loginLibrary.ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
        ' After the copy the same credentials pass.
        Assert.True(CheckLogin("admin", "admin"))
        ' The password comparison is case-sensitive.
        Assert.False(CheckLogin("admin", "Admin"))
        Assert.False(CheckLogin("ospite", "ospite"))                ' disabled
    End Sub

    <Fact>
    Public Sub UserCopy_KeepsTheLocalUsersWhenTheTrainingDatabaseIsMissing()
        loginLibrary.ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
        ' The second copy points at a file that does not exist; the users copied by the first call
        ' must still be there afterwards.
        g.AlboDbFileName = dbs.Folder & "missing.mdb"
        loginLibrary.ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
        Assert.True(CheckLogin("admin", "admin"))
    End Sub

    <Fact>
    Public Sub Login_FailedByADuplicatedUser_IsNotGrantedWhenTheFormCloses()
        loginLibrary.ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
        ' Copies the admin row so two users share one name. This makes the confirm button throw a
        ' message containing "duplicato".
        TestDatabases.RunScript(g.PresenzeDbFileName, "INSERT INTO U_Utenti (NomeUtente, HashedPassword, DataPassword, flgDisabilitato) SELECT NomeUtente, HashedPassword, DataPassword, flgDisabilitato FROM U_Utenti WHERE NomeUtente = 'admin'")
        Using f As New frmLoginFormazione(Principale.PresenzeDbISIConn.getOleDbConnection)
            f.Show()
            f.Controls.Find("txtUserName", True).Single().Text = "admin"
            f.Controls.Find("txtPassword", True).Single().Text = "admin"
            Dim ex = Assert.ThrowsAny(Of Exception)(Sub() DirectCast(f.Controls.Find("btnConfirm", True).Single(), System.Windows.Forms.Button).PerformClick())
            Assert.Contains("duplicato", ex.Message)
            ' Cancelling after that failure must leave loginOK false.
            DirectCast(f.Controls.Find("btnCancel", True).Single(), System.Windows.Forms.Button).PerformClick()
            Assert.False(f.loginOK)
        End Using
    End Sub

    ''' <summary>Runs start.sh's check on a registry key's folder: true when it keeps the database path.</summary>
    Private Shared Function StartScriptSeesThePath(ByVal keyFolder As String) As Boolean
        ' Runs bash in the checkout root, where start.sh is.
        Using bash = Process.Start(New ProcessStartInfo("bash") With {.RedirectStandardInput = True, .UseShellExecute = False, .WorkingDirectory = TestDatabases.Root})
            ' Only the path_set function line is grepped out of start.sh and evaluated, so nothing
            ' else in the script runs. It is then called on the key's folder, and exit code 0
            ' means the path was accepted.
            bash.StandardInput.WriteLine("eval ""$(grep '^path_set()' start.sh)""; path_set '" & keyFolder & "'")
            bash.StandardInput.Close()
            bash.WaitForExit()
            Return bash.ExitCode = 0
        End Using
    End Function

    <Fact>
    Public Sub StartScript_KeepsTheDatabasePathAsMonoWritesIt()
        Dim name As String = "rp-" & Guid.NewGuid.ToString("N")                 ' a key of its own, in the store start.sh reads
        ' The folder is where Mono's registry keeps this key: MONO_REGISTRY_PATH if set, otherwise
        ' /etc/mono/registry, with the lower-case path Mono writes.
        Dim folder As String = If(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "/etc/mono/registry") & "/LocalMachine/software/" & name
        Try
            Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\" & name)
                key.SetValue("PresenzeDbPath", "")
                ' Flush writes the value to disk before bash reads the folder.
                key.Flush()
                ' An empty value must be rejected; a real path such as "/dati/" must be accepted.
                Assert.False(StartScriptSeesThePath(folder))
                key.SetValue("PresenzeDbPath", "/dati/")
                key.Flush()
                Assert.True(StartScriptSeesThePath(folder))
            End Using
        Finally
            ' Runs even when an assertion fails. False keeps the deletion from throwing if the key
            ' was never created.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\" & name, False)
        End Try
    End Sub

    <Fact>
    Public Sub Options_DefaultThenStoredValue_AndTheAutoLockFloor()
        ' The option is absent, so the default passed in is returned.
        Assert.Equal("none", ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "PresenzePassword", "none"))
        Assert.True(ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "PresenzePassword", "segreta", "", " ", False))
        Assert.True(g.GetPresenzePassword())
        Assert.Equal("segreta", g.PresenzePassword)
        ' 10000 is below the floor. GetAndCheckAutoLockTimer raises the timeout to 30000 and also
        ' stores 30000 back as the option, as the last assertion reads.
        ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", "10000")
        g.GetAndCheckAutoLockTimer()
        Assert.Equal(30000, g.FormTimeOut)
        Assert.Equal("30000", ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", ""))
    End Sub
End Class
