Imports System.Data.OleDb
Imports IXVEBEX

Namespace Formazione.login
    ''' <summary>
    ''' Users of the login (U_Utenti): the local attendance database keeps a copy of the training database's users,
    ''' refreshed at every start while the training database can be reached.
    ''' </summary>
    Public Class loginLibrary
        Private ReadOnly conn As OleDbConnection

        Public Sub New(ByVal connection As OleDbConnection)
            conn = connection
        End Sub

        ''' <summary>Replaces the local U_Utenti with the remote one; when the remote file is missing the local users stay.</summary>
        Public Shared Sub ImportaSoloTabellaUtenti_SeDbRemotoDisponibile()
            If Not (IO.File.Exists(g.AlboDbFileName) AndAlso IO.File.Exists(g.PresenzeDbFileName)) Then Return
            Try
                Using local As New OleDbConnection(Principale.GetDbConnectionString(g.enDbTypes.PresenzeDb))
                    local.Open()
                    Dim tran As OleDbTransaction = local.BeginTransaction()
                    SQLUtils.ExecSqlCommand("DELETE FROM U_Utenti", local, -100, tran, False, False)
                    SQLUtils.ExecSqlCommand("INSERT INTO U_Utenti SELECT * FROM [MS Access;DATABASE=" & g.AlboDbFileName & ";PWD=" & g.dbPassword & "].U_Utenti", local, -100, tran, False, False)
                    tran.Commit()
                End Using
            Catch ex As Exception
                ErrorLog.Log("Errore nell'importazione degli utenti dal database remoto", ex, False, "", True, False)
            End Try
        End Sub
    End Class
End Namespace
