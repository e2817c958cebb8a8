' Copies "extra" attendance records into a chosen lesson. The form reads the extra records through
' the connection passed to its constructor, and shows them in the ugPres grid. It reads the lesson
' list through Principale.PresenzeDbISIConn into the cmbLezione combo. On confirmation, every grid
' row still visible after the user's filters is inserted into EdizionePresenze for the selected
' lesson, optionally after that lesson's existing records are deleted. Both lists are then
' reloaded, and the grid can also be exported to Excel.
Imports IXVEBEX
Imports IXVEBEX.DataUtils
Imports IXVEBEX.ControlsUtils
Imports IXVEBEX.SQLUtils
Imports IXVEBEX.FileUtils
Imports Infragistics.Win


Public Class frmTrasferisciPresenzeExtra

    ''' <summary>
    ''' Set once in Init and used by InitPresenze and by the delete and insert statements in
    ''' ConfermaLezione_Click; the lesson list does not use it.
    ''' </summary>
    Private LocalDbConn As OleDb.OleDbConnection


    Public Sub New(ByVal LocalDbConnection As OleDb.OleDbConnection)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Init(LocalDbConnection)

    End Sub 'New

    Private Sub Init(ByVal LocalDbConnection As OleDb.OleDbConnection)

        LocalDbConn = LocalDbConnection
        ' Runs only after LocalDbConn is assigned, because InitPresenze queries through it.
        InitPresenze()
        InitElencoLezioni()

    End Sub ' Init

    Private Sub InitPresenze()
        Try

            ' The LEFT JOIN keeps extra records whose IDPersona has no match in Persone, leaving
            ' their name columns null. OraPresenza keeps the full date-time, while DateValue gives
            ' DataPresenza with the time part removed.
            Dim strSQL As String = _
                    " SELECT EdizionePresenzeExtra.IDEdizionePresenze, Persone.Cognome, Persone.Nome, Persone.CodiceFiscale, EdizionePresenzeExtra.Data AS OraPresenza, DateValue(EdizionePresenzeExtra.Data) AS DataPresenza " & _
                    " FROM EdizionePresenzeExtra LEFT JOIN Persone ON EdizionePresenzeExtra.IDPersona = Persone.IDPersona "

            Dim dt As DataTable = DataUtils.LoadDataTable(LocalDbConn, strSQL)
            ' Rebinding replaces the whole grid content, so a reload after copying shows the
            ' table's current state.
            ugPres.DataSource = dt
        Catch ex As Exception

            ' If loading fails the error is only logged, and the grid keeps whatever it showed
            ' before.
            ReallyCommonCommand.Log(ex)

        End Try
    End Sub ' InitPresenze

    Private Sub InitElencoLezioni()
        Try


            ' OrarioInizio and OrarioFine hold minutes from midnight: for 570, 570 \ 60 = 9 and
            ' 570 Mod 60 = 30, giving "09:30". The inner joins keep only lessons whose edition is
            ' in Z_EdizioniImportate. LezioneEsportata is true when the right join found no
            ' Z_LezioniEsportate row for the lesson. Strisciate counts the lesson's
            ' EdizionePresenze rows and is null when it has none.
            Dim strSQL As String = _
                   " SELECT Edizioni.IDEdizione" & _
                   "     , Lezioni.IDLezione" & _
                   "     , Lezioni.DataLezione" & _
                   "     , Format([Lezioni].[OrarioInizio] \60, '00') & ':' & Format(([Lezioni].[OrarioInizio] Mod 60), '00') AS OraInizio" & _
                   "     , Format([Lezioni].[OrarioFine] \60, '00') & ':' & Format(([Lezioni].[OrarioFine] Mod 60), '00') AS OraFine" & _
                   "     , Edizioni.TitoloEdizione AS Titolo" & _
                   "     , Edizioni.NumAnno AS Anno" & _
                   "     , Edizioni.NumEdizione AS Edizione" & _
                   "     , Edizioni.TipoEdizione AS Tipo" & _
                   "     , Edizioni.flgGratuito AS Gratuito" & _
                   "     , Edizioni.flgGestioneListaAttesa" & _
                   "     , Format(Lezioni.DataLezione, 'dd/mm/yyyy') AS DateLezioneStr" & _
                   "     , Z_LezioniEsportate.IDEdizione IS NULL AS LezioneEsportata" & _
                   "     , qqqqq.ConteggioDiIDPersona AS Strisciate " & _
                   " FROM (" & _
                   "     Z_LezioniEsportate RIGHT JOIN (" & _
                   "        Lezioni INNER JOIN (" & _
                   "           Edizioni INNER JOIN Z_EdizioniImportate ON Edizioni.IDEdizione = Z_EdizioniImportate.IDEdizione" & _
                   "           ) ON Lezioni.IDEdizione = Edizioni.IDEdizione" & _
                   "        ) ON (Z_LezioniEsportate.IDEdizione = Lezioni.IDEdizione) AND (Z_LezioniEsportate.IDLezione = Lezioni.IDLezione)" & _
                   "     ) " & _
                   " LEFT JOIN (" & _
                   "     SELECT EdizionePresenze.IDLezione" & _
                   "        , Count(EdizionePresenze.IDPersona) AS ConteggioDiIDPersona" & _
                   "     FROM EdizionePresenze" & _
                   "     GROUP BY EdizionePresenze.IDLezione" & _
                   "     ) AS qqqqq ON Lezioni.IDLezione = qqqqq.IDLezione "


            ' Reads through Principale.PresenzeDbISIConn rather than LocalDbConn, so the lessons
            ' come from that connection's database.
            Dim dt As DataTable = DataUtils.LoadDataTable(Principale.PresenzeDbISIConn.getConnection, strSQL)

            ' A computed expression column, for example "dd/mm/yyyy (09:30 - 11:00) - Titolo",
            ' built by the DataTable from the other columns.
            dt.Columns.Add("TitoloRiassuntivo", GetType(String), "DateLezioneStr + ' (' + OraInizio + ' - ' + OraFine + ') - ' + Titolo")
            ' Newest lessons come first. OraInizio is zero-padded "HH:MM" text, so sorting it as a
            ' string still gives time order within one day.
            dt.DefaultView.Sort = "DataLezione DESC, OraInizio"

            ControlsUtils.SetupUltraComboFromDataTable(cmbLezione, dt, "TitoloRiassuntivo", "IDLezione" _
                        , False, Nothing, "DataLezione, OraInizio", 8, 8, False, False _
                        , New String() {"IDEdizione", "IDLezione", "Anno", "Edizione", "LezioneEsportata", "DateLezioneStr", "TitoloRiassuntivo", "flgGestioneListaAttesa"})

            ' Unless some lesson has ID -1, no row starts selected, so the user must pick one
            ' before ConfermaLezione_Click accepts it.
            cmbLezione.Value = -1

            cmbLezione.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            cmbLezione.DisplayLayout.Bands(0).Override.RowAppearance.FontData.SizeInPoints = 10
            cmbLezione.DisplayLayout.Bands(0).Override.HeaderAppearance.FontData.SizeInPoints = 10
            ' The tall minimum row height gives room for the multi-line Titolo and Tipo cells set
            ' below.
            cmbLezione.DisplayLayout.Bands(0).Override.MinRowHeight = 50

            cmbLezione.DisplayLayout.Bands(0).Columns("DataLezione").Header.Caption = "Lezione"
            cmbLezione.DisplayLayout.Bands(0).Columns("DataLezione").Width = 84
            cmbLezione.DisplayLayout.Bands(0).Columns("OraInizio").Header.Caption = "Inizio"
            cmbLezione.DisplayLayout.Bands(0).Columns("OraInizio").Width = 50
            cmbLezione.DisplayLayout.Bands(0).Columns("OraFine").Header.Caption = "Fine"
            cmbLezione.DisplayLayout.Bands(0).Columns("OraFine").Width = 50
            cmbLezione.DisplayLayout.Bands(0).Columns("Titolo").Width = 200
            cmbLezione.DisplayLayout.Bands(0).Columns("Titolo").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            cmbLezione.DisplayLayout.Bands(0).Columns("Tipo").Width = 80
            cmbLezione.DisplayLayout.Bands(0).Columns("Tipo").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            cmbLezione.DisplayLayout.Bands(0).Columns("Gratuito").Width = 60

        Catch ex As Exception

            ReallyCommonCommand.Log(ex)

        End Try
    End Sub ' InitElencoLezioni

    ''' <summary>
    ''' Besides styling, this enables row filtering that hides filtered-out rows.
    ''' ConfermaLezione_Click copies only the visible rows, so these filters decide what gets
    ''' copied.
    ''' </summary>
    Private Sub ugPres_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugPres.InitializeLayout
        Try


            ' imposto l'appearance per l'intestazione di livello 1
            e.Layout.CaptionAppearance.BackColor = Color.FromArgb(140, 255, 140)
            e.Layout.CaptionAppearance.ForeColor = Color.FromArgb(15, 60, 15)
            e.Layout.CaptionAppearance.FontData.Name = "Arial"
            e.Layout.CaptionAppearance.FontData.Bold = DefaultableBoolean.True
            e.Layout.CaptionAppearance.FontData.Italic = DefaultableBoolean.False
            e.Layout.CaptionAppearance.FontData.SizeInPoints = 15

            'intestazioni di colonna
            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 9

            'righe (celle)
            e.Layout.Override.RowAppearance.FontData.Name = "Arial"
            e.Layout.Override.RowAppearance.FontData.SizeInPoints = 10

            e.Layout.Override.RowAppearance.BorderColor = Color.FromArgb(150, 150, 150)

            'ridimensionamento colonne da parte dell'utente
            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

            'scroll a livello di pixel
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate

            ' abilito il filtro per riga
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True

            ' imposto il filtro per mostrare le sole righe rispondenti ai criteri 
            e.Layout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.HideFilteredOutRows

            'setto il filtro riga visibile di defa
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand

            'si rende un campo ordinabile premendo la relativa intestazione
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            Dim ug As Infragistics.Win.UltraWinGrid.UltraGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
            ' Rows are fixed at 28 points and cannot be resized by the user.
            ug.DisplayLayout.Override.MinRowHeight = 28
            ug.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed


            ug.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            ' Shows only the time part of OraPresenza, since the date is already in DataPresenza.
            ug.DisplayLayout.Bands(0).Columns("OraPresenza").Format = "HH:mm.ss"

            ' Every column is disabled, so the grid is read-only; filtering and header sorting
            ' still work.
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ug.DisplayLayout.Bands(0).Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            Next

        Catch ex As Exception

            ErrorLog.Log("Errore GridLayout ", ex)

        End Try
    End Sub 'ugPres_InitializeLayout


    Private Sub Esci_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Me.Close()

        Catch ex As Exception
            ErrorLog.Log("Errore Esci_Click ", ex)

        End Try
    End Sub ' Esci_Click

    ''' <summary>
    ''' The Static flag keeps its value across calls, so the form moves to the top-left corner only
    ''' on its first activation. Later activations leave it where the user put it.
    ''' </summary>
    Private Sub frmSceltaLezione_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        Static FirstTime As Boolean = True
        Try
            If FirstTime Then
                Me.Left = 0
                Me.Top = 0

                FirstTime = False
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore InitDataBinding ", ex)
        End Try
    End Sub ' frmSceltaLezione_Activated

    Private Sub ConfermaLezione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfermaLezione.Click

        Try
            ' Rejects the action when no lesson is selected or its IDEdizione or IDLezione is null
            ' or not numeric.
            If cmbLezione.SelectedRow Is Nothing _
                OrElse IsDBNull(cmbLezione.SelectedRow.Cells("IDEdizione").Value) _
                OrElse IsDBNull(cmbLezione.SelectedRow.Cells("IDLezione").Value) _
                OrElse Not IsNumeric(cmbLezione.SelectedRow.Cells("IDEdizione").Value) _
                OrElse Not IsNumeric(cmbLezione.SelectedRow.Cells("IDLezione").Value) Then

                MsgBox("Selezionare la lezione in cui copiare le presenze!", vbInformation)

                Exit Sub

            End If

            ' The default button is No, so pressing Enter cancels.
            If MsgBox("Copiare le presenze visualizzate nella lezione selezionata?", vbQuestion + vbYesNo + vbDefaultButton2) <> vbYes Then
                Exit Sub

            End If

            Dim OkGo As Boolean
            ' More than 400 visible rows asks for a second confirmation. At 400 or fewer, the copy
            ' goes ahead after the first prompt.
            If ugPres.Rows.VisibleRowCount > 400 Then
                OkGo = MsgBox("ATTENZIONE, VERRANNO COPIATE " & ugPres.Rows.VisibleRowCount & " PRESENZE nella lezione selezionata, Procedere?", vbQuestion + vbYesNo + vbDefaultButton2) = vbYes
            Else
                OkGo = True
            End If

            If OkGo Then

                ' The cell value is converted implicitly to Integer; the checks above have already
                ' ensured it is numeric.
                Dim IDLezione As Integer = cmbLezione.SelectedRow.Cells("IDLezione").Value

                ' With the box ticked, every existing attendance of the lesson is deleted before
                ' copying. This works through LocalDbConn, not the connection the lesson list came
                ' from.
                If chbSvuotaLezione.Checked Then
                    ExecSqlCommand("DELETE FROM EdizionePresenze " & _
                                   " WHERE " & _
                                   " IDLezione = " & IDLezione, LocalDbConn)
                End If

                Dim ImporCount As Integer = 0
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ugPres.Rows

                    ' Rows hidden by the grid filter have a negative VisibleIndex and are skipped.
                    ' Only what the user currently sees is copied.
                    If row.VisibleIndex >= 0 Then
                        Dim IDEdizioniPresenze As Integer = row.Cells("IDEdizionePresenze").Value
                        ' Copies IDPersona, Ora and Data from the single extra record, with the
                        ' lesson ID inserted as a constant. The source row in
                        ' EdizionePresenzeExtra stays, so confirming again inserts duplicates.
                        Dim Sql As String = _
                                " INSERT INTO EdizionePresenze (IDPersona, IDLezione, Ora, Data) " & _
                                "     SELECT IDPersona, " & IDLezione & ", Ora, Data " & _
                                "     FROM EdizionePresenzeExtra " & _
                                "     WHERE " & _
                                " IDEdizionePresenze = " & IDEdizioniPresenze

                        ExecSqlCommand(Sql, LocalDbConn)
                        ' The counter advances only after ExecSqlCommand returns. If a statement
                        ' throws, the loop stops and the catch below logs it. Rows inserted before
                        ' the failure stay, and the summary message is not shown.
                        ImporCount += 1 ' così so quante ne ho copiate, anche se va a buon fine la query
                    End If

                Next

                MsgBox("Sono state copiate " & ImporCount & " presenze!", vbInformation)

                ' Reloading both lists refreshes the grid and updates the Strisciate counts in the
                ' combo.
                Call InitPresenze()

                Call InitElencoLezioni()

            End If


        Catch ex As Exception
            ReallyCommonCommand.Log(ex)

        End Try
    End Sub

    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        Try
            ' Exports the grid contents to an .xls file chosen by the user in a save dialog titled
            ' by the prompt text passed here.
            Dim ee As New IXVEBEX.ExcelExporter(ugPres, "Dati Esportati", True, True, True, True, "Esportazione Dati - Indicare il nome del file da salvare", "Microsoft Excel (*.xls)|*.xls", "xls", "", "")
            ' lancio l'esportazione
            ee.ExportToExcelUltraGrid()
        Catch ex As Exception
            ' Export errors are logged here instead of reaching the caller.
            ErrorLog.Log(ex, , , True, True)
        End Try
    End Sub


End Class
