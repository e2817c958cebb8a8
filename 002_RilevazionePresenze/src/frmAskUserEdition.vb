' Shows a modal-style prompt after a person's swipe, listing the lessons they may attend and
' letting them confirm one or cancel. `init` fills the name, a scaled photo and the lesson list
' from the `UIQueueData` handed over by the parent form. Each outcome (confirmed, cancelled by the
' user, or no lessons found) is reported by rewriting that same `UIQueueData` as a `uiUpdatePanel`
' action and enqueuing it on the shared queue. The form refuses to close until `abilitaChiusura`
' is set, and a timer pulses the background until a choice is made.
Option Strict Off
Option Explicit On

Imports System.IO

Public Class frmAskUserEdition
    ''' <summary>
    ''' Gate checked by the Closing handler: while False every close request is cancelled, so only
    ''' the buttons or an init failure can actually close the form.
    ''' </summary>
    Dim abilitaChiusura As Boolean = False

    Private QI As Presenze.Rilevazione.frmRilevatore.UIQueueData

    ''' <summary>
    ''' Queue shared with the parent form; every outcome message is pushed here rather than applied
    ''' to the UI directly.
    ''' </summary>
    Private QueuePointer As Queue
    Private frmRilev As Presenze.Rilevazione.frmRilevatore
    Public IsFormOk As Boolean = False   'Questo flg mi dice se la form si è aperta con tutte le info per consentire all'utente di confermare o meno l'edizione
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Public Sub New(ByVal QuestionInfo As Presenze.Rilevazione.frmRilevatore.UIQueueData, ByRef UIQueuePointer As Queue, ByVal frmRilev As Presenze.Rilevazione.frmRilevatore)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        init(QuestionInfo, UIQueuePointer, frmRilev)
    End Sub

    ''' <summary>
    ''' Called from the parameterised constructor; `IsFormOk` ends True even when no lessons exist,
    ''' because that case is handled by queuing a cancel message.
    ''' </summary>
    Sub init(ByVal QInfo As Presenze.Rilevazione.frmRilevatore.UIQueueData, ByRef UIQueuePointer As Queue, ByVal frmPadre As Presenze.Rilevazione.frmRilevatore)
        Try
            QueuePointer = UIQueuePointer
            frmRilev = frmPadre
            QI = QInfo

            ''Pulisce la listbox
            lst.Items.Clear()
            ''Imposta il nome della persona
            lblNomePersona.Text = QI.NomePersona
            ''Carica la lista
            Dim I As Integer
            ''carica immagine persona
            If QI.NomeImmagine <> "" Then
                Try
                    ' The photo path is the configured folder concatenated with the image name,
                    ' with no separator added here.
                    If IO.File.Exists(g.FotoProfessionistiPath & QI.NomeImmagine) Then
                        Dim imgPersona As Image = Image.FromFile(g.FotoProfessionistiPath & QI.NomeImmagine)
                        Dim imgThumb As Image
                        ' Compares scale factors so the thumbnail fits inside the picture box
                        ' keeping its aspect ratio; e.g. a 400x300 photo in a 100x100 box gives 4
                        ' > 3, so width 100 and height 300/4 = 75.
                        If imgPersona.Width / img.Width > imgPersona.Height / img.Height Then
                            ' With Option Strict Off the Double height is converted to Integer
                            ' implicitly.
                            imgThumb = imgPersona.GetThumbnailImage(img.Width, imgPersona.Height / (imgPersona.Width / img.Width), Nothing, System.IntPtr.Zero)
                        Else
                            imgThumb = imgPersona.GetThumbnailImage(imgPersona.Width / (imgPersona.Height / img.Height), img.Height, Nothing, System.IntPtr.Zero)
                        End If
                        img.Image = imgThumb
                        ' The thumbnail is a separate image, so the full-size photo can be
                        ' released at once.
                        imgPersona.Dispose()
                    End If
                Catch ex As Exception
                    IXVEBEX.ErrorLog.Log("Errore Caricamento immagine. QI.NomeImmagine=" & QI.NomeImmagine.ToString, ex, False, "", True, True, False)
                End Try
            End If
            ' The list indexes stay aligned with `LezioniAgibili` indexes, which the confirm
            ' handler relies on.
            If Not IsNothing(QI.LezioniAgibili) AndAlso QI.LezioniAgibili.Length >= 1 Then
                '' carico le lezioni nella lista
                For I = 0 To QI.LezioniAgibili.Length - 1
                    lst.Items.Add(QI.LezioniAgibili(I).TitoloEdizione & " - " & QI.LezioniAgibili(I).TitoloLezione)
                Next I
                ' No preselection, so the user must pick a lesson explicitly before confirming.
                lst.SelectedIndex = -1
            Else
                '' Situazione.. vera.. che non dovrebbe mai verificarsi.. se no è il tasto che tu hai pigiato che non funziona pelandrone
                '' Segnale che non abbiamo trovato lezioni...
                '' 16Gen04
                QI.flgAction = Presenze.Rilevazione.frmRilevatore.UIAction.uiUpdatePanel
                QI.LezioniAgibili = Nothing ''In ogni caso queste info non verranno + utilizzate
                QI.pnlTitolo = "Errore! Non è stata trovata alcuna lezione disponibile!"
                QI.pnlDesc = "La strisciata di " & QI.NomePersona & " è stata annullata!" & vbCrLf & "ORE " & Now.ToLongTimeString '' Timeofday zittiva x lg
                QI.LogMessage = QI.NomePersona & " Strisciata Annullata (Nessuna Lezione Disponibile)"
                ' Once this message is queued the list stays empty, so confirm does nothing and
                ' cancel queues nothing further.
                QueuePointer.Enqueue(QI)
                ''Non Occorre disabilitare il timer qua

            End If
            Me.IsFormOk = True  'Segnalo che la form è ok

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("btnConferma_Click", ex, False, "QI=" & QI.ToString, True, True, False)
            abilitaChiusura = True
            Me.Close()
            Me.IsFormOk = False



        End Try
    End Sub


    Private Sub TimerCambiaSfondo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCambiaSfondo.Tick
        '' Cambio il colore di sfondo della Form e la barra del titolo
        '' In questo modo attiro l'attenzione dell'utente su di me
        Static StaInCambiaSfondo As Boolean = False
        ' Static flag skips a tick that arrives while a previous one is still running.
        If StaInCambiaSfondo Then Exit Sub
        StaInCambiaSfondo = True
        Try
            Static VaVersoGreen As Boolean = True
            Static ValoreG As Integer
            ' The green value is re-read from the current colour each tick, so only the direction
            ' flag really persists between ticks.
            ValoreG = BackColor.G
            If VaVersoGreen Then
                If ValoreG > 0 Then
                    ' Steps of 10 going down: from 255 it reaches 5, then -5 is clamped to 0 and
                    ' the direction flips.
                    ValoreG -= 10
                    If ValoreG <= 0 Then
                        ''Ho raggiunto la minova intenzita, setto la direzione A SU per far ridiventare giallo e breackko
                        ValoreG = 0
                        VaVersoGreen = False
                    End If
                End If
            Else
                If ValoreG < 255 Then
                    ' Going up from 0 it reaches 250, then 260 is clamped to 255 and the direction
                    ' flips back.
                    ValoreG += 10
                    If ValoreG > 255 Then
                        ValoreG = 255
                        VaVersoGreen = True
                    End If
                End If
            End If
            ' Stops repainting once the timer is disabled or the form is allowed to close.
            If Me.TimerCambiaSfondo.Enabled AndAlso Not abilitaChiusura Then
                BackColor = Color.FromArgb(BackColor.R, CType(ValoreG, Byte), BackColor.B)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("TimerCambiaSfondo_Tick", ex, False, "", True, True, False)
        Finally
            StaInCambiaSfondo = False
        End Try
    End Sub

    Private Sub frmAskUserEdition_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try

            If Not abilitaChiusura Then
                ' Blocks closing from the title bar or other sources until a button has set the
                ' flag.
                e.Cancel = True
            Else
                '' Stoppo la form
                Me.TimerCambiaSfondo.Enabled = False
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("frmAskUserEdition_Closing", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Try
            TimerCambiaSfondo.Enabled = False
            ' With an empty list the cancel message was already queued by init.
            If lst.Items.Count > 0 Then
                ' Reuses the received queue item, turning it into a panel update that reports the
                ' cancellation.
                QI.flgAction = Presenze.Rilevazione.frmRilevatore.UIAction.uiUpdatePanel
                QI.LezioniAgibili = Nothing
                QI.pnlTitolo = "Strisciata annullata!"
                QI.pnlDesc = QI.NomePersona & " Ha annullato la strisciata!" & vbCrLf & "ORE " & Now.ToLongTimeString

                QI.LogMessage = QI.NomePersona & " Strisciata Annullata Dall'Utente!"
                QueuePointer.Enqueue(QI)
            End If

            abilitaChiusura = True
            Me.Close()

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("btnAnnulla_Click", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If lst.Items.Count > 0 Then
                If lst.SelectedIndex = -1 Then
                    ' The first press with nothing selected only selects the first lesson.
                    lst.SelectedIndex = 0
                    Exit Sub
                End If
                ' Stops at the top; no wrap-around.
                If lst.SelectedIndex > 0 Then lst.SelectedIndex = lst.SelectedIndex - 1
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("btnUp_Click", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If lst.Items.Count > 0 Then
                If lst.SelectedIndex = -1 Then
                    lst.SelectedIndex = 0
                    Exit Sub
                End If
                ' Moves down only up to the last item; with 3 items, index 1 goes to 2 and index 2
                ' stays.
                If lst.SelectedIndex >= 0 And lst.SelectedIndex <= lst.Items.Count - 2 Then lst.SelectedIndex = lst.SelectedIndex + 1
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("btnDown_Click", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click
        Try
            If lst.Items.Count > 0 Then
                ' Confirming with lessons but no selection only shows a warning and leaves the
                ' form open.
                If lst.SelectedIndex = -1 Then
                    MsgBox("Selezionare una lezione!")
                    Exit Sub
                End If

                TimerCambiaSfondo.Enabled = False

                ' The presence is saved before any message is built, using the lesson at the same
                ' index as the list selection.
                Presenze.Rilevazione.frmRilevatore.SalvaPresenza(QI.LezioniAgibili(lst.SelectedIndex).IDLezione, QI.IDPersona)

                QI.flgAction = Presenze.Rilevazione.frmRilevatore.UIAction.uiUpdatePanel
                QI.pnlTitolo = QI.NomePersona
                QI.pnlDesc = QI.LezioniAgibili(lst.SelectedIndex).TitoloEdizione & vbCrLf & _
                                QI.LezioniAgibili(lst.SelectedIndex).TitoloLezione & vbCrLf & _
                                "Strisciata Confermata!  -  ORE " & Now.ToLongTimeString

                QI.LogMessage = QI.NomePersona & " Strisciata Confermata (" & QI.LezioniAgibili(lst.SelectedIndex).TitoloEdizione & " - " & QI.LezioniAgibili(lst.SelectedIndex).TitoloLezione & " Ore " & Now.ToLongTimeString & ")"

                ' Called while `LezioniAgibili` is still set, since the edition and event type are
                ' read from it; the list is cleared only afterwards.
                frmRilev.SetMsgToStatoPersona(QI.IDPersona, QI.LezioniAgibili(lst.SelectedIndex).IDEdizione, QI.LezioniAgibili(lst.SelectedIndex).TipoEvento, QI)


                QI.LezioniAgibili = Nothing
                ' Queued last, after all panel and log text is filled in.
                QueuePointer.Enqueue(QI)

                abilitaChiusura = True
                Me.Close()


            End If
        Catch ex As Exception
            ' Any failure still closes the form, without queuing a message.
            IXVEBEX.ErrorLog.Log("btnConferma_Click", ex, False, "QI=" & QI.ToString, True, True, False)
            abilitaChiusura = True
            Me.Close()
        End Try
    End Sub

End Class
