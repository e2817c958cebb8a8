' Main window of the attendance program: a list-bar menu (ulb31) opens one child form at a time
' over the main window, and an optional lock screen can cover it. Each menu tag creates a form
' that is stored in oFrmAttiva and tracked by tagFrmAttiva; its Closed event returns control to
' the menu. When the lock option is on, AutoLockTimer opens the lock screen after idle time.
' Commands chosen on the lock screen or the preparation forms are stored in NextCommand and run on
' a later tick of AccrocchioTimerForDelayedCommandExecution, not inside the Closed event that
' chose them. eventsFrmAttivaEnabled must be False whenever the code closes or swaps the child
' itself, so oFrmAttiva_Closed ignores those closes.
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinListBar
Imports System.ComponentModel
Imports IXVEBEX
Imports RilevazionePresenze.g
Imports RilevazionePresenze.Presenze
Imports RilevazionePresenze.Presenze.Rilevazione


Public Class frmPrincipale

    ''' <summary>
    ''' The single open child form; being WithEvents, each reassignment moves the Closed handler to
    ''' the new form.
    ''' </summary>
    Private WithEvents oFrmAttiva As System.Windows.Forms.Form

    ''' <summary>
    ''' Tag of the menu item whose form is open; an empty string means none, so any item can be
    ''' chosen.
    ''' </summary>
    Private tagFrmAttiva As String = ""
    ''' <summary>
    ''' Checked first by oFrmAttiva_Closed; while False, closes made by this class do not reset menu
    ''' state or schedule commands.
    ''' </summary>
    Private eventsFrmAttivaEnabled As Boolean = True

    Private useLockScreen As Boolean = False
    ''' <summary>
    ''' Command waiting for the delayed timer; it is set only just before that timer is enabled.
    ''' </summary>
    Private NextCommand As frmLockScreen.actionType = frmLockScreen.actionType.none

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.    

        init()
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////
    Private Sub init()
        Try
            Call ISIADOLibs.ISIConn.CloseOpenDbConnectionFORCED(0)
            ulb31.Groups("Utilità").Items.Remove(ulb31.Groups("Utilità").Items("Teleassistenza"))

            If System.IO.File.Exists(g.PresenzeDbFileName) Then
                ' The lock option is read only when the presence database file exists, defaulting
                ' to "false"; otherwise the lock screen stays off.
                useLockScreen = CBool(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useAutoLockScreen", "false", False))
            End If

            If g.DebugCompile = False Then
                ulb31.Groups("Presenze").Items.Remove(ulb31.Groups("Presenze").Items("DEBUGTEST"))
                ulb31.Groups("Utilità").Items.Remove(ulb31.Groups("Utilità").Items("Config Debug"))
            End If

            ' Without the lock screen its menu item is removed, so the "Blocca Programma" case
            ' below is only reachable when the lock is in use.
            If useLockScreen = False Then
                Call ulb31.Groups("Presenze").Items.Remove(ulb31.Groups("Presenze").Items("Blocca Programma"))
            Else
                Me.AutoLockTimer.Interval = FormTimeOut
            End If


            Call ISIADOLibs.ISIConn.CloseOpenDbConnectionFORCED(0)
        Catch ex As Exception
            ErrorLog.Log("Errore INIT frmPrincipale", ex, False, "", True, True, False)
        End Try
    End Sub


    '/////////////////////////////////////////////////////////////////////////////////////
    Private Sub ulb31_ItemSelected(ByVal sender As Object, ByVal e As ItemEventArgs) Handles ulb31.ItemSelected
        Try
            If e.Item.Tag.ToString = "Teleassistenza" Then
                Dim frmTeleAss As New IXVEBEX.TeleassistenzaDownloader
                frmTeleAss.Show()
                Exit Sub
            End If
            ' The menu and cursor are restored in Finally, which also runs on each Exit Sub below,
            ' so every early return re-enables the list bar.
            Me.ulb31.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            If "DEBUGTEST" = e.Item.Tag.ToString Then
                Dim frmSceltaLezText As New frmSceltaLezione(Principale.PresenzeDbISIConn.getConnection)
                frmSceltaLezText.Show()
                Me.AutoLockTimer.Enabled = False
                Exit Sub
            End If

            ' Choosing the panel that is already open does nothing, and the form stays as it is.
            If tagFrmAttiva = e.Item.Tag.ToString Then
                'se abbiamo già selezionato il pannello...
                Exit Sub
            End If

            ' Events are suppressed before closing the current form, so its Closed handler exits
            ' at once instead of clearing the tag and restarting the lock timer.
            Me.eventsFrmAttivaEnabled = False
            If IsNothing(Me.oFrmAttiva) = False Then
                Me.oFrmAttiva.Close()
                Me.oFrmAttiva.Dispose()
            End If
            tagFrmAttiva = e.Item.Tag.ToString
            ISIADOLibs.ISIConn.CloseOpenDbConnectionFORCED(0)
            ' By this point the previous form is already closed, so cases that open nothing, such
            ' as Case Else, leave no child form open.
            Select Case e.Item.Tag.ToString
                Case "DEBUGTEST"

                Case "ImportazioneDati"

                    Me.oFrmAttiva = New frmImportazione(Principale.PresenzeDbISIConn.getConnection, g.PresenzeDbFileName, g.AlboDbFileName)

                Case "Rilevazione"
                    Me.oFrmAttiva = New Rilevazione.frmPreparaRilevazioneSemplice
                Case "RilevazioneMulti"
                    Me.oFrmAttiva = New Rilevazione.frmPreparaRilevazioneBis


                Case "PresenzeRilevate"
                    Me.oFrmAttiva = New frmMostraPresenze2(Principale.PresenzeDbISIConn.getConnection, -1, -1, True)


                Case "Esportazione"
                    Me.oFrmAttiva = New frmEsportazione(Principale.PresenzeDbISIConn.getConnection)


                ' The lock screen is not opened here: the delayed timer tick opens it modally
                ' through OpenForm, after this handler has returned.
                Case "Blocca Programma"

                    Me.NextCommand = frmLockScreen.actionType.OpenLockScreen
                    Me.AccrocchioTimerForDelayedCommandExecution.Enabled = True
                    Me.AutoLockTimer.Enabled = False
                    Exit Sub
                Case "DbRemotoPath"
                    Me.oFrmAttiva = New frmCercaDatabase(enDbTypes.AlboDb)
                Case "DbLocalePath"
                    Me.oFrmAttiva = New frmCercaDatabase(enDbTypes.PresenzeDb)

                Case "Password"
                    Me.oFrmAttiva = New RilevazionePresenze.Utilita.frmSceltaPassword

                Case "Configurazione"
                    Me.oFrmAttiva = New frmOpzioni
                Case "Config Debug"
                    Me.oFrmAttiva = New frmOpzioniAvanzate
                Case "TrasferisciPresenzeExtra"
                    Me.oFrmAttiva = New frmTrasferisciPresenzeExtra(Principale.PresenzeDbISIConn.getConnection)

                ' The version splash is modal and owns no panel, so the tag is cleared and the
                ' lock timer restarts when it closes; with oFrmAttiva Nothing, the positioning
                ' block below is skipped.
                Case "InfoVersione"
                    Me.oFrmAttiva = Nothing
                    tagFrmAttiva = ""
                    Dim frmVersione As New frmSplash
                    frmVersione.ShowDialog()
                    frmVersione.Dispose()
                    If Me.useLockScreen = True Then Me.AutoLockTimer.Enabled = True
                Case "TestSeriali"
                    Me.oFrmAttiva = New RilevazionePresenze.fmrSerialPortTester
                Case "NascondiLezioni"
                    Me.oFrmAttiva = New RilevazionePresenze.frmNascondiLezione(Principale.PresenzeDbISIConn.getConnection)
                Case "Esci"
                    Me.Close()
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            If Not IsNothing(Me.oFrmAttiva) Then

                'Posiziono la Maschera 
                '4 
                '0 ------------> X
                '1
                '^
                '|
                'Y


                Me.oFrmAttiva.StartPosition = FormStartPosition.Manual
                ' The child is placed on the main window's top-left corner; Location is set after
                ' Show because StartPosition is Manual.
                Dim cPoint As Point
                cPoint.X = Me.Location.X
                cPoint.Y = Me.Location.Y
                Me.oFrmAttiva.Show()
                Me.oFrmAttiva.Location = cPoint
                ' Heights that differ by less than 40 pixels are aligned: a 570-pixel child under
                ' a 600-pixel main window becomes 600 (difference 30), while a 500-pixel child is
                ' left unchanged.
                If Math.Abs(Me.Height - oFrmAttiva.Height) < 40 Then
                    Me.oFrmAttiva.Height = Me.Height
                End If


                ' Only now will the new child's Closed event be handled. The lock timer stays off
                ' while a panel is open.
                Me.eventsFrmAttivaEnabled = True
                Me.AutoLockTimer.Enabled = False
            End If

        Catch ex As Exception
            ' An exception with this exact message is treated as a user cancel and not logged;
            ' every failure clears the active form and tag so the item can be chosen again.
            If ex.Message <> _
                   "Operazione Annullata dall'utente!" Then
                ErrorLog.Log("Errore ItemSelected frmPrincipale", ex, False, "", True, True, False)
            End If
            Me.oFrmAttiva = Nothing
            tagFrmAttiva = ""
        Finally
            Me.ulb31.Enabled = True
            Try
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                ErrorLog.Log("Errore ItemSelected frmPrincipale Finally", ex, False, "", True, True, False)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the open child with frm, placing it the same way ItemSelected does. With
    ''' openAsDialog, ShowDialog blocks until the form closes. Its Closed handler runs then, with
    ''' events enabled, and the form is disposed afterwards.
    ''' </summary>
    Private Sub OpenForm(ByVal frm As Form, ByVal fTag As String, ByVal openAsDialog As Boolean)
        Me.eventsFrmAttivaEnabled = False
        If IsNothing(Me.oFrmAttiva) = False Then
            Me.oFrmAttiva.Close()
            Me.oFrmAttiva.Dispose()
        End If
        tagFrmAttiva = fTag
        Me.oFrmAttiva = frm

        'Posiziono la Maschera 
        '4 
        '0 ------------> X
        '1
        '^
        '|
        'Y


        Dim cPoint As Point
        cPoint.X = Me.Location.X
        cPoint.Y = Me.Location.Y
        Me.oFrmAttiva.Location = cPoint
        Me.oFrmAttiva.StartPosition = FormStartPosition.Manual

        Me.AutoLockTimer.Enabled = False
        Me.eventsFrmAttivaEnabled = True
        If openAsDialog Then
            Me.oFrmAttiva.ShowDialog()
            frm.Dispose()
        Else
            Me.oFrmAttiva.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs the command stored in NextCommand once, then turns itself off; nothing happens unless
    ''' the lock screen is in use.
    ''' </summary>
    Private Sub AccrocchioTimerForDelayedCommandExecution_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccrocchioTimerForDelayedCommandExecution.Tick
        If useLockScreen = True Then
            Try

                Me.AccrocchioTimerForDelayedCommandExecution.Enabled = False
                Select Case Me.NextCommand
                    Case frmLockScreen.actionType.CloseApplication
                        Me.AutoLockTimer.Enabled = False
                        Me.ulb31.Enabled = True
                        Me.Close()
                        Exit Sub
                    Case frmLockScreen.actionType.OpenPreparaRilevazione
                        Me.AutoLockTimer.Enabled = False
                        Me.ulb31.Enabled = False
                        ' The preparation form opens modeless with the menu disabled; its Closed
                        ' event re-enables the menu or schedules the lock screen.
                        OpenForm(New Rilevazione.frmPreparaRilevazioneBis, "Rilevazione", False)
                    Case frmLockScreen.actionType.ShowMainMenu
                        Me.ulb31.Enabled = True
                    Case frmLockScreen.actionType.OpenLockScreen
                        Me.AutoLockTimer.Enabled = False
                        ' This call blocks until the lock screen closes; its Closed handler has
                        ' already stored the next action and re-armed this timer by the time the
                        ' menu is re-enabled.
                        OpenForm(New frmLockScreen, "frmLockScreen", True)
                        Me.ulb31.Enabled = True
                End Select

            Catch ex As Exception
                ErrorLog.Log("Errore TimerForDelayedCommandExecution_Tick", ex, False, "Me.NextCommand=" & Me.NextCommand.ToString, True, True, False)
            End Try
        End If

    End Sub

    Private Sub frmPrincipale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim screenSize As Rectangle = Screen.PrimaryScreen.WorkingArea
            Dim cPoint As New Point
            cPoint.X = 0
            cPoint.Y = 0
            ' The main window is pinned to the top-left corner, and child forms are then placed at
            ' the same point.
            Me.Location = cPoint
            If Me.useLockScreen = True Then
                ' With the lock option on, the program starts behind the modal lock screen.
                OpenForm(New frmLockScreen, "frmLockScreen", True)
            End If

        Catch ex As Exception
            ErrorLog.Log("Errore Load frmPrincipale", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub oFrmAttiva_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles oFrmAttiva.Closed
        Try
            If Me.eventsFrmAttivaEnabled = False Then Exit Sub
            ' Reached only for closes the user or the child made itself; state is reset so the
            ' menu is usable again.
            ISIADOLibs.ISIConn.CloseOpenDbConnectionFORCED(0)
            Me.tagFrmAttiva = ""
            Me.oFrmAttiva = Nothing
            Me.ulb31.Enabled = True
            If Me.useLockScreen = True Then
                ' The idle lock restarts here; the branches below that schedule a command or open
                ' another form switch it off again.
                Me.AutoLockTimer.Enabled = True

                If TypeOf sender Is frmLockScreen Then
                    Dim frm As frmLockScreen = CType(sender, frmLockScreen)
                    ' The lock screen's chosen action is copied before the form is disposed, and
                    ' the menu stays disabled until the delayed tick has acted on it.
                    Me.NextCommand = frm.action
                    Me.ulb31.Enabled = False
                    Me.AccrocchioTimerForDelayedCommandExecution.Enabled = True

                ElseIf TypeOf sender Is Rilevazione.frmPreparaRilevazioneBis Then
                    Dim frm As Rilevazione.frmPreparaRilevazioneBis = CType(sender, Rilevazione.frmPreparaRilevazioneBis)
                    Select Case frm.action
                        Case Rilevazione.frmPreparaRilevazioneBis.actionType.ClosedByUser
                            Me.NextCommand = frmLockScreen.actionType.OpenLockScreen
                            Me.ulb31.Enabled = False
                            Me.AccrocchioTimerForDelayedCommandExecution.Enabled = True
                            Me.AutoLockTimer.Enabled = False

                        ' The preparation form hands over to frm.frmRilev. Events are suppressed
                        ' around the swap, so the new form becomes the tracked child and its own
                        ' Closed event is handled from here on.
                        Case Rilevazione.frmPreparaRilevazioneBis.actionType.ClosedForInitRilevazione
                            Me.AutoLockTimer.Enabled = False
                            Me.eventsFrmAttivaEnabled = False
                            Me.oFrmAttiva = frm.frmRilev
                            Me.eventsFrmAttivaEnabled = True

                    End Select

                ElseIf TypeOf sender Is Rilevazione.frmPreparaRilevazioneSemplice Then
                    Dim frm As Rilevazione.frmPreparaRilevazioneSemplice = CType(sender, Rilevazione.frmPreparaRilevazioneSemplice)
                    Select Case frm.action
                        Case Rilevazione.frmPreparaRilevazioneBis.actionType.ClosedByUser
                            Me.NextCommand = frmLockScreen.actionType.OpenLockScreen
                            Me.ulb31.Enabled = False
                            Me.AccrocchioTimerForDelayedCommandExecution.Enabled = True
                            Me.AutoLockTimer.Enabled = False

                        Case Rilevazione.frmPreparaRilevazioneBis.actionType.ClosedForInitRilevazione
                            Me.AutoLockTimer.Enabled = False
                            Me.eventsFrmAttivaEnabled = False
                            Me.oFrmAttiva = frm.frmRilev
                            Me.eventsFrmAttivaEnabled = True

                    End Select

                ElseIf TypeOf sender Is Rilevazione.frmRilevatore Then
                    Me.NextCommand = frmLockScreen.actionType.OpenLockScreen
                    Me.ulb31.Enabled = False
                    Me.AccrocchioTimerForDelayedCommandExecution.Enabled = True
                    Me.AutoLockTimer.Enabled = False
                End If
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore CLOSED frmPrincipale", ex, False, "", True, True, False)

        End Try
    End Sub

    Private Sub frmPrincipale_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' The open child is closed too; its Closed handler runs unless events are suppressed
            ' at that moment.
            If IsNothing(Me.oFrmAttiva) = False Then Me.oFrmAttiva.Close()
        Catch ex As Exception
            ErrorLog.Log("Errore CLOSING frmPrincipale", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub AutoLockTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoLockTimer.Tick
        ' This static local shadows the field of the same name and serves as a re-entry guard, so
        ' a tick that arrives while the modal lock screen is open does nothing; Me.useLockScreen
        ' still reads the field.
        Static useLockScreen As Boolean = False
        If useLockScreen Then Exit Sub
        useLockScreen = True

        If Me.useLockScreen = True Then

            Try
                Me.AutoLockTimer.Enabled = False
                ' Blocks until the lock screen closes. The guard is released in Finally, even when
                ' opening the screen fails.
                OpenForm(New frmLockScreen, "frmLockScreen", True)
                Me.ulb31.Enabled = True
            Catch ex As Exception
                ErrorLog.Log("Errore AutoLockTimer_Tick", ex, False, "", True, True, False)
            Finally
                useLockScreen = False
            End Try
        End If

    End Sub

End Class
