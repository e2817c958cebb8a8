' Handles the screen side of badge-based attendance detection. A timer empties a queue of UI
' requests that is filled elsewhere, which can be panel updates, errors or confirmation questions.
' It shows up to two confirmation forms at a time and gives the main form TopMost back once no
' questions are open or waiting. A second timer rebuilds and runs an Access SQL query that counts
' the people currently counted in each enabled lesson, using the IDs in m_LezioniAbilitate, while
' holding a lock on the shared connection. Other handlers switch fullscreen, stop or restart the
' reader panels, erase every recorded swipe, open the attendance list for the selected grid row,
' and simulate swipes with Ctrl+Shift+F-keys read from a text file.
Imports VB = Microsoft.VisualBasic
Imports IXVEBEX
Imports System.IO.Ports
Imports System.Threading

Namespace Presenze.Rilevazione

    Partial Public Class frmRilevatore
        Inherits System.Windows.Forms.Form


#Region "Variabili"

        Partial Structure EdizLez
            ''' <summary>
            ''' IDLezione is the value UpdateConteggioIngressiTHbis collects from each entry of
            ''' m_LezioniAbilitate to build the IN (...) filter of the count query.
            ''' </summary>
            Public IDEdizione As Integer
            Public IDLezione As Integer

            ''' <summary>
            ''' Backing field for TipoIngressoAmmesso; both read-only flags below are derived only
            ''' from this value.
            ''' </summary>
            Private m_TipoIngressoAmmesso As enTipoPartecipante
            ''' <summary>
            ''' True for In_ListaDattesa and both Partecipante types, False for Non_Iscritto; any
            ''' other value falls out of the Select and returns the Boolean default False.
            ''' </summary>
            Public ReadOnly Property IscrObbligatoria() As Boolean
                Get
                    Select Case Me.m_TipoIngressoAmmesso
                        Case enTipoPartecipante.Non_Iscritto
                            Return False
                        Case enTipoPartecipante.In_ListaDattesa
                            Return True
                        Case enTipoPartecipante.Partecipante_NON_Pagante
                            Return True
                        Case enTipoPartecipante.Partecipante_Pagante
                            Return True
                    End Select
                End Get
            End Property
            ''' <summary>
            ''' Stricter than IscrObbligatoria: In_ListaDattesa also gives False here, so a
            ''' waiting-list type yields IscrObbligatoria = True but IscrEffettivaObbligatoria =
            ''' False.
            ''' </summary>
            Public ReadOnly Property IscrEffettivaObbligatoria() As Boolean
                Get
                    Select Case Me.m_TipoIngressoAmmesso
                        Case enTipoPartecipante.Non_Iscritto
                            Return False
                        Case enTipoPartecipante.In_ListaDattesa
                            Return False
                        Case enTipoPartecipante.Partecipante_NON_Pagante
                            Return True
                        Case enTipoPartecipante.Partecipante_Pagante
                            Return True
                    End Select
                End Get
            End Property
            Public Property TipoIngressoAmmesso() As enTipoPartecipante
                Get
                    Return m_TipoIngressoAmmesso
                End Get
                Set(ByVal value As enTipoPartecipante)
                    m_TipoIngressoAmmesso = value
                End Set
            End Property
            Public LezioneInizio As Integer
            Public LezioneFine As Integer
            Public DataLezione As Date
            Public TipoEvento As enTipoEvento
            Public TitoloEdizione As String
            Public TitoloLezione As String
            Public EdizioneUsaPortale As Boolean

        End Structure


#End Region

        ''' <summary>
        ''' The Static flag keeps one running pass per form instance, so a tick that arrives while a
        ''' previous pass is still working is skipped instead of draining the same queues twice.
        ''' </summary>
        Private Sub TimerQueueLoop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerQueueLoop.Tick
            Static sblockLoop As Boolean = False
            If Not sblockLoop Then
                sblockLoop = True

                Try
                    '!Prendo in carico l'evento, gestisco gli evento nella coda finche' rimane qualcosa
                    Dim objUIQueueData As New UIQueueData
                    ' Empties all of UIQueue in one tick; questions are not shown here but moved
                    ' to UIQueueAskUSer, so panel updates keep flowing while questions wait for a
                    ' free slot.
                    Do While UIQueue.Count > 0
                        objUIQueueData = UIQueue.Dequeue()

                        Select Case objUIQueueData.flgAction
                            ' Copies title, description, message and all colours to the target
                            ' panel, then appends the log text with line feeds removed, after
                            ' passing it through StringRemoveDoubleChar with the space character.
                            Case UIAction.uiUpdatePanel
                                '! Aggiorna Pannello
                                With objUIQueueData.pnl
                                    .Titolo = objUIQueueData.pnlTitolo
                                    .TitoloColore = objUIQueueData.pnlTitoloColore
                                    .Descrizione = objUIQueueData.pnlDesc
                                    .DescrizioneColore = objUIQueueData.pnlDescColore
                                    ' NullToZero with "" as the fallback turns a null message into
                                    ' an empty string before it reaches the panel.
                                    .Messaggio = NullToZero(objUIQueueData.pnlMsg, "")
                                    .MessaggioColore = objUIQueueData.pnlMsgColore
                                    .ColoreSfondo = objUIQueueData.pnlColoreSfondo
                                    .ColoreBordo = objUIQueueData.pnlColoreBordo
                                    txtLog.AppendText(StringRemoveDoubleChar(objUIQueueData.LogMessage.Trim.Replace(Chr(10), ""), Chr(32)) & vbNewLine & vbNewLine)
                                    ' Photo errors are swallowed so one unreadable image cannot
                                    ' stop the rest of the queue; when the file is missing the
                                    ' photo is set to Nothing so the previous person's photo does
                                    ' not stay visible.
                                    Try
                                        'Carico l'immagine del badge, se questo esiste!
                                        If System.IO.File.Exists(g.FotoProfessionistiPath & objUIQueueData.NomeImmagine) Then
                                            Dim myImage As System.Drawing.Image = System.Drawing.Image.FromFile(g.FotoProfessionistiPath & objUIQueueData.NomeImmagine)
                                            .ImgFoto = myImage
                                        Else
                                            .ImgFoto = Nothing
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End With
                            ' Same panel update as uiUpdatePanel, but the title, description and
                            ' message are written to ErrorLog first.
                            Case UIAction.uiShowError
                                '!Mostra Errore
                                ErrorLog.Log("Errore Rilevazione: " & objUIQueueData.pnlTitolo, Nothing, False, "PnlDesc = " & objUIQueueData.pnlDesc & "   -  PnlMsg = " & NullToZero(objUIQueueData.pnlMsg, ""), True, False, False)
                                With objUIQueueData.pnl
                                    .Titolo = objUIQueueData.pnlTitolo
                                    .TitoloColore = objUIQueueData.pnlTitoloColore
                                    .Descrizione = objUIQueueData.pnlDesc
                                    .DescrizioneColore = objUIQueueData.pnlDescColore
                                    .Messaggio = NullToZero(objUIQueueData.pnlMsg, "")
                                    .MessaggioColore = objUIQueueData.pnlMsgColore
                                    .ColoreBordo = objUIQueueData.pnlColoreBordo
                                    .ColoreSfondo = objUIQueueData.pnlColoreSfondo
                                    txtLog.AppendText(StringRemoveDoubleChar(objUIQueueData.LogMessage.Trim.Replace(Chr(10), ""), Chr(32)) & vbNewLine & vbNewLine)
                                    Try
                                        If System.IO.File.Exists(g.FotoProfessionistiPath & objUIQueueData.NomeImmagine) Then
                                            Dim myImage As System.Drawing.Image = System.Drawing.Image.FromFile(g.FotoProfessionistiPath & objUIQueueData.NomeImmagine)
                                            .ImgFoto = myImage
                                        Else
                                            .ImgFoto = Nothing
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End With
                            ' Questions are only logged here; they are opened by the loop below,
                            ' which limits how many are on screen at once.
                            Case UIAction.uiAskUser
                                '!Chiedi Conferma
                                txtLog.AppendText(StringRemoveDoubleChar(objUIQueueData.LogMessage.Trim.Replace(Chr(10), ""), Chr(32)) & vbNewLine & vbNewLine)
                                UIQueueAskUSer.Enqueue(objUIQueueData)
                        End Select
                    Loop

                    'Avvio se è possibile Gli elementi per i quali chiedere conferma all'utente
                    Do While UIQueueAskUSer.Count > 0 And openForm < 2
                        objUIQueueData = UIQueueAskUSer.Dequeue()
                        openFrmAskUser(objUIQueueData)
                    Loop

                    ' TopMost is given back only when no question is open or pending, because
                    ' openFrmAskUser clears it so the question form can appear above this one.
                    If (openForm = 0 And UIQueueAskUSer.Count = 0) AndAlso (Me.TopMost = False) Then Me.TopMost = True


                Catch ex As Exception
                    ErrorLog.Log("Errore TimerQueueLoop", ex, False, "", True, True, False)
                Finally
                    ' Clearing the guard in Finally lets the next tick run even after an exception
                    ' in this pass.
                    sblockLoop = False
                End Try
            End If
        End Sub 'TimerQueueLoop_Tick

        ''' <summary>
        ''' Builds the question form with the main UIQueue and this form. If IsFormOk is false the
        ''' form is not shown and openForm is not increased, so it does not use up one of the two
        ''' slots.
        ''' </summary>
        Private Sub openFrmAskUser(ByVal QuestionInfo As UIQueueData)
            Try
                Dim fmaAskUser As New frmAskUserEdition(QuestionInfo, UIQueue, Me)
                ' The Closed handler is attached before the IsFormOk check; it is the only place
                ' where openForm is decreased.
                AddHandler fmaAskUser.Closed, New EventHandler(AddressOf Me.fmaAskUser_ClosedHandler)
                If fmaAskUser.IsFormOk Then
                    fmaAskUser.TopMost = True
                    'Forzo la comparsa della query
                    Me.TopMost = False
                    fmaAskUser.Show()
                    ' The increment after Show pairs with the decrement in
                    ' fmaAskUser_ClosedHandler; a question that never reaches Show leaves the
                    ' counter unchanged.
                    openForm += 1
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore TimerQueueLoop", ex, False, "", True, True, False)
            End Try
        End Sub

        ''' <summary>
        ''' A negative counter is only logged, not reset, so the &lt;2 check in TimerQueueLoop_Tick
        ''' would then allow more than two forms.
        ''' </summary>
        Private Sub fmaAskUser_ClosedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                openForm -= 1
                If openForm < 0 Then
                    ErrorLog.Log("OpenForm <0 !!!!!!!!!!!!!!!! = " & openForm, Nothing, False, "", True, True, False)
                End If
                'Mantengo la form in topMost se e' l'unica form sullo schermo.
                If (openForm = 0 And UIQueueAskUSer.Count = 0) Then
                    Me.TopMost = True
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore fmaAskUser_ClosedHandler", ex, False, "", True, True, False)
            End Try
        End Sub

        ''' <summary>
        ''' Re-entry is guarded as in TimerQueueLoop_Tick.
        ''' </summary>
        Private Sub TimerAggiornaConteggioIngressi_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAggiornaConteggioIngressi.Tick
            Static sblockLoop As Boolean = False
            If Not sblockLoop Then

                sblockLoop = True
                Try
                    ' The interval is forced to 4000 ms on every tick, so the designer's interval
                    ' applies only to the first tick; after that the count refreshes every 4
                    ' seconds.
                    TimerAggiornaConteggioIngressi.Interval = 4000
                    UpdateConteggioIngressiTHbis()
                Catch ex As Exception
                    ErrorLog.Log("Errore Agg. Conteggio Ingresso.", ex, False, "", True, True, False)
                Finally
                    sblockLoop = False
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Has its own Static guard, separate from the timer's, and clears tbContaPersone before
        ''' refilling it, so the grid shows only the latest result.
        ''' </summary>
        Private Sub UpdateConteggioIngressiTHbis()
            Static sblockLoop As Boolean = False
            If Not sblockLoop Then
                sblockLoop = True
                Try
                    tbContaPersone.Clear()
                    Dim listaIDLezioneAccettate As String = ""
                    ' The null check is repeated inside the lock around the array's SyncRoot. The
                    ' loop builds text such as "12, 15, " from the IDLezione of each enabled
                    ' lesson.
                    If Not IsNothing(m_LezioniAbilitate) Then
                        SyncLock (m_LezioniAbilitate.SyncRoot)
                            If Not IsNothing(m_LezioniAbilitate) Then
                                For i As Integer = 0 To m_LezioniAbilitate.Length - 1
                                    listaIDLezioneAccettate &= m_LezioniAbilitate(i).IDLezione & ", "
                                Next
                            End If
                        End SyncLock
                    End If

                    ' Removes the trailing ", ", for example "12, 15, " becomes "12, 15".
                    If listaIDLezioneAccettate.Length > 2 Then
                        listaIDLezioneAccettate = listaIDLezioneAccettate.Substring(0, listaIDLezioneAccettate.Length - 2)
                    End If

                    ' With no enabled lessons the list stays empty, and "-1" gives the query a
                    ' valid IN (-1) instead of an empty IN () that would fail.
                    If listaIDLezioneAccettate = "" Or listaIDLezioneAccettate = ", " Then
                        '!Non e' selezionata nessuna lezione, stronco la query
                        listaIDLezioneAccettate = "-1"
                    End If

                    'Aggiorno il comando cosi' che mi restituisca solamente le lezioni abilitate.
                    daContaPersone.SelectCommand.CommandText = getSqlContaPersone(listaIDLezioneAccettate)

                    ' The lock on the shared connection object is the same one ErasePresence_Click
                    ' takes, so the fill never overlaps that delete.
                    SyncLock Principale.PresenzeDbISIConn.getConnection()
                        daContaPersone.Fill(tbContaPersone)
                    End SyncLock

                Catch ex As Exception
                    ' The failing SQL text is written into the log to help diagnose query errors.
                    ErrorLog.Log("UpdateConteggioIngressiTH", ex, False, "daContaPersone.SelectCommand.CommandText=" & daContaPersone.SelectCommand.CommandText, True, False, False)
                Finally
                    sblockLoop = False
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Builds an Access/Jet query. OraMax finds each person's latest swipe time within the
        ''' given lessons, and IDMax keeps the highest IDEdizionePresenze among swipes at that time.
        ''' The outer join gets the lesson of that swipe, so each person is counted once, in the
        ''' lesson of their latest swipe. The UNION adds a 0 row for every listed lesson so empty
        ''' lessons still appear, and Max per lesson keeps the real count. With NumMaxPartecipanti
        ''' 30 and 12 inside, NumPosti is "18 / 30"; an OrarioInizio of 570 gives 570\60 = 9 and 570
        ''' Mod 60 = 30, so "Dalle 09:30".
        ''' </summary>
        Private Function getSqlContaPersone(ByVal IDLezioniDaFiltrare As String) As String
            Return " SELECT ListaLezioni.NumPersoneDentroBis, " & _
                   "   (Edizioni.NumMaxPartecipanti - ListaLezioni.NumPersoneDentroBis) & "" / "" &  Edizioni.NumMaxPartecipanti As NumPosti, " & _
                   "    'Dalle ' & Format([Lezioni].[OrarioInizio]\60,'00') & ':' & Format(([Lezioni].[OrarioInizio] Mod 60),'00') & ' alle ' & Format([Lezioni].[OrarioFine]\60,'00') & ':' & Format(([Lezioni].[OrarioFine] Mod 60),'00') & ' - ' & IIF(IsNull(DFirst('TitoloLezioneDocente','LezioneDocenti','IDLezione=' & [ListaLezioni].[IDLezione])),'',Trim(DFirst('TitoloLezioneDocente','LezioneDocenti','IDLezione=' & [ListaLezioni].[IDLezione]))) & ' - ' & Trim(Edizioni.TitoloEdizione) AS SuntoTitolo, Lezioni.IDLezione, Lezioni.IDEdizione " & vbCrLf & _
                   " FROM Edizioni RIGHT JOIN (   " & vbCrLf & _
                   "      (" & _
                   "     SELECT ConteggioPersoneBis.IDLezione,  Max(ConteggioPersoneBis.NumPersoneDentro) AS NumPersoneDentroBis " & vbCrLf & _
                   "            FROM ( " & vbCrLf & _
                   "                  SELECT Count(ConteggioPersone.IDPersona) AS NumPersoneDentro, ConteggioPersone.IDLezione " & vbCrLf & _
                   "                  FROM ( " & vbCrLf & _
                   "                        SELECT EdizionePresenze.IDPersona, EdizionePresenze.IDLezione " & vbCrLf & _
                   "                        FROM EdizionePresenze INNER JOIN ( " & vbCrLf & _
                   "                               SELECT EdizionePresenze.IDPersona, Max(EdizionePresenze.IDEdizionePresenze) AS IDEdizionePresenzeMax " & vbCrLf & _
                   "                               FROM EdizionePresenze INNER JOIN ( " & vbCrLf & _
                   "                                     SELECT EdizionePresenze.IDPersona, Max(EdizionePresenze.Ora) AS OraUltimaStrisciata " & vbCrLf & _
                   "                                     FROM EdizionePresenze " & vbCrLf & _
                   "                                     WHERE (((EdizionePresenze.IDLezione) In (" & IDLezioniDaFiltrare & "))) " & vbCrLf & _
                   "                                     GROUP BY EdizionePresenze.IDPersona " & vbCrLf & _
                   "                               ) AS OraMax  " & vbCrLf & _
                   "                               ON  (EdizionePresenze.IDPersona = OraMax.IDPersona) AND (EdizionePresenze.Ora = OraMax.OraUltimaStrisciata) " & vbCrLf & _
                   "                               GROUP BY EdizionePresenze.IDPersona " & vbCrLf & _
                   "                        ) AS IDMax   " & vbCrLf & _
                   "                        ON EdizionePresenze.IDEdizionePresenze = IDMax.IDEdizionePresenzeMax " & vbCrLf & _
                   "                  ) AS ConteggioPersone " & vbCrLf & _
                   "                  WHERE ConteggioPersone.IDLezione In (" & IDLezioniDaFiltrare & ") " & vbCrLf & _
                   "                  GROUP BY ConteggioPersone.IDLezione " & vbCrLf & _
                   "                  UNION  " & vbCrLf & _
                   "                  SELECT 0 as NumPersoneDentro, IDLezione " & vbCrLf & _
                   "                  FROM Lezioni " & vbCrLf & _
                   "                  WHERE IDLezione In (" & IDLezioniDaFiltrare & ") " & vbCrLf & _
                   "           ) As ConteggioPersoneBis " & vbCrLf & _
                   "           GROUP BY ConteggioPersoneBis.IDLezione " & vbCrLf & _
                   "      ) AS ListaLezioni LEFT JOIN Lezioni ON ListaLezioni.IDLezione = Lezioni.IDLezione) " & vbCrLf & _
                   " ON Edizioni.IDEdizione = Lezioni.IDEdizione "

        End Function

#Region "Cambiamento Layout Schermo"
        Public Sub Set800x600Layout()
        End Sub

        Public Sub Set1024x768Layout()
        End Sub

#End Region

#Region "Fullscreen"
        ''' <summary>
        ''' Turning fullscreen on removes the border, moves the form to 0,0, sizes it to the primary
        ''' screen and maximizes it. Height and Width are changed only when they are not already 0.
        ''' </summary>
        Public Sub SetFullscreenMode(ByVal isFullscreen As Boolean)
            Try
                If isFullscreen = True Then
                    'Turn on fullscreen mode
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                    If Me.Top <> 0 Then
                        Me.Top = 0
                    End If

                    If Me.Left <> 0 Then
                        Me.Left = 0
                    End If

                    If Me.Height <> 0 Then
                        Me.Height = Screen.PrimaryScreen.Bounds.Height
                    End If

                    If Me.Width <> 0 Then
                        Me.Width = Screen.PrimaryScreen.Bounds.Width
                    End If
                    Me.WindowState = Windows.Forms.FormWindowState.Maximized
                Else
                    'Turn off fullscreen mode
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                    ' Leaving fullscreen restores a sizable border and the normal state, then
                    ' applies the layout chosen by LayourResStatusIs1024x768.
                    Me.WindowState = Windows.Forms.FormWindowState.Normal

                    If LayourResStatusIs1024x768 = True Then
                        Set1024x768Layout()
                    Else
                        Set800x600Layout()
                    End If
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore SetFullscreenMode", ex, False, "", True, True, False)
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Positions the form at Left 116, Top 0 only on the first activation and only if it is
        ''' then in Normal state. The flag is cleared anyway, so a form first activated maximized
        ''' never gets this position.
        ''' </summary>
        Private Sub frmSceltaLezione_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
            Try
                Static flgFirstTime As Boolean = True
                If flgFirstTime And Me.WindowState = FormWindowState.Normal Then
                    Me.Left = 116
                    Me.Top = 0
                End If
                flgFirstTime = False
            Catch ex As Exception
                ErrorLog.Log("Errore InitDataBinding ", ex, False, "", True, True, False)
            End Try
        End Sub 'frmSceltaLezione_Activated

#Region "Funzioni per fare layout events (button)"
        Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
            Set800x600Layout()
        End Sub 'Button2_Click_1

        Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
            Set1024x768Layout()
        End Sub 'Button3_Click_1

        Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
            SetFullscreenMode(True)
        End Sub 'Button4_Click

        Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
            SetFullscreenMode(False)
        End Sub 'Button5_Click

#End Region
        ''' <summary>
        ''' Two Yes/No prompts, both defaulting to No through DefaultButton2, must be confirmed. The
        ''' delete removes every row of EdizionePresenze, so the next count refresh shows 0 people
        ''' for all lessons.
        ''' </summary>
        Private Sub ErasePresence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErasePrecence.Click
            Try
                If MsgBoxResult.No = MsgBox("Procedere con l'eliminazione di tutte le strisciate?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question) Then
                    Return
                End If
                If MsgBoxResult.No = MsgBox("Questa operazione non sarà reversibile! Procedere?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information) Then
                    Return
                End If

                ' Runs under the same connection lock as the count refresh.
                SyncLock Principale.PresenzeDbISIConn.getConnection()
                    SQLUtils.ExecSqlCommand("DELETE * FROM EdizionePresenze", Principale.PresenzeDbISIConn.getConnection(), -100, Nothing, False, True, Nothing)
                End SyncLock
            Catch ex As Exception
                ErrorLog.Log("ErasePresence_Click", ex, False, "daContaPersone.SelectCommand.CommandText=" & daContaPersone.SelectCommand.CommandText, True, False, False)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the grid's current row through its CurrencyManager list, cast to a DataView, so
        ''' the row index follows the bound view's order. With no selected row the lookup throws,
        ''' and the error is only logged.
        ''' </summary>
        Private Sub OpenListaIngressiLezioneSelezionata()
            Try

                Dim tbData As DataView = CType(BindingContext(Me.gridContaPosti.DataSource, Me.gridContaPosti.DataMember), CurrencyManager).List

                Dim IDEdizione As Integer = CInt(tbData(Me.gridContaPosti.CurrentCell.RowNumber)("IdEdizione"))
                Dim IDLezione As Integer = CInt(tbData(Me.gridContaPosti.CurrentCell.RowNumber)("idLezione"))

                ' The attendance list is shown modal, topmost and centred, so this form waits
                ' until it is closed.
                Dim f As New frmMostraPresenze2(Principale.PresenzeDbISIConn.getOleDbConnection(), IDEdizione, IDLezione, False)
                f.TopMost = True
                f.StartPosition = FormStartPosition.CenterScreen
                f.ShowDialog()

            Catch ex As Exception
                ErrorLog.Log(ex, False, "", True, True)
            End Try
        End Sub

        Private Sub btnListaIngressi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListaIngressi.Click
            Try
                OpenListaIngressiLezioneSelezionata()
            Catch ex As Exception
                ErrorLog.Log(ex, False, "", True, True)
            End Try
        End Sub

#Region "Disabilita Lettori"
        ''' <summary>
        ''' Disables the form while stopping every reader panel. Each FineRicezione call has its own
        ''' Try, so one failing panel does not keep the others running.
        ''' </summary>
        Private Sub btnFermaLettori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFermaLettori.Click
            Try
                Me.Enabled = False

                For i As Integer = 0 To Me.pnlsDisponibili.Length - 1
                    Try
                        Me.pnlsDisponibili(i).FineRicezione()
                    Catch ex As Exception
                    End Try
                Next

                ' 21 rounds of DoEvents plus 50 ms sleep, about 1 second, let pending messages and
                ' events be processed before the form is enabled again.
                For i As Integer = 0 To 20
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Next
                System.Windows.Forms.Application.DoEvents()

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            Finally
                Me.Enabled = True
            End Try
        End Sub

        ''' <summary>
        ''' Mirror of btnFermaLettori_Click that calls IniziaRicezione on every panel instead, with
        ''' the same per-panel Try and about 1 second of message pumping.
        ''' </summary>
        Private Sub BtnRiattivaLettoridebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRiattivaLettoridebug.Click
            Try
                Me.Enabled = False

                For i As Integer = 0 To Me.pnlsDisponibili.Length - 1
                    Try
                        Me.pnlsDisponibili(i).IniziaRicezione()
                    Catch ex As Exception
                    End Try
                Next

                For i As Integer = 0 To 20
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Next
                System.Windows.Forms.Application.DoEvents()

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            Finally
                Me.Enabled = True
            End Try
        End Sub

        ''' <summary>
        ''' Restarts all readers: stops every panel, pumps messages for 16 × 50 ms = 800 ms, starts
        ''' every panel, then waits the same time again. A wait cursor is shown throughout.
        ''' </summary>
        Private Sub BtnRiattivaLettori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRiattivaLettori.Click
            Try
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                Me.Enabled = False

                For i As Integer = 0 To Me.pnlsDisponibili.Length - 1
                    Try
                        Me.pnlsDisponibili(i).FineRicezione()
                    Catch ex As Exception
                    End Try
                Next

                For i As Integer = 0 To 15
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Next
                System.Windows.Forms.Application.DoEvents()

                For i As Integer = 0 To Me.pnlsDisponibili.Length - 1
                    Try
                        Me.pnlsDisponibili(i).IniziaRicezione()
                    Catch ex As Exception
                    End Try
                Next

                For i As Integer = 0 To 15
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Next
                System.Windows.Forms.Application.DoEvents()

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            Finally
                ' Finally re-enables the form and restores the cursor even if a step throws.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
            End Try
        End Sub
#End Region


        ''' <summary>
        ''' Ctrl+Shift plus a key mapped in mCfKeyShortcut builds BadgeFields with only
        ''' CodiceFiscale filled and passes it to BadgeReadHandler as if read on PnlPorta1. Other
        ''' modifiers such as Alt are not checked. Keys reach this handler while a child control has
        ''' focus only after AttivaHotKeySimulazioneStrisciate sets KeyPreview.
        ''' </summary>
        Private Sub frmRilevatore_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            Dim BF As New ISIBadge.BadgeFields
            Try
                If (e.Modifiers And Keys.Control) = Keys.Control AndAlso (e.Modifiers And Keys.Shift) = Keys.Shift AndAlso mCfKeyShortcut IsNot Nothing AndAlso mCfKeyShortcut.Count > 0 AndAlso mCfKeyShortcut.ContainsKey(e.KeyCode) Then
                    BF.CodiceFiscale = mCfKeyShortcut.Item(e.KeyCode)
                    BadgeReadHandler(PnlPorta1, BF)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Turns on KeyPreview so frmRilevatore_KeyDown sees keys first, and enables PnlPorta1
        ''' while hiding its inactive label so simulated swipes have a panel to land on.
        ''' </summary>
        Private Sub AttivaHotKeySimulazioneStrisciate()
            Try
                MyBase.KeyPreview = True
                PnlPorta1.Enabled = True
                PnlPorta1.lblPannelloNonAttivo.Visible = False
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Sub


        ''' <summary>
        ''' Reads CFSimulazioneStrisciate.txt from the executable folder and maps valid lines to F1,
        ''' F2 and so on in file order. A line counts only if, once trimmed, it is not empty, does
        ''' not start with "#" and has exactly 16 characters; it is stored in upper case. For
        ''' example, a "#" line, a 16-character line, a 15-character line and another 16-character
        ''' line give F1 and F2. The map is cleared first, so a reload replaces it.
        ''' </summary>
        Private Sub AttivaHotKeySimulazioneStrisciate_SeEsisteFileConCF()
            Try
                If IO.File.Exists(g.exePath & "CFSimulazioneStrisciate.txt") Then
                    Dim linee() As String = IO.File.ReadAllLines(g.exePath & "CFSimulazioneStrisciate.txt")
                    mCfKeyShortcut.Clear()
                    Dim caricati As Integer = 0
                    For Each s As String In linee
                        s = s.Trim
                        If s.Trim <> "" AndAlso Not s.StartsWith("#") AndAlso s.Length = 16 Then
                            caricati += 1
                            ' caricati is 1 for the first valid line, so Enum.Parse turns "F1",
                            ' "F2" and so on into the matching Keys values.
                            Dim t As Keys = CType(System.Enum.Parse(GetType(Keys), "F" & caricati.ToString), Int32)
                            mCfKeyShortcut.Add(t, s.ToUpper)
                        End If
                        ' Stops after 12 entries, so only F1 to F12 are ever mapped.
                        If caricati >= 12 Then Exit For
                    Next
                    ' Hotkeys are enabled only when at least one valid line was loaded.
                    If caricati > 0 Then AttivaHotKeySimulazioneStrisciate()
                End If


            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Sub
    End Class


End Namespace
