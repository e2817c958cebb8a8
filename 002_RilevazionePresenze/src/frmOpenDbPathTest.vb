Imports System.Data.OleDb

Public Class frmOpenDbPathTest

    ''' <summary>
    ''' TRUE=se riesce ad accedere al DB (tentando il Login al DB server di rete)
    ''' La finestra modale serve gestire il caso dell'atesa del LOGIN al db server
    ''' (distinto anche dal caso che al quarto di d'ora delle impostazioni del Dll del Server perchè non c'é accesso al server)
    ''' </summary>
    Public AccessoDbRiuscito As Boolean = False

    Private mStopAndExit As Boolean = False
    ''' <summary>
    ''' Tenta l'accesso al DB e, se fallisce, avvia il login e attende
    ''' </summary>
    Private Sub frmOpenDbPathTest_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' primo tentativo
            Application.DoEvents()
            ' The first attempt is immediate. On success the form closes with AccessoDbRiuscito
            ' True.
            If TryOpenDb() Then
                AccessoDbRiuscito = True
            Else
                ' After this, there are up to two login-and-wait rounds of about 250 s each.
                Application.DoEvents()
                ' secondo tentativo
                ' avvio login al server con attesa di 240 secondi
                TryLoginWithWait()
                ' terzo tentativo
                TryLoginWithWait()
                AccessoDbRiuscito = False
            End If
        Catch ex As Exception
            Call IXVEBEX.ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
        ' Mono raises Shown before the dialog's own loop runs, and ignores a Close while another modal form (the main
        ' window) is the active one: the dialog ends from its loop, through its DialogResult.
        Me.BeginInvoke(New MethodInvoker(Sub() Me.DialogResult = DialogResult.Cancel))
    End Sub

    Private Sub TryLoginWithWait()
        ' faccio un primo tentativo
        If Not mStopAndExit Then
            TryLogin()

            ' The countdown runs from 240000 to 0 in 5000 steps, giving 49 database checks. Each
            ' check follows a wait of 51 × 100 ms, so about 5.1 s.
            Dim timeout As Integer = 240000

            Do

                If mStopAndExit Then
                    Exit Do
                End If

                'attendo 5 secondi (loop)
                For i As Integer = 0 To 5000 Step 100
                    If mStopAndExit Then
                        Exit For
                    End If
                    ' Everything runs on the UI thread. DoEvents keeps the form painted and lets
                    ' the Annulla click set mStopAndExit.
                    Threading.Thread.Sleep(100)
                    ' permetto di processare "refresh" e stop gia' nel loop
                    Application.DoEvents()
                Next
                If mStopAndExit Then
                    Exit Do
                End If

                ' controllo se vi sono accessi all'archivio
                If TryOpenDb() Then
                    If mStopAndExit Then
                        Exit Do
                    End If
                    ' success: porto la riuscita ad accedervi a true
                    mStopAndExit = True
                    ' mStopAndExit is already True at this point, so a following TryLoginWithWait
                    ' call returns at once.
                    AccessoDbRiuscito = True
                    Exit Sub
                End If
                ' failure:
                ' in caso non riesca attendo
                timeout -= 5000
            Loop While timeout >= 0

        End If
    End Sub
    Private Function TryOpenDb() As Boolean
        Try
            ' The connection is only a probe: it is opened and closed straight away. Any exception
            ' counts as no access.
            Dim con As New OleDb.OleDbConnection(Principale.GetDbConnectionString(enDbTypes.AlboDb))
            con.Open()
            con.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Accede al login server del db
    ''' </summary>
    Private Sub TryLogin()
        Try
            ' Opens the database file's folder through the shell, minimized and without waiting,
            ' so Windows can ask for access to it. Failures are ignored.
            Dim filePathName As String = IO.Path.GetDirectoryName(AlboDbFileName)

            ' avvio il login in modalità non bloccante
            Dim objProcess As New Process()
            objProcess.StartInfo.FileName = filePathName
            objProcess.StartInfo.UseShellExecute = True
            objProcess.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            objProcess.Start()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Annulla only sets the flag. The wait loops see it within 100 ms and stop.
    ''' </summary>
    Private Sub UltraButton1_Click(sender As Object, e As EventArgs) Handles UltraButton1.Click
        '
        ' esci
        '
        Try
            ' interrompo l'attesa
            mStopAndExit = True
        Catch ex As Exception
        End Try
    End Sub


End Class
