' Handles the attendance form's seat-count grid layout, the list of enabled lessons, the exit and
' settings buttons, and the events raised when a reader panel decodes a badge or barcode.
' LezioneAbilitataAdd collects enabled lessons into m_LezioniAbilitate.
' LezioniAbilitateLoadIscritti then turns their edition IDs into a query that fills TableIscritti
' with the enrolled people. Each read handler looks the person up from the decoded data, records
' the identification with SalvaIdentificazionePersona and starts the enrollment procedure. Every
' failure is reported by enqueuing a UIQueueData item rather than by updating the panel directly.
' Closing goes through FermaRilevazione, which stops the timers and readers before the form
' closes.
Imports System.Threading
Imports Microsoft.VisualBasic.Constants
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports IXVEBEX

Namespace Presenze.Rilevazione

Partial Public Class frmRilevatore
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "       --- Variabili Private ----"

#End Region

#Region "           --- Dati membro ---"

    ''' <summary>
    ''' Shapes the seat-count grid: blue header with white bold Arial text, grey alternate rows,
    ''' fixed row height, and three read-only columns shown in a set order. Any exception is logged
    ''' rather than propagated.
    ''' </summary>
    Private Sub uGridContaPosti_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        Try

            'proprietà di stile (font varianti, colori di sfondo ecc.)
            e.Layout.Override.HeaderAppearance.BackColor = System.Drawing.Color.FromArgb(19, 0, 175)
            e.Layout.Override.HeaderAppearance.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255)
            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 9.0!

            e.Layout.Override.RowAlternateAppearance.BackColor = System.Drawing.Color.FromArgb(220, 220, 220)

            'settaggi di default per le colonne della griglia
            e.Layout.Override.AllowColSizing = AllowColSizing.Free

            '(proprietà della griglia)
            Dim grid As UltraGrid = DirectCast(sender, UltraGrid)
            '...imposta l'altezza delle righe
            'come fissa.
            grid.DisplayLayout.Override.RowSizing = RowSizing.Fixed

            '____'per ogni colonna della griglia definisce le sue proprietà
            '   come metodo per associare i dati ad ogni colonna
            Dim col As UltraGridColumn

            ' Only band 0 is configured. Every column is first made read-only and moved to
            ' position 100, so any column not matched below sits at the end and is then hidden.
            For Each col In grid.DisplayLayout.Bands(0).Columns

                'non consente la modifica dei dati contenuti 
                col.CellActivation = Activation.NoEdit

                '   posizione di default in fondo alla griglia
                col.Header.VisiblePosition = 100

                ' Columns are picked by key, so a data column whose name differs from these three
                ' falls to Case Else and disappears from the grid.
                Select Case col.Key

                    ' The entries count comes first, bold and centred. Posti follows at position
                    ' 2, and Titolo at position 3 as the widest column.
                    Case "NumPersoneDentroBis"
                        col.Width = 50
                        col.Header.VisiblePosition = 1
                        col.Header.Caption() = "Ingressi"
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.TextHAlign = HAlign.Center

                    Case "NumPosti"
                        col.Width = 50
                        col.Header.VisiblePosition = 2
                        col.Header.Caption() = "Posti"
                        col.CellAppearance.TextHAlign = HAlign.Center

                    Case "SuntoTitolo"
                        col.Width = 270
                        col.Header.VisiblePosition = 3
                        col.Header.Caption() = "Titolo"

                    Case Else
                        col.Hidden = True

                End Select

            Next

        Catch ex As Exception
            Call IXVEBEX.ErrorLog.Log("Errore GridLayout ", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Loads one edition/lesson pair with its admitted participant type and appends it to
    ''' m_LezioniAbilitate. Returns False without touching the array when LoadDataFromDB fails, or
    ''' when an exception is logged before the append.
    ''' </summary>
    Public Function LezioneAbilitataAdd(ByVal IDEdizione As Integer, _
                                        ByVal IDLezione As Integer, _
                                    ByVal parTipologiaPartecipantiammessa As enTipoPartecipante) As Boolean

        Dim EdizLez As EdizLez
        ' Assigning to the function name sets the return value; it stays False unless the last
        ' step of the Try is reached.
        LezioneAbilitataAdd = False
        Try

            'popola l'oggetto
            EdizLez.IDEdizione = IDEdizione
            EdizLez.IDLezione = IDLezione
            EdizLez.TipoIngressoAmmesso = parTipologiaPartecipantiammessa

            'carica dati nella struttura
            If Not EdizLez.LoadDataFromDB() Then Exit Function


            'ridim l'array e aggiunge l'elemento
            If IsNothing(m_LezioniAbilitate) Then
                ' First item: an upper bound of 0 gives an array with one slot.
                ReDim Me.m_LezioniAbilitate(0)
            Else
                ' ReDim Preserve with the current Length as the new upper bound grows the array by
                ' one. With 2 items it becomes 0..2, and the next line writes index 2.
                ReDim Preserve Me.m_LezioniAbilitate(Me.m_LezioniAbilitate.Length)
            End If
            Me.m_LezioniAbilitate(Me.m_LezioniAbilitate.Length - 1) = EdizLez

            LezioneAbilitataAdd = True

        Catch ex As Exception
            Call ErrorLog.Log("Errore LezioneAbilitataAdd", ex)
            LezioneAbilitataAdd = False
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds TableIscritti with the distinct enrollments of every edition in m_LezioniAbilitate,
    ''' returning True only after the fill completes.
    ''' </summary>
    Public Function LezioniAbilitateLoadIscritti() As Boolean

        Dim SqlEdizioniIscritti As String
        LezioniAbilitateLoadIscritti = False ' per usarlo come returnValue= true a fine Function

        Try
            'rimuove eventuali DT precedenti
            If Not IsNothing(TableIscritti) Then
                ' The previous table is discarded before anything else, so when no lesson is
                ' enabled TableIscritti ends up Nothing and the method returns False.
                TableIscritti.Clear()
                TableIscritti.Dispose()
                TableIscritti = Nothing
            End If

            'verifica se è stata abilitata almeno una lezione
            If IsNothing(Me.m_LezioniAbilitate) OrElse Me.m_LezioniAbilitate.Length = 0 Then
                Exit Function
            End If

            'costruisce la lista di IDEdizioni abilitare
            Dim i As Integer
            Dim sFiltroIN As String
            sFiltroIN = ""


            For i = 0 To Me.m_LezioniAbilitate.Length - 1
                ' Each edition adds " <id> ,", so editions 5 and 7 give " 5 , 7 ,". The trim below
                ' drops the last two characters, leaving " 5 , 7". The earlier exit guarantees at
                ' least one entry, so the string is long enough to trim. Duplicate editions are
                ' kept in the list.
                sFiltroIN &= " " & Me.m_LezioniAbilitate(i).IDEdizione.ToString & " ,"
            Next

            'toglie l'ultima virgola
            sFiltroIN = sFiltroIN.Substring(0, sFiltroIN.Length - 2)

            ' The shared connection object is the lock, so this fill cannot run at the same time
            ' as other code that locks the same connection.
            SyncLock PresenzeDbISIConn.getConnection

                'carica tutti gli iscritti alle edizioni abilitate
                TableIscritti = New DataTable

                ' The IN list is pasted into the SQL text as plain numbers. DISTINCT removes
                ' duplicate enrollment rows, and ORDER BY IDPersona sorts the table by person.
                SqlEdizioniIscritti = "SELECT DISTINCT IDPersona, IDEdizione, " & _
                                      "flgPrenotazione, flgConfermaPagamento, flgDaPortale, flgDaXML, PortaleIDIscrizione " & _
                                      "FROM EdizioneIscritti WHERE EdizioneIscritti.IDEdizione In( " & sFiltroIN & " ) " & _
                                      " ORDER BY IDPersona"
                PresenzeDbISIConn.CreateISIDataAdapter(TableIscritti, SqlEdizioniIscritti, False).Fill(Nothing)


            End SyncLock

            LezioniAbilitateLoadIscritti = True

        Catch ex As Exception
            ' The SQL text is attached to the log entry; it is Nothing if the failure happened
            ' before the query was built.
            Call ErrorLog.Log("Errore LezioniAbilitateLoadIscritti ", ex, False, "SqlEdizioniIscritti=" & SqlEdizioniIscritti)
        End Try

    End Function

    ''' <summary>
    ''' Opens the manual person-selection dialog modally. The button stays disabled until the dialog
    ''' closes and is re-enabled in Finally, even after an error.
    ''' </summary>
    Private Sub cmdAggiungiPartecipante_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAggiungiPartecipante.Click

        Dim StrisciataManuale As frmStrisciataManuale

        Try

            'blocca il controllo
            If (TypeOf (sender) Is Button) Then CType(sender, Button).Enabled = False

            'chiama la form
            StrisciataManuale = New frmStrisciataManuale(Principale.PresenzeDbISIConn.getConnection, False)
            ' The handler is attached before ShowDialog, so a selection made while the dialog is
            ' open reaches PersonSelectedHandler.
            AddHandler StrisciataManuale.PersonSelected, AddressOf PersonSelectedHandler
            StrisciataManuale.TopMost = True
            StrisciataManuale.ShowDialog()

        Catch ex As Exception
            Call ErrorLog.Log("Errore Aggiungi Partecipante", ex)
        Finally
            'riabilita il controllo
            If (TypeOf (sender) Is Button) Then CType(sender, Button).Enabled = True
        End Try

    End Sub


    ''' <summary>
    ''' Treats a manually chosen person like a read on pnlManuale. It records the identification,
    ''' starts enrollment with no image name, and queues an error item for that panel if enrollment
    ''' does not start.
    ''' </summary>
    Private Sub PersonSelectedHandler(ByVal sender As Object, ByVal IDPersona As Integer, ByVal NomePersona As String)
        Dim UIQueueDataItem As New UIQueueData

        Try

            ' Every handler in this file calls this with -1 and the person ID, and always before
            ' starting enrollment.
            Call SalvaIdentificazionePersona(-1, IDPersona)

            If Not AvviaProceduraIscrizionePersona(pnlManuale, IDPersona, NomePersona, "") Then
                UIQueueDataItem.flgAction = UIAction.uiShowError
                UIQueueDataItem.pnl = pnlManuale
                UIQueueDataItem.NomePersona = NomePersona
                UIQueueDataItem.NomeImmagine = ""
                UIQueueDataItem.pnlTitolo = "ERRORE nella procedura di iscrizione!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                Call UIQueue.Enqueue(UIQueueDataItem)
            End If

        Catch ex As Exception
            Call ErrorLog.Log("Errore PersonSelectedHandler ", ex, False, UIQueueDataItem.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Closes at once when no password is configured (Nothing or the literal "none"). Otherwise it
    ''' closes only after frmRichiestaPassword reports the correct password; a wrong or cancelled
    ''' entry leaves the form open.
    ''' </summary>
    Private Sub btnEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEsci.Click

        Dim frm As frmRichiestaPassword

        Try

            ' In debug builds the form drops TopMost, while the password dialog opened below is
            ' still TopMost.
            If IXVEBEX.ISIConstants.IsDebugCompiled() Then
                Me.TopMost = False
            End If

            'blocca il controllo
            If (TypeOf (sender) Is Button) Then CType(sender, Button).Enabled = False

            'verifica se richiede password
            If g.PresenzePassword Is Nothing OrElse g.PresenzePassword = "none" Then
                'scalvo form senza pwd
                Call ChiudiForm()
                Exit Sub
            End If

            'verifica ora se servono come PASSWORD 

            frm = New frmRichiestaPassword
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.Password = g.PresenzePassword
            frm.TopMost = True
            ' ShowDialog blocks until the dialog closes; PasswordCorretta is read only afterwards.
            frm.ShowDialog()
            If frm.PasswordCorretta Then
                'chiude form
                Call ChiudiForm()
            End If


        Catch ex As Exception
            Call ErrorLog.Log("Errore Uscita", ex)
        Finally
            'riabilita il controllo
            If (TypeOf (sender) Is Button) Then CType(sender, Button).Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Detection is stopped first and the form closed second; an exception from Close is logged
    ''' instead of propagated.
    ''' </summary>
    Private Sub ChiudiForm()
        Try
            'qui devo anche terminare le strisciate
            Call FermaRilevazione()
            Me.Close()
        Catch ex As Exception
            Call ErrorLog.Log("Errore ChiudiForm", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Disables the three timers, ends reception on every panel in pnlsDisponibili, then pumps
    ''' messages for about a second.
    ''' </summary>
    Private Sub FermaRilevazione()

        Dim i As Integer

        Try

            'stoppa i timer
            TimerAggiornaConteggioIngressi.Enabled = False
            TimerQueueLoop.Enabled = False
            TimerRiselezionatore.Enabled = False

            'mette in stop i LETTORI nei pannelli
            For i = 0 To pnlsDisponibili.Length - 1
                ' Each panel has its own Try, so a failing reader does not stop the remaining ones
                ' from being ended; its exception is discarded without logging.
                Try
                    Call pnlsDisponibili(i).FineRicezione()
                Catch ex As Exception

                End Try
            Next

            'DoEvents per non bloccarsi sulla gestione dei Timer
            For i = 0 To 20
                ' 21 passes (0 to 20) of DoEvents plus a 50 ms sleep give roughly 1.05 s in which
                ' already queued messages, such as pending timer ticks, get processed.
                Call Application.DoEvents()
                Thread.Sleep(50)
            Next
            Call Application.DoEvents()

        Catch ex As Exception
            Call ErrorLog.Log("Errore ChiudiForm", ex)
        End Try

    End Sub

#End Region


#Region "   ----- EVENTI configurazione TipiIngresso -----"

    ''' <summary>
    ''' Opens the entry-type editor for the enabled lessons, asking for the password first when one
    ''' is configured. A wrong or cancelled password exits before the editor opens, and the Finally
    ''' still re-enables the button.
    ''' </summary>
    Private Sub cmdModificaTipiIngresso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificaTipiIngresso.Click

        Dim frmRichiestaPwd As frmRichiestaPassword
        Dim frm As frmModificaTipologiaIngresso
        Try

            'blocca il controllo
            If (TypeOf (sender) Is Button) Then CType(sender, Button).Enabled = False

            'richiede la password se impostata
            If Not (g.PresenzePassword Is Nothing OrElse g.PresenzePassword = "none") Then

                frmRichiestaPwd = New frmRichiestaPassword
                frmRichiestaPwd.StartPosition = FormStartPosition.CenterScreen
                frmRichiestaPwd.Password = g.PresenzePassword
                frmRichiestaPwd.TopMost = True
                frmRichiestaPwd.ShowDialog()
                If Not frmRichiestaPwd.PasswordCorretta Then
                    Exit Sub
                End If

            End If

            ' The editor receives m_LezioniAbilitate while its SyncRoot is locked. If no lesson
            ' was ever added the array is Nothing, and the resulting exception is caught and
            ' logged.
            SyncLock Me.m_LezioniAbilitate.SyncRoot
                frm = New frmModificaTipologiaIngresso(Me.m_LezioniAbilitate)
            End SyncLock

            frm.TopMost = True
            frm.ShowDialog()

        Catch ex As Exception
            Call ErrorLog.Log("Errore Apertura form modifica tipo ingresso", ex)
        Finally
            'riabilita il controllo
            If (TypeOf (sender) Is Button) Then CType(sender, Button).Enabled = True
        End Try

    End Sub

#End Region

#Region "      -----  HANDLER   ------ "

    'gestisce la lettura di un tesserino di identificazione
    ' e accoda alla coda UIqueue
    Private Sub BadgeReadHandler(ByVal sender As pnlPorta, ByVal BadgeField As ISIBadge.BadgeFields)

        Dim UIQueueDataItem As UIQueueData
        Dim IDPersona As Integer
        Dim NomePersona As String
        Dim NomeImmagine As String

        Dim IDPersonaCfLetto As Integer
        Dim NomePersonaCfLetto As String
        Dim NomeImmagineCfLetto As String

        Dim PersFound As Boolean = False
        Dim PersFoundCfLetto As Boolean = False

        Try

            ' A fresh item is created for each read; it is filled and enqueued only on an error
            ' path.
            UIQueueDataItem = New UIQueueData

            'cerca il tesserino nel DB
            If Not BadgeField.CodiceFiscale.Trim = "" Then

                ' Or, not OrElse, evaluates both sides, so a failed lookup and a person not found
                ' both give the same "not found (CF)" panel update. The lookup receives the fiscal
                ' code, the surname and name, and the flag for a code read from the health card.
                If Not GetIDPersonaAndImageNameFromCF(BadgeField.CodiceFiscale, BadgeField.Cognome & " " & BadgeField.Nome, BadgeField.CodiceFiscaleLettoDaTesserinoSanitario, PersFoundCfLetto, IDPersonaCfLetto, NomePersonaCfLetto, NomeImmagineCfLetto) _
                    Or Not PersFoundCfLetto Then
                    UIQueueDataItem.flgAction = UIAction.uiUpdatePanel
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = BadgeField.Cognome & " " & BadgeField.Nome
                    UIQueueDataItem.pnlTitolo = "ERRORE: Anagrafica non trovata (CF)!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)

                    Exit Sub
                End If
            Else
                ' A blank or whitespace-only fiscal code means the badge cannot be identified, and
                ' no database lookup is made.
                UIQueueDataItem.flgAction = UIAction.uiUpdatePanel
                UIQueueDataItem.pnl = sender
                UIQueueDataItem.NomePersona = BadgeField.Cognome & " " & BadgeField.Nome
                UIQueueDataItem.pnlTitolo = "ERRORE: Tesserino non riconosciuto!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                UIQueue.Enqueue(UIQueueDataItem)

                Exit Sub
            End If

            Dim IscrizioneAvviata As Boolean = False

            If PersFound Then
                Call SalvaIdentificazionePersona(-1, IDPersona)
                IscrizioneAvviata = AvviaProceduraIscrizionePersona(sender, IDPersona, NomePersona, NomeImmagine)

            ElseIf PersFoundCfLetto Then
                'ripetta la ricerca con questo cf
                Call SalvaIdentificazionePersona(-1, IDPersonaCfLetto)
                ' Enrollment starts with the ID, name and image returned by the fiscal-code
                ' lookup.
                IscrizioneAvviata = AvviaProceduraIscrizionePersona(sender, IDPersonaCfLetto, NomePersonaCfLetto, NomeImmagineCfLetto)

            End If

            ' Also reached when neither branch above ran, so the read is reported as an enrollment
            ' error rather than dropped silently.
            If Not IscrizioneAvviata Then
                UIQueueDataItem.flgAction = UIAction.uiShowError
                UIQueueDataItem.pnl = sender
                UIQueueDataItem.NomePersona = BadgeField.Cognome & " " & BadgeField.Nome
                UIQueueDataItem.NomeImmagine = NomeImmagine
                UIQueueDataItem.pnlTitolo = "ERRORE nella procedura di iscrizione!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                Call UIQueue.Enqueue(UIQueueDataItem)
            End If

        Catch ex As Exception
            ' The decoded fields are added to the log entry when they are available.
            If Not IsNothing(BadgeField) Then
                Call ErrorLog.Log("Errore BadgeReadHandler ", ex, False, BadgeField.ToString)
            Else
                Call ErrorLog.Log("Errore BadgeReadHandler ", ex)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The portal registration ID from the barcode is resolved to person, edition and entry type.
    ''' Enrollment then starts for that specific edition. A failed lookup queues uiShowError; a
    ''' lookup that finds no match queues uiUpdatePanel. Both paths end the handler.
    ''' </summary>
    Private Sub BarcodeWebReadHandler(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)
        Dim UIQueueDataItem As UIQueueData
        Dim PersFound As Boolean
        Dim IDPersona As Integer
        Dim IDEdizione As Integer
        Dim tipoIngresso As enTipoPartecipante
        Dim NomePersona As String
        Dim NomeImmagine As String


        Try

            UIQueueDataItem = New UIQueueData
            'cerca il  barcode nel DB
            If Not GetDataBarcodePortale(BarcodeField.PortaleIDIscrizione, PersFound, IDPersona, tipoIngresso, IDEdizione, NomePersona, NomeImmagine) Then
                UIQueueDataItem.flgAction = UIAction.uiShowError
                UIQueueDataItem.pnl = sender
                UIQueueDataItem.NomePersona = NomePersona

                UIQueueDataItem.NomeImmagine = NomeImmagine
                UIQueueDataItem.pnlTitolo = "ERRORE decodifica BARCODE (web)!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                UIQueue.Enqueue(UIQueueDataItem)

                Exit Sub
            Else
                If Not PersFound Then
                    UIQueueDataItem.flgAction = UIAction.uiUpdatePanel
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE: Dati BARCODE-WEB non trovati!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)

                    Exit Sub
                End If
            End If

            ' Always True at this point, since the not-found case has already returned.
            If PersFound Then
                'prima di iniziare una nuova proceduta di iscrizione swalva id persona identificata
                Call SalvaIdentificazionePersona(-1, IDPersona)

                If Not AvviaProceduraIscrizionePersonaAdEdizione(sender, IDPersona, tipoIngresso, IDEdizione, NomePersona, NomeImmagine) Then
                    UIQueueDataItem.flgAction = UIAction.uiShowError
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE nella procedura di iscrizione!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            If Not IsNothing(BarcodeField) Then
                Call ErrorLog.Log("Errore BarcodeWebReadHandler ", ex, False, BarcodeField.ToString)
            Else
                Call ErrorLog.Log("Errore BarcodeWebReadHandler ", ex)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The barcode carries the person and edition IDs directly. The lookup only checks them and
    ''' supplies entry type, name and image, and enrollment uses those same barcode IDs.
    ''' </summary>
    Private Sub BarcodeAppzReadHandler(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)
        Dim UIQueueDataItem As UIQueueData
        Dim PersFound As Boolean
        Dim tipoIngresso As enTipoPartecipante
        Dim NomePersona As String
        Dim NomeImmagine As String

        Try

            UIQueueDataItem = New UIQueueData
            'cerca il  barcode nel DB
            If Not GetDataBarcodeApplicativo(BarcodeField.IDPersona, BarcodeField.IDEdizione, PersFound, tipoIngresso, NomePersona, NomeImmagine) Then
                UIQueueDataItem.flgAction = UIAction.uiShowError
                UIQueueDataItem.pnl = sender
                UIQueueDataItem.NomePersona = NomePersona
                UIQueueDataItem.NomeImmagine = NomeImmagine
                UIQueueDataItem.pnlTitolo = "ERRORE decodifica BARCODE-FPC!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                UIQueue.Enqueue(UIQueueDataItem)

                Exit Sub
            Else
                If Not PersFound Then
                    UIQueueDataItem.flgAction = UIAction.uiUpdatePanel
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE: Dati BARCODE-FPC non trovati!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)

                    Exit Sub
                End If
            End If

            If PersFound Then
                'prima di iniziare una nuova proceduta di iscrizione swalva id persona identificata
                Call SalvaIdentificazionePersona(-1, BarcodeField.IDPersona)

                If Not AvviaProceduraIscrizionePersonaAdEdizione(sender, BarcodeField.IDPersona, tipoIngresso, BarcodeField.IDEdizione, NomePersona, NomeImmagine) Then
                    UIQueueDataItem.flgAction = UIAction.uiShowError
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE nella procedura di iscrizione!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)

                    Exit Sub
                End If
            End If


        Catch ex As Exception
            If Not IsNothing(BarcodeField) Then
                Call ErrorLog.Log("Errore BarcodeAppzReadHandler ", ex, False, BarcodeField.ToString)
            Else
                Call ErrorLog.Log("Errore BarcodeAppzReadHandler ", ex)
            End If

        End Try

    End Sub

    'gestisce la lettura del barcode XML e accoda alla coda UIqueue
    Private Sub BarcodeXMLreadHandler(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)

        Dim UIQueueDataItem As UIQueueData
        Dim PersFound As Boolean
        Dim IDPersona As Integer
        Dim tipoIngresso As enTipoPartecipante
        Dim NomePersona As String
        Dim NomeImmagine As String

        Try

            ' The booking number and edition from the barcode resolve to the person and entry
            ' type. Enrollment targets the barcode's edition, not one returned by the lookup.
            UIQueueDataItem = New UIQueueData
            'cerca il  barcode nel DB
            If Not GetDataBarcodeXML(BarcodeField.NumPrenotazioneXML, BarcodeField.IDEdizione, PersFound, IDPersona, tipoIngresso, NomePersona, NomeImmagine) Then
                UIQueueDataItem.flgAction = UIAction.uiShowError
                UIQueueDataItem.pnl = sender
                UIQueueDataItem.NomePersona = NomePersona
                UIQueueDataItem.NomeImmagine = NomeImmagine
                UIQueueDataItem.pnlTitolo = "ERRORE decodifica BARCODE-XML!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                UIQueue.Enqueue(UIQueueDataItem)
                Exit Sub
            Else
                If Not PersFound Then
                    UIQueueDataItem.flgAction = UIAction.uiUpdatePanel
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE: Dati BARCODE-XML non trovati!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)
                    Exit Sub
                End If
            End If

            If PersFound Then

                Call SalvaIdentificazionePersona(-1, IDPersona)

                If Not AvviaProceduraIscrizionePersonaAdEdizione(sender, IDPersona, tipoIngresso, BarcodeField.IDEdizione, NomePersona, NomeImmagine) Then
                    UIQueueDataItem.flgAction = UIAction.uiShowError
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE nella procedura di iscrizione!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            If Not IsNothing(BarcodeField) Then
                Call ErrorLog.Log("Errore BarcodeXMLreadHandler ", ex, False, BarcodeField.ToString)
            Else
                Call ErrorLog.Log("Errore BarcodeXMLreadHandler ", ex)
            End If
        End Try

    End Sub

    'gestisce la lettura del codice EAN13 del tesserino e accoda alla coda UIqueue
    Private Sub BarcodeEAN13ReadHandler(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)

        Dim UIQueueDataItem As UIQueueData
        Dim PersFound As Boolean
        Dim IDPersona As Integer
        Dim NomePersona As String
        Dim NomeImmagine As String

        Try

            UIQueueDataItem = New UIQueueData

            'cerca il tesserino nel DB
            PersFound = False
            ' An empty card code or the value "-1" skips the lookup and leaves PersFound False, so
            ' the read goes straight to the not-found error.
            If BarcodeField.CodiceTessera <> "" And BarcodeField.CodiceTessera <> "-1" Then
                ' PersFound takes the function's return value, which decides the branch below.
                PersFound = GetIDPersonaAndImageNameFromCodiceTessera(BarcodeField.CodiceTessera, PersFound, IDPersona, NomePersona, NomeImmagine)
            End If
            If Not PersFound Then
                ' No person name is set on this error item, since no person was identified.
                UIQueueDataItem.flgAction = UIAction.uiShowError
                UIQueueDataItem.pnl = sender
                UIQueueDataItem.pnlTitolo = "ERRORE: Codice tesserino non trovato!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                UIQueue.Enqueue(UIQueueDataItem)
                Exit Sub
            End If


            If PersFound Then
                'prima di iniziare una nuova proceduta di iscrizione swalva id persona identificata
                Call SalvaIdentificazionePersona(-1, IDPersona)

                If Not AvviaProceduraIscrizionePersona(sender, IDPersona, NomePersona, NomeImmagine) Then
                    UIQueueDataItem.flgAction = UIAction.uiShowError
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE nella procedura di iscrizione!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            If Not IsNothing(BarcodeField) Then
                Call ErrorLog.Log("Errore BarcodeEAN13ReadHandler ", ex, False, BarcodeField.ToString)
            Else
                Call ErrorLog.Log("Errore BarcodeEAN13ReadHandler ", ex)
            End If
        End Try

    End Sub

    'gestisce la lettura del tesserino codice fiscale Tessera Sanitaria e accoda alla coda UIqueue
    Private Sub BarcodeTesserinoSanitarioReadHandler(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)

        Dim UIQueueDataItem As UIQueueData
        Dim PersFound As Boolean
        Dim IDPersona As Integer
        Dim NomePersona As String
        Dim NomeImmagine As String

        Try

            UIQueueDataItem = New UIQueueData

            'cerca il tesserino nel DB
            PersFound = False
            ' No name is passed to the lookup; only the fiscal code and the health-card flag come
            ' from this read. Or evaluates both conditions, so a failed lookup and a missing
            ' person lead to the same message.
            If Not GetIDPersonaAndImageNameFromCF(BarcodeField.CodiceFiscale, "", BarcodeField.CodiceFiscaleLettoDaTesserinoSanitario, PersFound, IDPersona, NomePersona, NomeImmagine) _
                    Or Not PersFound Then
                UIQueueDataItem.flgAction = UIAction.uiUpdatePanel
                UIQueueDataItem.pnl = sender
                ' The name stays empty because this read supplies none and the person was not
                ' found.
                UIQueueDataItem.NomePersona = ""
                UIQueueDataItem.pnlTitolo = "ERRORE: Anagrafica non trovata (CF)!"
                UIQueueDataItem.SetPresenzaNonRegistrata()
                UIQueueDataItem.LezioniAgibili = Nothing
                UIQueue.Enqueue(UIQueueDataItem)

                Exit Sub
            End If

            If PersFound Then
                'prima di iniziare una nuova proceduta di iscrizione swalva id persona identificata
                Call SalvaIdentificazionePersona(-1, IDPersona)

                If Not AvviaProceduraIscrizionePersona(sender, IDPersona, NomePersona, NomeImmagine) Then
                    UIQueueDataItem.flgAction = UIAction.uiShowError
                    UIQueueDataItem.pnl = sender
                    UIQueueDataItem.NomePersona = NomePersona
                    UIQueueDataItem.NomeImmagine = NomeImmagine
                    UIQueueDataItem.pnlTitolo = "ERRORE nella procedura di iscrizione!"
                    UIQueueDataItem.SetPresenzaNonRegistrata()
                    UIQueueDataItem.LezioniAgibili = Nothing
                    UIQueue.Enqueue(UIQueueDataItem)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            If Not IsNothing(BarcodeField) Then
                Call ErrorLog.Log("Errore BarcodeTesserinoSanitarioReadHandler ", ex, False, BarcodeField.ToString)
            Else
                Call ErrorLog.Log("Errore BarcodeTesserinoSanitarioReadHandler ", ex)
            End If
        End Try

    End Sub
#End Region

End Class


End Namespace
