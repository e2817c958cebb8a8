Imports System.Data.OleDb
Imports System.Reflection
Imports RilevazionePresenze
Imports RilevazionePresenze.Formazione.login

''' <summary>The program's start: the users copied from the training database, the login, the options.</summary>
Public Class StartAndLoginTests
    Implements IDisposable

    Private ReadOnly dbs As New TestDatabases()

    Public Sub Dispose() Implements IDisposable.Dispose
        dbs.Dispose()
    End Sub

    Private Function CheckLogin(ByVal user As String, ByVal password As String) As Boolean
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
        Assert.True(CheckLogin("admin", "admin"))
        Assert.False(CheckLogin("admin", "Admin"))
        Assert.False(CheckLogin("ospite", "ospite"))                ' disabled
    End Sub

    <Fact>
    Public Sub UserCopy_KeepsTheLocalUsersWhenTheTrainingDatabaseIsMissing()
        loginLibrary.ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
        g.AlboDbFileName = dbs.Folder & "missing.mdb"
        loginLibrary.ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
        Assert.True(CheckLogin("admin", "admin"))
    End Sub

    <Fact>
    Public Sub Options_DefaultThenStoredValue_AndTheAutoLockFloor()
        Assert.Equal("none", ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "PresenzePassword", "none"))
        Assert.True(ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "PresenzePassword", "segreta", "", " ", False))
        Assert.True(g.GetPresenzePassword())
        Assert.Equal("segreta", g.PresenzePassword)
        ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", "10000")
        g.GetAndCheckAutoLockTimer()
        Assert.Equal(30000, g.FormTimeOut)
        Assert.Equal("30000", ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", ""))
    End Sub
End Class
