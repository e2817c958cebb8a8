Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data
Imports IXVEBEX

Namespace Formazione.login
Public Class frmLoginFormazione
    Private conn As OleDbConnection
    Dim check As Boolean = False
    Dim loginLib As loginLibrary
    Private dtUserPassword As New DataTable
    Private daUserPassword As New OleDbDataAdapter
    Dim p_userNameLogin As String
    Public Property userNameLogin As String
        Get
            Return p_userNameLogin
        End Get
        Set(ByVal value As String)
            p_userNameLogin = value
        End Set
    End Property
    Dim passwordLogin As String
    Dim p_loginOK As Boolean
    Public Property loginOK As Boolean
        Get
            Return p_loginOK
        End Get
        Set(ByVal value As Boolean)
            p_loginOK = value
        End Set
    End Property

    Dim flgPwdDeprecated As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Sub New(ByVal connection As OleDbConnection)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Init(connection)

    End Sub

    ''' <summary>
    ''' Init libreria di login
    ''' </summary>
    ''' <param name="connection"></param>
    ''' <remarks>2006.11.08: Aggiunto controllo per il cambio del logo
    ''' in presenza di un Comune specifico.</remarks>
    Private Sub Init(ByVal connection As OleDbConnection)
        If g.UsaNuovoLogo() Then
            ApplyNuovoLogo()
        End If
        conn = connection
        loginLib = New loginLibrary(conn)
    End Sub

    ''' <summary>
    ''' Controllo la correttezza di UserName e Password
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckUserPassword() As Boolean
        Try
            Dim check As Boolean = False
            'Svuoto le tabelle temporanee
            dtUserPassword.Clear()
            Dim sql As String
            'costruisco la query di controllo dell'utente e della password:
            sql = "SELECT U_Utenti.NomeUtente, U_Utenti.HashedPassword, U_Utenti.DataPassword " & _
                    "FROM U_Utenti WHERE ((U_Utenti.NomeUtente = ?) " & _
                    "And (U_Utenti.HashedPassword = ?) And (U_Utenti.flgDisabilitato = false))"
            Dim parameters As New List(Of OleDbParameter)
            parameters.Add(New OleDbParameter("@NomeUtente", userNameLogin))
            parameters.Add(New OleDbParameter("@HashedPassword", IXVEBEX.Crypto.GenerateHashS(IXVEBEX.Crypto.enHashAlgorithm.SHA1, passwordLogin)))
            'carico le variabili quali il datatable, ed il dataadapter che si occuperano 
            'di verificare l'utente e la password
            IXVEBEX.DataUtils.LoadSchemaAndData(conn, dtUserPassword, daUserPassword, sql, "", False, CommandType.Text, Nothing, parameters)
            If dtUserPassword.Rows.Count <= 0 Then
                check = False
            ElseIf dtUserPassword.Rows.Count = 1 Then
                check = True
            ElseIf dtUserPassword.Rows.Count >= 1 Then
                check = False
                Throw New Exception("Errore in login. Utente '" & userNameLogin & "' duplicato, contattare l'amministratore.")
            End If
            Return check
        Catch ex As Exception
            loginOK = False
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Verifica password dal click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnConfirm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            ConfirmUserPassword()
        Catch ex As Exception
            loginOK = False
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' evento che gestisce solo la scrittura dei tasti permessi sulla textbox della password
    ''' 22/04/2005
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        If (Asc(e.KeyChar) < 33 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 3 And Asc(e.KeyChar) <> 22) Or (Asc(e.KeyChar) > 126 And Asc(e.KeyChar) < 192) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' evento che gestisce solo la scrittura dei tasti permessi sulla textbox dell'utente
    ''' 22/04/2005
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtUserName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUserName.KeyPress
        If ((Asc(e.KeyChar) < 33 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 3 And Asc(e.KeyChar) <> 22) Or (Asc(e.KeyChar) > 126 And Asc(e.KeyChar) < 192)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' evento che gestisce solo la scrittura dei tasti permessi sulla textbox della nuova password
    ''' 22/04/2005
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtNewPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If ((Asc(e.KeyChar) < 33 And Asc(e.KeyChar) <> 8) Or (Asc(e.KeyChar) > 126 And Asc(e.KeyChar) < 192)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' evento che gestisce solo la scrittura dei tasti permessi sulla textbox della conferma della password
    ''' 22/04/2005
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtConfirmPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If ((Asc(e.KeyChar) < 33 And Asc(e.KeyChar) <> 8) Or (Asc(e.KeyChar) > 126 And Asc(e.KeyChar) < 192)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Verifica utente/password da tastiera nella txtUserName
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtUserName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserName.KeyDown
        Try
            If e.KeyCode.Equals(Keys.Enter) Then
                ConfirmUserPassword()
            End If
        Catch ex As Exception
            loginOK = False
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Verifica utente/password da tastiera nella txtPassword
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown
        Try
            If e.KeyCode.Equals(Keys.Enter) Then
                ConfirmUserPassword()
            End If
        Catch ex As Exception
            loginOK = False
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Verifica utente/password da tastiera nella txtConfirmPassword
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtConfirmPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode.Equals(Keys.Enter) Then
                ConfirmUserPassword()
            End If
        Catch ex As Exception
            loginOK = False
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Verifica utente/password da tastiera nella ConfirmButton
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnConfirm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnConfirm.KeyDown
        Try
            If e.KeyCode.Equals(Keys.Enter) Then
                ConfirmUserPassword()
            End If
        Catch ex As Exception
            loginOK = False
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Verifica utente/password da tastiera nella CancelButton
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            loginOK = False
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' evento sulla chiusura della finestra che si occupa di passare il valore di check alla variabile loginOK
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmLoginFormazione_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not IsNothing(dtUserPassword) Then
            dtUserPassword.Dispose()
            dtUserPassword = Nothing
        End If
        If Not IsNothing(daUserPassword) Then
            daUserPassword.Dispose()
            daUserPassword = Nothing
        End If
        loginOK = check
    End Sub

    ''' <summary>
    ''' Conferma user/pwd inseriti (sia da tastiera, sia col bottone [OK])
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConfirmUserPassword()
        Try
            check = True
            userNameLogin = ""
            passwordLogin = ""
            '04/04/2007 tolto controllo utente e pass contenga "'"

            If Not IsNothing(txtUserName.Text) And Not txtUserName.Text.Equals("") Then
                userNameLogin = txtUserName.Text
            Else
                check = False
                MsgBox("Attenzione!!! Inserire un nome utente.", MsgBoxStyle.Exclamation, "Login - Formazione Professionale Continua")
                Exit Sub
            End If
            If check = True Then
                If Not IsNothing(txtPassword.Text) And Not txtPassword.Text.Equals("") Then
                    passwordLogin = txtPassword.Text
                Else
                    check = False
                    MsgBox("Attenzione!!! Inserire una password.", MsgBoxStyle.Exclamation, "Login - Formazione Professionale Continua")
                    Exit Sub
                End If
            End If
            If check = True Then
                If CheckUserPassword() Then

                    check = True
                Else
                    check = False
                    MsgBox("Attenzione!!! Utente e password non validi.", MsgBoxStyle.Exclamation, "Login - Formazione Professionale Continua")
                    Exit Sub
                End If
            End If

            Me.Close()
        Catch ex As Exception
            check = False
            loginOK = False
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sostituisce il logo precaricato in DB con quello specifico
    ''' presente tra le risorse
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ApplyNuovoLogo()
        UltraPictureBox1.Image = My.Resources.BannerLoginDRAVOLIX_LogoAlto_788
    End Sub
End Class
End Namespace
