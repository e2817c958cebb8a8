' Prepares a simplified attendance session before any scanning starts. At startup it reads the
' ports to skip from the options, lists the serial ports it finds, loads which lessons already
' have attendance or export records, and fills a lesson combo. When the user starts, it checks the
' lesson, the port count and the participant type, and warns if the lesson was already exported or
' recorded. It then builds a frmRilevatore with one active panel per checked port, stores it in
' frmRilev, sets action, closes itself and shows the panel.
Imports IXVEBEX
Imports IXVEBEX.ReallyCommonCommand
Imports ISIADOLibs.ISIOpzioni
Imports Infragistics.Win.UltraWinGrid

Namespace Presenze.Rilevazione

Public Class frmPreparaRilevazioneSemplice

    ''' <summary>
    ''' Distinct lesson IDs that already have rows in EdizionePresenze; used only for the "already
    ''' recorded" warning when starting.
    ''' </summary>
    Private dtLezRilevate As DataTable
    Private daLezRilevate As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Exported lessons with their export date; checked before dtLezRilevate, so an exported lesson
    ''' only ever gets the export warning.
    ''' </summary>
    Private dtLezEsportate As DataTable
    Private daLezEsportate As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Stays Nothing unless a session is started; then it holds the frmRilevatore that was shown.
    ''' </summary>
    Public frmRilev As System.Windows.Forms.Form = Nothing

    ''' <summary>
    ''' Stays none until the user leaves: ClosedByUser from the back button,
    ''' ClosedForInitRilevazione once a panel has been created.
    ''' </summary>
    Public action As frmPreparaRilevazioneBis.actionType = frmPreparaRilevazioneBis.actionType.none

    ''' <summary>
    ''' Port numbers to hide from the port list, kept as text tokens and compared with each port
    ''' number's string form.
    ''' </summary>
    Private arIgnoredCom As String()

    Public Sub New()
        'INIZIALIZZA I COMPONENTI GRAFICI
        InitializeComponent()
        ' Init needs the controls from InitializeComponent, because it fills clbCOM and
        ' cmbLezione.
        Init()
        'AGGIUNGI EVENTUALI ISTRUZIONI DI INIZIALIZZAZIONE DOPO LA CHIAMATA InitializeComponent() 
    End Sub
#Region "INIT"
    Private Sub Init()
        Try
            Dim com As String = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "IgnoredComList", "", False)
            ' Splits on single spaces into at most 70 parts, so "3 5" gives {"3","5"}; extra
            ' spaces make blank tokens that never equal a port number.
            arIgnoredCom = com.Split(" ".ToCharArray, 70)
            ' The port scan catches and logs its own errors, so a scan failure does not stop the
            ' lesson tables and combo from loading.
            Me.DoComPortScan()

            ' Schema loading comes before data loading for each table; both tables are then filled
            ' without a row filter and kept for the duration of the form.
            DataUtils.LoadSchema(Principale.PresenzeDbISIConn.getConnection, dtLezRilevate, daLezRilevate, _
                               "SELECT DISTINCT EdizionePresenze.IDLezione FROM EdizionePresenze", True)
            DataUtils.LoadSchema(Principale.PresenzeDbISIConn.getConnection, dtLezEsportate, daLezEsportate, _
                               "SELECT DISTINCT Z_LezioniEsportate.IDLezione, Z_LezioniEsportate.DataEsportazione FROM Z_LezioniEsportate", True)
            DataUtils.LoadData(dtLezRilevate, daLezRilevate, "", True)
            DataUtils.LoadData(dtLezEsportate, daLezEsportate, "", True)
            InitSimple()
        Catch ex As Exception
            ' A failure anywhere here is logged but the form still opens, possibly with an empty
            ' port list or lesson combo.
            ErrorLog.Log("Errore INIT frmPreparaRilevazioneBis", ex, False, "", True, True, False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the lesson combo from scratch; called at startup and each time the hidden-lessons
    ''' checkbox changes, so it must tolerate being run repeatedly.
    ''' </summary>
    Private Sub InitSimple()
        'OrarioInizio - OrarioFine
        Try
            ' Start and end times are stored as minutes since midnight: integer division by 60
            ' gives hours and Mod 60 gives minutes, so 545 becomes "09:05". The RIGHT JOIN keeps
            ' every lesson of an imported edition even when it has no export record.
            Dim selectCMDLez As String = _
                " SELECT Edizioni.IDEdizione, " & _
                "        Lezioni.IDLezione, " & _
                "        Lezioni.DataLezione, " & _
                "        Format([Lezioni].[OrarioInizio]\60,'00') & ':' & Format(([Lezioni].[OrarioInizio] Mod 60),'00') AS OraInizio, " & _
                "        Format([Lezioni].[OrarioFine]\60,'00') & ':' & Format(([Lezioni].[OrarioFine] Mod 60),'00') AS OraFine, " & _
                "        Edizioni.TitoloEdizione AS Titolo, " & _
                "        Edizioni.NumAnno AS Anno, " & _
                "        Edizioni.NumEdizione AS Edizione, " & _
                "        Edizioni.TipoEdizione AS Tipo, " & _
                "        Edizioni.flgGratuito AS Gratuito, " & _
                "        Edizioni.flgGestioneListaAttesa, " & _
                "        Format(Lezioni.DataLezione,'dd/mm/yyyy') AS DateLezioneStr, " & _
                "        Z_LezioniEsportate.IDEdizione Is Null AS LezioneEsportata " & _
                " FROM Z_LezioniEsportate RIGHT JOIN (Lezioni INNER JOIN " & _
                    " ( Edizioni INNER JOIN Z_EdizioniImportate ON Edizioni.IDEdizione = Z_EdizioniImportate.IDEdizione ) ON Lezioni.IDEdizione = Edizioni.IDEdizione)" & _
                " ON (Z_LezioniEsportate.IDLezione = Lezioni.IDLezione) AND (Z_LezioniEsportate.IDEdizione = Lezioni.IDEdizione) "
            ' With the box unchecked, only lessons dated today or later (or undated) that have no
            ' export record are listed.
            If Not chbMostraLezioniNascoste.Checked Then
                selectCMDLez &= " WHERE (Lezioni.DataLezione>=DateValue(Now())  OR Lezioni.DataLezione IS NULL )" & _
                    "  AND   Z_LezioniEsportate.IDEdizione Is Null   "
            End If

            Dim dt As DataTable = DataUtils.LoadDataTable(Principale.PresenzeDbISIConn.getConnection, selectCMDLez, Nothing, Nothing, Nothing)
            ' Computed column used as the display text, e.g. "dd/mm/yyyy (09:05 - 11:00) - Title".
            dt.Columns.Add("TitoloRiassuntivo", GetType(String), "DateLezioneStr + ' (' + OraInizio + ' - ' + OraFine + ') - ' + Titolo")
            ' Sorting OraInizio as text gives time order because hours and minutes are both
            ' zero-padded to two digits.
            dt.DefaultView.Sort = "DataLezione, OraInizio"
            ' The combo shows TitoloRiassuntivo, uses IDLezione as its value and hides the listed
            ' columns from the dropdown.
            ControlsUtils.SetupUltraComboFromDataTable(cmbLezione, dt, "TitoloRiassuntivo", "IDLezione", False, Nothing, "DataLezione, OraInizio", 8, 8, False, False, _
                              New String() {"IDEdizione", "IDLezione", "Anno", "Edizione", "LezioneEsportata", "DateLezioneStr", "TitoloRiassuntivo", "flgGestioneListaAttesa"})

            ' Setting -1 leaves no row selected unless some IDLezione equals -1, so each reload
            ' starts without a chosen lesson.
            cmbLezione.Value = -1
            cmbLezione.DisplayLayout.ScrollBounds = ScrollBounds.ScrollToLastItem
            ' Larger fonts, tall rows and multi-line title and type cells make the dropdown
            ' readable; the named columns must exist in the query above or these lines throw and
            ' are logged.
            cmbLezione.DisplayLayout.Bands(0).Override.RowAppearance.FontData.SizeInPoints = 10
            cmbLezione.DisplayLayout.Bands(0).Override.HeaderAppearance.FontData.SizeInPoints = 10
            cmbLezione.DisplayLayout.Bands(0).Override.MinRowHeight = 50
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("DataLezione").Header.Caption = "Lezione"
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("DataLezione").Width = 84
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("OraInizio").Header.Caption = "Inizio"
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("OraInizio").Width = 50
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("OraFine").Header.Caption = "Fine"
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("OraFine").Width = 50
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("Titolo").Width = 200
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("Titolo").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("Tipo").Width = 80
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("Tipo").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            cmbLezione.DisplayLayout.Bands(0).Columns.Item("Gratuito").Width = 60

        Catch ex As Exception
            Log(ex, False, "", True, True)
        End Try
    End Sub

#Region "COM"

    ''' <summary>
    ''' Matches on exact text, so a token "03" does not match port 3. If the list was never filled,
    ''' the exception is logged and the function falls through, returning False.
    ''' </summary>
    Protected Function IsPortaIgnorata(ByVal ComPort As Integer) As Boolean
        Try
            For i As Integer = 0 To arIgnoredCom.Length - 1
                Dim ignoredPortFormatted As String = arIgnoredCom(i)
                If ignoredPortFormatted = ComPort.ToString Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Log(ex, False, "", True, True)
        End Try
    End Function

    ''' <summary>
    ''' Lists every non-ignored port, checking the first four found and leaving later ones
    ''' unchecked. Ports 1,3,4,5,7,8 with 3 ignored give 1,4,5,7 checked and 8 unchecked.
    ''' </summary>
    Private Function DoComPortScan() As Boolean
        Dim lettori As Integer = 0
        Try
            clbCOM.Items.Clear()
            Dim comPort As List(Of Integer) = AbstractSerialPortReader.GetComPortsNumber

            For Each com As Integer In comPort
                If Not IsPortaIgnorata(com) Then
                    If lettori < 4 Then
                        clbCOM.Items.Add("COM " & com.ToString, True)
                    Else
                        clbCOM.Items.Add("COM " & com.ToString, False)
                    End If
                    ' Counts only listed ports, so ignored ones do not use up one of the four
                    ' pre-checked slots.
                    lettori += 1
                End If
            Next
            Return True
        Catch ex As Exception
            Log(ex, False, "", True, True)
            Return False
        End Try

    End Function
#End Region

    Protected Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        Try
            ' Disables the button while the form closes to block a second click; Finally
            ' re-enables it.
            If TypeOf sender Is Button Then DirectCast(sender, Button).Enabled = False
            Me.action = frmPreparaRilevazioneBis.actionType.ClosedByUser
            Me.Close()
        Catch ex As Exception
            ErrorLog.Log("Errore nell'a chiusura della maschera", ex, False, "", True, True, False)
        Finally
            If TypeOf sender Is Button Then DirectCast(sender, Button).Enabled = True
        End Try
    End Sub

    Private Sub chbMostraLezioniNascoste_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbMostraLezioniNascoste.CheckedChanged
        Try
            InitSimple()
        Catch ex As Exception
            Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adapts the participant choices to the selected lesson: free editions hide the paying option
    ''' and rename the other one, and the waiting-list option appears only when the edition manages
    ''' a waiting list.
    ''' </summary>
    Private Sub cmbLezione_ValueChanged(sender As Object, e As EventArgs) Handles cmbLezione.ValueChanged
        Try
            If Not cmbLezione.SelectedRow Is Nothing Then
                Dim datarow As DataRow = DirectCast(cmbLezione.SelectedRow.ListObject, DataRowView).Row
                If CBool(datarow("Gratuito")) Then
                    rbIscrittiPaganti.Visible = False
                    rbIscrittiNonPaganti.Text = "Iscritti"
                Else
                    rbIscrittiPaganti.Visible = True
                    rbIscrittiNonPaganti.Text = "Iscritti, anche SENZA conferma di pagamento"
                End If
                rbIscrittiElistaAttesa.Visible = CBool(datarow.Item("flgGestioneListaAttesa"))
                ' Grid height follows the flow panel, whose content changes as the radio buttons
                ' are shown or hidden.
                ugIscrittiAmmessi.Height = flowPanel.Height + 40
            End If
        Catch ex As Exception
            Log(ex, False, "", True, True)
        End Try
    End Sub

    Private Sub btnAvviaRilevazioneSemplificata_Click(sender As Object, e As EventArgs) Handles btnAvviaRilevazioneSemplificata.Click
        Try
            ' The form stays disabled while the session is built; Finally re-enables it and
            ' restores the cursor even after an early Exit Sub.
            Me.Enabled = False
            'controllo sui parametri
            If cmbLezione.SelectedRow Is Nothing OrElse IsDBNull(cmbLezione.SelectedRow.Cells("IDEdizione").Value) _
                OrElse IsDBNull(cmbLezione.SelectedRow.Cells("IDLezione").Value) _
                OrElse Not IsNumeric(cmbLezione.SelectedRow.Cells("IDEdizione").Value) _
                OrElse Not IsNumeric(cmbLezione.SelectedRow.Cells("IDLezione").Value) Then
                MsgBox("Selezionare la lezione!", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' At most four ports may be used, matching the four the scan pre-checks; zero is
            ' allowed and only produces an information message.
            If clbCOM.CheckedItems.Count > 4 Then
                MsgBox("Sono Selezionate troppe porte COM." & vbNewLine & _
                    "Per procedere è necessario selezionarne 4 (o meno) porte COM.", MsgBoxStyle.Exclamation)
                Exit Sub
            ElseIf clbCOM.CheckedItems.Count = 0 Then
                MsgBox("Nessun lettore esterno configurato, sarà attiva solo la rilevazione manuale", MsgBoxStyle.Information)
            End If
            Dim idEdizione As Integer = CInt(cmbLezione.SelectedRow.Cells("IDEdizione").Value)
            Dim idLezione As Integer = CInt(cmbLezione.SelectedRow.Cells("IDLezione").Value)

            ' Export takes precedence over recording. In both prompts DefaultButton2 makes No the
            ' default, so pressing Enter cancels.
            If dtLezEsportate.Select("IDLezione = " & idLezione).Length > 0 Then
                If MsgBoxResult.No = MsgBox("ATTENZIONE!" & vbNewLine & _
                                            "La lezione selezionata è già stata ESPORTATA!" & vbNewLine & vbNewLine & _
                                            "Procedere comunque alla rilevazione delle presenze?", _
                                            MsgBoxStyle.Exclamation Or vbCritical Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, _
                                            "AVVISO: Lezione già ESPORTATA!") Then
                    Exit Sub
                End If
            ElseIf dtLezRilevate.Select("IDLezione = " & idLezione).Length > 0 Then
                If MsgBoxResult.No = MsgBox("ATTENZIONE!" & vbNewLine & _
                                          "La lezione selezionata è già stata RILEVATA!" & vbNewLine & vbNewLine & _
                                          "Procedere comunque alla rilevazione delle presenze?", _
                                          MsgBoxStyle.Exclamation Or vbCritical Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, _
                                          "AVVISO: Lezione già RILEVATA!") Then
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.WaitCursor

            Dim pannello As Rilevazione.frmRilevatore = New Rilevazione.frmRilevatore

            ' Panel slots are filled in checked-item order; the digit filter turns "COM 7" into 7.
            For i As Integer = 0 To clbCOM.CheckedItems.Count - 1
                Dim comDestra As Integer = CInt(IXVEBEX.ISIVarie.StringFilter(clbCOM.CheckedItems(i).ToString, IXVEBEX.ISIVarie.FilterType.Numbers, ""))
                pannello.PannelliAttivi(i) = True
                pannello.PannelliCOMport(i) = comDestra
            Next

            ' A radio button counts only when it is visible, so a choice left checked but hidden
            ' for the current lesson is ignored. If nothing valid is chosen, the unused panel is
            ' disposed.
            Dim partType As frmRilevatore.enTipoPartecipante
            If rbIscrittiPaganti.Visible AndAlso rbIscrittiPaganti.Checked Then       'solo iscritti che hanno confermato e pagato
                partType = frmRilevatore.enTipoPartecipante.Partecipante_Pagante
            ElseIf rbIscrittiNonPaganti.Visible AndAlso rbIscrittiNonPaganti.Checked Then    'iscritti anche senza conferma di pagamento
                partType = frmRilevatore.enTipoPartecipante.Partecipante_NON_Pagante
            ElseIf rbIscrittiElistaAttesa.Visible AndAlso rbIscrittiElistaAttesa.Checked Then 'tutti gli iscrittia all'evento e le persone in lista d'attesa
                partType = frmRilevatore.enTipoPartecipante.In_ListaDattesa
            ElseIf rbTutti.Visible AndAlso rbTutti.Checked Then 'tutti 
                partType = frmRilevatore.enTipoPartecipante.Non_Iscritto
            Else
                MsgBox("Selezionare la tipologia di partecipanti ammessi alla lezione.", MsgBoxStyle.Information)
                pannello.Dispose()
                Exit Sub
            End If
            pannello.LezioneAbilitataAdd(idEdizione, idLezione, partType)
            ' Fixed tolerance of 12 * 60 = 720, set before the enrolled participants are loaded.
            pannello.TolleranzaRilevazionePresenze = 12 * 60
            pannello.LezioniAbilitateLoadIscritti()
            Dim use800x600 As Boolean
            Dim useFullscreen As Boolean
            ' If an option cannot be read or converted, the error is logged and both flags stay
            ' False.
            Try
                use800x600 = CBool(GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "use800x600", "false", False))
                useFullscreen = CBool(GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useFullScreen", "false", False))
            Catch ex As Exception
                ErrorLog.Log("Caricamento Opzioni", ex, False, "", True, True, False)
            End Try
            If use800x600 Then pannello.Set800x600Layout()
            pannello.SetFullscreenMode(useFullscreen)

            ' action and frmRilev are set before Close, so both are already in place when the form
            ' closes.
            Me.action = frmPreparaRilevazioneBis.actionType.ClosedForInitRilevazione

            Me.frmRilev = pannello
            Me.Enabled = True                           ' Mono ignores the close of a disabled form
            Me.Close()

            ' Debug builds always get a normal, non-topmost window, overriding the fullscreen
            ' option.
            If IXVEBEX.ISIConstants.IsDebugCompiled() Then
                pannello.SetFullscreenMode(False)
                pannello.TopMost = False
            End If
            pannello.Show()

        Catch ex As Exception
            Log(ex, False, "", True, True)
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub pbLezione_Click(sender As Object, e As EventArgs) Handles pbLezione.Click
        Try
            ' Clicking the picture runs the same combo action as clicking the label below.
            cmbLezione.PerformAction(CType(1, UltraComboAction))
        Catch ex As Exception
            Log(ex, False, "", True, True)
        End Try
    End Sub

    Private Sub UltraLabel1_Click(sender As Object, e As EventArgs) Handles UltraLabel1.Click
        Try
            cmbLezione.PerformAction(CType(1, UltraComboAction))
        Catch ex As Exception
            Log(ex, False, "", True, True)
        End Try
    End Sub
End Class

End Namespace
