' Prepares an attendance-recording session. The user builds a list of lessons in a grid, picks up
' to four serial ports, sets the tolerances, and then starts an frmRilevatore configured from
' those choices. The lesson list lives in dt, whose flag columns GiaRilevata, GiaEsportata and
' DataSvolgimentoPrevistaPerOggi are recomputed from two lookup tables and the "ignore date"
' checkbox; those flags drive the row colours and the warnings. The list and settings are kept as
' a SOAP-serialized, Base64 ConfigContainer in the options store, saved on every exit path and
' restored in Init after its XML passes a type check. On close, action and frmRilev tell the
' caller whether a recording form was created.
Option Explicit On

Imports IXVEBEX
Imports IXVEBEX.ISIPrintEtichetteDiretta
Imports ISIADOLibs.ISIOpzioni
Imports RilevazionePresenze.RilevazionePresenze

Namespace Presenze.Rilevazione
Public Class frmPreparaRilevazioneBis

#Region "Structure"
    ''' <summary>
    ''' Unit written by SaveConfig and read by RestoreConfig. It must stay Serializable for
    ''' SoapFormatter. TabellaLezioni holds dt itself, so the saved data carries every column,
    ''' including the computed flags, which RestoreConfig recomputes.
    ''' </summary>
    <Serializable()> Public Structure ConfigContainer
        Public TolleranzaAperturaChiusura As Integer
        Public TolleranzaCalcoloCrediti As Integer
        Public IgnoraDataLezione As Boolean
        Public TabellaLezioni As DataTable
    End Structure
#End Region

#Region "Enum"

    ''' <summary>
    ''' Read by the caller after the form closes. It stays none unless the form is closed through
    ''' cmdAvanti or cmdIndietro.
    ''' </summary>
    Enum actionType
        none
        ClosedByUser
        ClosedForInitRilevazione
    End Enum
#End Region

#Region "Dichiarazioni"
    ''' <summary>
    ''' Lesson list bound to uGrid. Init builds its columns, but RestoreConfig may replace it with
    ''' the deserialized table, so no other reference to the old instance should be kept.
    ''' </summary>
    Private dt As DataTable

    ''' <summary>
    ''' Distinct IDLezione values that have rows in EdizionePresenze. Loaded once in Init and not
    ''' refreshed while the form is open.
    ''' </summary>
    Private dtLezRilevate As DataTable
    Private daLezRilevate As System.Data.OleDb.OleDbDataAdapter

    ''' <summary>
    ''' IDLezione and DataEsportazione pairs from Z_LezioniEsportate. DISTINCT is over the pair, so
    ''' a lesson exported on two dates appears twice, and only the first match is used for the
    ''' displayed date.
    ''' </summary>
    Private dtLezEsportate As DataTable
    Private daLezEsportate As System.Data.OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Set only by cmdAvanti to the frmRilevatore it created; stays Nothing on every other path.
    ''' </summary>
    Public frmRilev As Form = Nothing

    Public action As actionType = actionType.none

    ''' <summary>
    ''' Three option-set editors built in uGrid_InitializeLayout and assigned per row in
    ''' uGrid_InitializeRow according to TipoEvento. Each instance is shared by all rows of that
    ''' event type.
    ''' </summary>
    Private editorChekListEventoGratuito As Infragistics.Win.EmbeddableEditorBase = Nothing
    Private editorChekListEventoPagamentoPIscrizioni As Infragistics.Win.EmbeddableEditorBase = Nothing
    Private editorChekListEventoPagamentoPPagamento As Infragistics.Win.EmbeddableEditorBase = Nothing

    ''' <summary>
    ''' Space-separated tokens from the IgnoredComList option, compared as text with port numbers by
    ''' IsPortaIgnorata.
    ''' </summary>
    Private arIgnoredCom() As String

#End Region

#Region "Init"

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere qualsiasi inizializzazione successiva alla chiamata InitializeComponent().
        Init()
    End Sub

    ''' <summary>
    ''' Order matters here. The ignored-port list is read before the port scan. The columns are
    ''' built before RestoreConfig, which may replace dt. The lookup tables are filled before the
    ''' flags are computed. Past lessons are purged before binding, so the grid sees the final rows.
    ''' </summary>
    Private Sub Init()
        Try
            Dim IgnoredCom As String

            IgnoredCom = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "IgnoredComList", "", False)
            ' The count 70 caps the result at 70 parts, with the last part holding any remainder.
            ' For example, "5 7" gives {"5","7"}. An empty option gives one empty token, which
            ' never equals a port number's text.
            arIgnoredCom = IgnoredCom.Split(" ".ToCharArray, 70)

            DoComPortScan()

            '+++TABELLA LEZIONI
            dt = New DataTable
            Dim col As DataColumn
            col = New DataColumn()
            col.ColumnName = "TipoIngressoAmmesso"
            col.DataType = System.Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)
            col = New DataColumn()
            col.ColumnName = "Descrizione"
            col.DataType = System.Type.GetType("System.String", False, True)
            col.DefaultValue = ""
            dt.Columns.Add(col)
            col = New DataColumn()
            col.ColumnName = "IDEdizione"
            col.DataType = System.Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)
            col = New DataColumn()
            col.ColumnName = "IDLezione"
            col.DataType = System.Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)
            col = New DataColumn()
            col.ColumnName = "GiaRilevata"
            col.DataType = System.Type.GetType("System.Boolean", False, True)
            col.DefaultValue = False
            dt.Columns.Add(col)

            col = New DataColumn()
            col.ColumnName = "GiaEsportata"
            col.DataType = System.Type.GetType("System.Boolean", False, True)
            col.DefaultValue = False
            dt.Columns.Add(col)

            col = New DataColumn()
            col.ColumnName = "DataEsportata"
            col.DataType = System.Type.GetType("System.String", False, True)
            col.DefaultValue = ""
            dt.Columns.Add(col)

            col = New DataColumn()
            col.ColumnName = "DataSvolgimento"
            col.DataType = System.Type.GetType("System.DateTime", False, True)
            ' DataSvolgimento has no default date; btnAddLezione always fills it. The "today"
            ' checks call CDate on it, so a row left without a date would make them throw.
            col.DefaultValue = DBNull.Value
            dt.Columns.Add(col)

            col = New DataColumn()
            col.ColumnName = "DataSvolgimentoPrevistaPerOggi"
            col.DataType = System.Type.GetType("System.Boolean", False, True)
            col.DefaultValue = False
            dt.Columns.Add(col)

            col = New DataColumn()
            col.ColumnName = "TipoEvento"
            col.DataType = System.Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)


            ' DISTINCT makes each recorded lesson appear once, so Select on IDLezione finds at
            ' most one row in dtLezRilevate.
            DataUtils.LoadSchema(Principale.PresenzeDbISIConn.getConnection, dtLezRilevate, daLezRilevate, _
                                            "SELECT DISTINCT EdizionePresenze.IDLezione " + _
                                            "FROM EdizionePresenze", True)

            DataUtils.LoadSchema(Principale.PresenzeDbISIConn.getConnection, dtLezEsportate, daLezEsportate, _
                                            "SELECT DISTINCT Z_LezioniEsportate.IDLezione, Z_LezioniEsportate.DataEsportazione " + _
                                            "FROM Z_LezioniEsportate", True)

            DataUtils.LoadData(dtLezRilevate, daLezRilevate, "", True)
            DataUtils.LoadData(dtLezEsportate, daLezEsportate, "", True)

            ' Default opening/closing tolerance from the SecondiAP option, "30" if it is absent.
            ' RestoreConfig overwrites it when a non-empty saved list exists.
            NupBigTolleranzaRilevazione.ValoreNumerico = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "SecondiAP", "30", False)

            RestoreConfig()

            UpdateColumnGiaRilevatoGiaEsportato()

            '+++ RIMOZIONE AUTOMATICA DELLE LEZIONI GIA' TRASCORSE
            'NOTA!!!
            'le 'DatadiSvolgimento previsto' è impostata ALLE 00:00,
            'QUINDI
            'NON è possibile utilizzare l'ora corrente per attuare il filtro

            Try
                ' Runs only when lesson dates are honoured. It drops rows whose lesson day is
                ' before today and that already have attendance. For example, a lesson dated
                ' yesterday and already recorded is removed, while one dated yesterday but never
                ' recorded stays and shows grey. Both dates are cut to the day, as the comment
                ' above requires.
                If cbIgnoraDataLezione.Checked = False Then
                    Dim AlDeletes As New ArrayList

                    Dim LezData As Date
                    Dim DataDiOggi As Date

                    Dim r As DataRow
                    ' Rows are collected first and removed afterwards, because removing rows while
                    ' enumerating dt.Rows would break the For Each.
                    For Each r In dt.Rows
                        LezData = r("DataSvolgimento")
                        LezData = DateSerial(LezData.Year, LezData.Month, LezData.Day)
                        DataDiOggi = DateSerial(Now.Year, Now.Month, Now.Day)
                        If LezData < DataDiOggi And CBool(r("GiaRilevata")) = True Then
                            AlDeletes.Add(r)
                        End If
                    Next

                    Dim rDel As DataRow
                    For Each rDel In AlDeletes
                        dt.Rows.Remove(rDel)
                    Next
                    ' Marks the remaining rows as Unchanged after the removals.
                    dt.AcceptChanges()
                End If
            Catch ex As Exception
                ErrorLog.Log("Errore nella rimozione automatica delle lezioni già trascorse", ex, False, "", True, True, False)
            End Try


            ' Binding happens here, after the purge, so uGrid_InitializeRow colours only the rows
            ' that remain.
            uGrid.SetDataBinding(dt, "")
            '---TABELLA LEZIONI
        Catch ex As Exception
            ErrorLog.Log("Errore INIT frmPreparaRilevazioneBis", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the three derived columns for every row, in three passes over dt. Callers run it
    ''' after any change to the rows or the checkbox, because uGrid_InitializeRow and
    ''' cmdAvanti_Click rely on these flags.
    ''' </summary>
    Private Sub UpdateColumnGiaRilevatoGiaEsportato()
        Try
            Dim i As Integer

            'GiaRilevata
            For i = 0 To dt.Rows.Count - 1
                ' The filter is built from the integer IDLezione, so the text is a plain number
                ' such as "IDLezione = 42".
                If dtLezRilevate.Select("IDLezione = " & dt.Rows(i)("IDLezione").ToString).Length > 0 Then
                    dt.Rows(i)("GiaRilevata") = True
                Else
                    dt.Rows(i)("GiaRilevata") = False
                End If
            Next
            '/GiaRilevata
            'GiaEsportata
            For i = 0 To dt.Rows.Count - 1
                If dtLezEsportate.Select("IDLezione = " & dt.Rows(i)("IDLezione").ToString).Length > 0 Then
                    dt.Rows(i)("GiaEsportata") = True
                    'DataEsportata
                    Try
                        Dim LezData As Date
                        ' The export date comes from the first matching row and is shown as a long
                        ' date in the current culture. If the conversion fails, the error is
                        ' logged and the cell is left blank without stopping the loop.
                        LezData = CDate(dtLezEsportate.Select("IDLezione = " & dt.Rows(i)("IDLezione").ToString)(0)("DataEsportazione"))
                        dt.Rows(i)("DataEsportata") = LezData.ToLongDateString
                    Catch ex As Exception
                        ErrorLog.Log("Errore UpdateColumnGiaRilevatoGiaEsportato - Conversione Data", ex, False, "", True, False, False)
                        dt.Rows(i)("DataEsportata") = ""
                    End Try
                Else
                    dt.Rows(i)("GiaEsportata") = False
                    dt.Rows(i)("DataEsportata") = ""
                End If
            Next
            '/GiaEsportata
            'IN PROGRAMMA PER OGGI
            For i = 0 To dt.Rows.Count - 1
                ' "Today" is decided by comparing dd/MM/yyyy strings, which ignores the time of
                ' day. With the checkbox ticked, every row counts as today. Or does not
                ' short-circuit, so CDate still runs on each row even then.
                If cbIgnoraDataLezione.Checked = True Or CDate(dt.Rows(i)("DataSvolgimento")).ToString("dd/MM/yyyy") = Now.ToString("dd/MM/yyyy") Then
                    dt.Rows(i)("DataSvolgimentoPrevistaPerOggi") = True
                Else
                    dt.Rows(i)("DataSvolgimentoPrevistaPerOggi") = False
                End If
            Next
            '/IN PROGRAMMA PER OGGI
        Catch ex As Exception
            ErrorLog.Log("Errore UpdateColumnGiaRilevatoGiaEsportato", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Styles the grid and builds the three per-event editors. Only TipoIngressoAmmesso and
    ''' Descrizione are visible; all other columns are hidden and disabled, although
    ''' uGrid_InitializeRow still reads their values.
    ''' </summary>
    Private Sub uGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles uGrid.InitializeLayout
        Try
            'Stile dell'intestazione del riquadro
            e.Layout.CaptionAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            e.Layout.CaptionAppearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            e.Layout.CaptionAppearance.FontData.Name = "Arial"
            e.Layout.CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.CaptionAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
            e.Layout.CaptionAppearance.FontData.SizeInPoints = 11
            'Stile dell'intestazione delle colonne
            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 11
            'Colore righe
            e.Layout.Override.RowAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            'Colonne
            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
            ' A fixed height of 130 leaves room for the option sets, which list up to four items
            ' with 10 pixels of vertical spacing.
            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Override.MinRowHeight = 130
            CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
            editorChekListEventoGratuito = Nothing
            Dim EditorOwnerSetEventoGratuito As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
            Dim vlEventoGratuito As Infragistics.Win.ValueList = Nothing
            EditorOwnerSetEventoGratuito = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            EditorOwnerSetEventoGratuito.DataType = GetType(System.Int32)
            vlEventoGratuito = New Infragistics.Win.ValueList

            ' The item keys 2, 1 and 0 are the values written to TipoIngressoAmmesso. The editor's
            ' Int32 type matches that column.
            vlEventoGratuito.ValueListItems.Add(2, "Iscritti")
            vlEventoGratuito.ValueListItems.Add(1, "Iscritti E persone in Lista d'attesa")
            vlEventoGratuito.ValueListItems.Add(0, "Tutti")
            EditorOwnerSetEventoGratuito.ValueList = vlEventoGratuito
            editorChekListEventoGratuito = New Infragistics.Win.OptionSetEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(EditorOwnerSetEventoGratuito))
            CType(editorChekListEventoGratuito, Infragistics.Win.OptionSetEditor).VerticalItemSpacing = 10
            CType(editorChekListEventoGratuito, Infragistics.Win.OptionSetEditor).HorizontalItemSpacing = 120
            editorChekListEventoPagamentoPIscrizioni = Nothing
            Dim EditorOwnerSetEventoPagamentoPIscrizioni As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
            Dim vlEventoPagamentoPIscrizioni As Infragistics.Win.ValueList = Nothing
            EditorOwnerSetEventoPagamentoPIscrizioni = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            EditorOwnerSetEventoPagamentoPIscrizioni.DataType = GetType(System.Int32)
            vlEventoPagamentoPIscrizioni = New Infragistics.Win.ValueList

            ' Same four items as the list below; the two differ only in which TipoEvento value
            ' selects them in uGrid_InitializeRow.
            vlEventoPagamentoPIscrizioni.ValueListItems.Add(3, "Iscritti CON conferma di pagamento")
            vlEventoPagamentoPIscrizioni.ValueListItems.Add(2, "Iscritti, anche SENZA conferma di pagamento)")
            vlEventoPagamentoPIscrizioni.ValueListItems.Add(1, "Iscritti E persone in Lista d'attesa")
            vlEventoPagamentoPIscrizioni.ValueListItems.Add(0, "Tutti")
            EditorOwnerSetEventoPagamentoPIscrizioni.ValueList = vlEventoPagamentoPIscrizioni
            editorChekListEventoPagamentoPIscrizioni = New Infragistics.Win.OptionSetEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(EditorOwnerSetEventoPagamentoPIscrizioni))
            CType(editorChekListEventoPagamentoPIscrizioni, Infragistics.Win.OptionSetEditor).VerticalItemSpacing = 10
            CType(editorChekListEventoPagamentoPIscrizioni, Infragistics.Win.OptionSetEditor).HorizontalItemSpacing = 120
            editorChekListEventoPagamentoPPagamento = Nothing
            Dim EditorOwnerSetEventoPagamentoPPagamento As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
            Dim vlEventoPagamentoPPagamento As Infragistics.Win.ValueList = Nothing
            EditorOwnerSetEventoPagamentoPPagamento = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            EditorOwnerSetEventoPagamentoPPagamento.DataType = GetType(System.Int32)
            vlEventoPagamentoPPagamento = New Infragistics.Win.ValueList

            vlEventoPagamentoPPagamento.ValueListItems.Add(3, "Iscritti CON conferma di pagamento")
            vlEventoPagamentoPPagamento.ValueListItems.Add(2, "Iscritti, anche SENZA conferma di pagamento)")
            vlEventoPagamentoPPagamento.ValueListItems.Add(1, "Iscritti E persone in Lista d'attesa")
            vlEventoPagamentoPPagamento.ValueListItems.Add(0, "Tutti")
            EditorOwnerSetEventoPagamentoPPagamento.ValueList = vlEventoPagamentoPPagamento
            editorChekListEventoPagamentoPPagamento = New Infragistics.Win.OptionSetEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(EditorOwnerSetEventoPagamentoPPagamento))
            CType(editorChekListEventoPagamentoPPagamento, Infragistics.Win.OptionSetEditor).VerticalItemSpacing = 10
            CType(editorChekListEventoPagamentoPPagamento, Infragistics.Win.OptionSetEditor).HorizontalItemSpacing = 120

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' dt is a flat table, so band 0 holds every column.
            For Each col In CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Bands(0).Columns
                Select Case col.Key
                    Case "TipoIngressoAmmesso"
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        col.Header.Caption = "Partecipanti Ammessi"
                        col.Width = 372
                        col.CellAppearance.FontData.SizeInPoints = 12
                        col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                    Case "Descrizione"
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        col.Width = 378
                        col.Header.Caption = "Lezione"
                        col.CellAppearance.FontData.Name = "Arial"
                        col.CellAppearance.FontData.SizeInPoints = 12
                        col.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                    Case Else
                        col.Hidden = True
                        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                End Select
            Next
        Catch ex As Exception
            ErrorLog.Log("Errore GridLayout frmPreparaRilevazioneBis", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the editor from TipoEvento: 0, 1 and 2 map to the three editors built in the layout
    ''' handler, and any other value keeps the column's default editor. Colours are chosen in
    ''' priority order: not today is grey, exported is red, recorded is orange, otherwise the
    ''' defaults. For example, a row for today that is both exported and recorded shows red.
    ''' </summary>
    Private Sub uGrid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles uGrid.InitializeRow
        Try
            Select Case CInt(e.Row.Cells("TipoEvento").Value)
                Case 0
                    e.Row.Cells("TipoIngressoAmmesso").Editor = editorChekListEventoGratuito
                Case 1
                    e.Row.Cells("TipoIngressoAmmesso").Editor = editorChekListEventoPagamentoPIscrizioni
                Case 2
                    e.Row.Cells("TipoIngressoAmmesso").Editor = editorChekListEventoPagamentoPPagamento
            End Select

            'COLORI
            If CBool(e.Row.Cells("DataSvolgimentoPrevistaPerOggi").Value) = False Then
                e.Row.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
                e.Row.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
            ElseIf CBool(e.Row.Cells("GiaEsportata").Value) = True Then
                e.Row.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
                e.Row.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            ElseIf CBool(e.Row.Cells("GiaRilevata").Value) = True Then
                e.Row.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(37, Byte), Integer))
                e.Row.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Else
                ' Resetting clears any colour left from an earlier state when a row is initialised
                ' again, for example after the checkbox changes its flags.
                e.Row.Appearance.ResetBackColor()
                e.Row.Appearance.ResetForeColor()
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore uGrid_InitializeRow", ex, False, "", True, True, False)
        End Try
    End Sub

#End Region

#Region "PortaCOM"

    Private Sub btnCOMautoScan_Click(sender As System.Object, e As System.EventArgs) Handles btnCOMautoScan.Click
        Try
            DoComPortScan()
        Catch ex As Exception
            ErrorLog.Log("Errore nell'enumerazione delle porte COM", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the port number's text with each token, so the option must hold bare numbers. A
    ''' token "COM3" would not match port 3.
    ''' </summary>
    Protected Function IsPortaIgnorata(ComPort As Integer) As Boolean
        Try
            Dim i As Integer
            For i = 0 To arIgnoredCom.Length - 1
                If (arIgnoredCom(i) = ComPort.ToString) Then
                    Return True
                End If
            Next
            Return False

        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds clbCOM from scratch, so earlier checks are lost on each scan. The first four
    ''' non-ignored ports are pre-checked and the rest are added unchecked, matching the limit of
    ''' four that cmdAvanti_Click enforces. For example, with ports 1, 3, 4, 5, 6, 7 and "1"
    ''' ignored, 3 to 6 are checked and 7 is not. Returns False after logging an error.
    ''' </summary>
    Private Function DoComPortScan() As Boolean
        Try
            Dim icOm As Integer = 0
            clbCOM.Items.Clear()

            Dim ports As List(Of Integer) = AbstractSerialPortReader.GetComPortsNumber()

            For Each port As Integer In ports

                If (IsPortaIgnorata(port) = False) Then

                    If (icOm < 4) Then
                        ' cmdAvanti_Click gets the port back by keeping only the digits of this
                        ' text, so the port number must be the only digits in it.
                        clbCOM.Items.Add("COM " & port.ToString, True)
                    Else
                        clbCOM.Items.Add("COM " & port.ToString, False)
                    End If

                    icOm += 1
                End If
            Next

            Return True
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return False
        End Try
    End Function

#End Region

#Region "Gestione Lista Lezioni"
    ''' <summary>
    ''' The button is disabled while the dialog is open, and the Finally block re-enables it on
    ''' every path, including each Exit Sub. A -1 ID means no lesson was chosen. The flow checks for
    ''' duplicates, loads the lesson details, warns if the lesson was already exported or recorded,
    ''' then adds the row and refreshes the flags.
    ''' </summary>
    Private Sub btnAddLezione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddLezione.Click
        Dim dr As DataRow
        Dim formSL As frmSceltaLezione
        Dim EdLez As frmRilevatore.EdizLez

        Try
            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = False
            End If

            formSL = New frmSceltaLezione(Principale.PresenzeDbISIConn.getOleDbConnection)
            formSL.ShowDialog()
            formSL.Location = Me.Location

            If (formSL.IDLezione = -1) Or (formSL.IDEdizione = -1) Then
                Exit Sub
            End If

            EdLez.IDEdizione = formSL.IDEdizione
            EdLez.IDLezione = formSL.IDLezione
            ' Both the lookup object and the new row start at Partecipante_NON_Pagante; the user
            ' changes it afterwards through the row's option-set editor.
            EdLez.TipoIngressoAmmesso = frmRilevatore.enTipoPartecipante.Partecipante_NON_Pagante

            '++CONTROLLO se già inserita!
            If dt.Select("(IDEdizione = " & EdLez.IDEdizione & ")  AND  (IDLezione = " & EdLez.IDLezione & ")").Length > 0 Then
                MsgBox("La Lezione indicata è già stata aggiunta alla lista.", MsgBoxStyle.Information)
                Exit Sub
            End If
            '--CONTROLLO se già inserita!
            EdLez.LoadDataFromDB()

            dr = dt.NewRow
            dr("TipoIngressoAmmesso") = frmRilevatore.enTipoPartecipante.Partecipante_NON_Pagante
            dr("IDEdizione") = formSL.IDEdizione
            dr("IDLezione") = formSL.IDLezione
            dr("Descrizione") = EdLez.getShortDescription(False)
            dr("DataSvolgimento") = EdLez.DataLezione
            dr("TipoEvento") = CInt(EdLez.TipoEvento)

            ' An empty string means no warning. A non-empty one, including the error text, makes
            ' the user confirm, with No as the default button.
            Dim Msg As String = CheckRowGiaRilevatoGiaEsportato(dr)

            If Msg <> "" Then
                If MsgBoxResult.No = MsgBox(Msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Avviso!") Then
                    Exit Sub
                End If
            End If
            dt.Rows.Add(dr)
            ' A new row starts with every flag False, so the flags are recomputed to mark it
            ' exported, recorded or due today.
            UpdateColumnGiaRilevatoGiaEsportato()
        Catch ex As Exception
            ErrorLog.Log("Errore Nell'aggiunta della lezione!", ex, False, "", True, True, False)
        Finally
            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the warning text for a lesson about to be added. Exported takes precedence over
    ''' recorded, so a lesson that is both gets only the export message. On failure it returns an
    ''' error text instead of "", so the caller still asks for confirmation.
    ''' </summary>
    Private Function CheckRowGiaRilevatoGiaEsportato(ByVal dr As DataRow) As String
        Dim Msg As String
        Try
            Msg = ""
            If dtLezEsportate.Select("IDLezione = " & dr("IDLezione").ToString).Length > 0 Then
                Msg = "ATTENZIONE!" + vbNewLine + "La lezione selezionzta è già stata ESPORTATA!" + vbNewLine + vbNewLine + "Aggiungere comunque la lezione?"

            ElseIf dtLezRilevate.Select("IDLezione = " & dr("IDLezione").ToString).Length > 0 Then
                Msg = "ATTENZIONE!" + vbNewLine + "La lezione selezionzta è già stata RILEVATA!" + vbNewLine + vbNewLine + "Aggiungere comunque la lezione?"
            End If
            Return Msg
        Catch ex As Exception
            ErrorLog.Log("Errore CheckRowGiaRilevatoGiaEsportato", ex, False, "", True, True, False)
            Return "Errore nella verifica della lezione!"
        End Try
    End Function

    ''' <summary>
    ''' Deletes the active row after confirmation. It expects exactly one row for the ID pair, which
    ''' the duplicate check in btnAddLezione_Click maintains. Any other count is logged with the
    ''' count found, and nothing is removed.
    ''' </summary>
    Private Sub btnDelLezione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelLezione.Click
        Dim r As DataRow
        Dim IDEdizione As Integer
        Dim IDLezione As Integer

        Try

            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = False
            End If

            If IsNothing(uGrid.ActiveRow) Then
                MsgBox("Selezionare una lezione e riprovare.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' The cell values are Objects converted implicitly to Integer.
            IDEdizione = uGrid.ActiveRow.Cells("IDEdizione").Value
            IDLezione = uGrid.ActiveRow.Cells("IDLezione").Value

            '++CONTROLLO se inserita!!
            If dt.Select("(IDEdizione = " & IDEdizione & ")  AND  (IDLezione = " & IDLezione & ")").Length <> 1 Then
                ErrorLog.Log("Incongruenza del numero di record da eliminare", Nothing, False, "arrai.len=" & dt.Select("(IDEdizione = " & IDEdizione & ")  AND  (IDLezione = " & IDLezione & ")").Length, True, True, False)
                Exit Sub
            End If
            '--CONTROLLO

            If MsgBoxResult.No = MsgBox("Sei sicuro di voler eliminare dalla lista la lezione selezionata?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) Then
                Exit Sub
            End If

            r = dt.Select("(IDEdizione = " & IDEdizione & ")  AND  (IDLezione = " & IDLezione & ")")(0)
            dt.Rows.Remove(r)

        Catch ex As Exception
            ErrorLog.Log("Errore nell'eliminazione della lezione", ex, False, "", True, True, False)
        Finally
            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = True
            End If
        End Try
    End Sub

#End Region

#Region "Inizio Rilevazione"

    ''' <summary>
    ''' SaveConfig runs first, so the list is stored even when validation then stops the start. The
    ''' checks are: no more than four ports, with zero allowed and only a notice; at least one row;
    ''' a confirmation for each exported or recorded lesson due today, where answering No cancels
    ''' the whole start; and at least one lesson due today. Only then is frmRilevatore built and
    ''' shown, and this form closed.
    ''' </summary>
    Private Sub cmdAvanti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAvanti.Click
        Dim frmR As frmRilevatore

        Try
            SaveConfig()

            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = False
            End If

            '++CONTROLLI INIZIALI
            If clbCOM.CheckedItems.Count > 4 Then
                MsgBox("Sono Selezionate troppe porte COM." + vbNewLine + "Per procedere è necessario selezionarne 4 (o meno) porte COM.", MsgBoxStyle.Exclamation)
                Exit Sub

            ElseIf clbCOM.CheckedItems.Count = 0 Then
                MsgBox("Nessun lettore esterno configurato, sarà attiva solo la rilevazione manuale", MsgBoxStyle.Information)
            End If

            If dt.Rows.Count = 0 Then
                MsgBox("Per procedere è necessario aggiungere almeno una lezione da rilevare.", MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim LezionePerOggiPresente As Boolean = False

            Dim ir As Integer

            For ir = 0 To dt.Rows.Count - 1
                ' This repeats the "today" test from UpdateColumnGiaRilevatoGiaEsportato, reading
                ' the checkbox directly rather than the DataSvolgimentoPrevistaPerOggi column.
                If cbIgnoraDataLezione.Checked = True Or CDate(dt.Rows(ir)("DataSvolgimento")).ToString("dd/MM/yyyy") = Now.ToString("dd/MM/yyyy") Then
                    '++CONTROLLI DATE
                    If CBool(dt.Rows(ir)("GiaEsportata")) = True Then
                        If MsgBoxResult.No = MsgBox("ATTENZIONE!" + vbNewLine + "La lezione:" + vbNewLine + "     '" + dt.Rows(ir)("Descrizione").ToString + "'" + vbNewLine + "E' già stata ESPORTATA!" + vbNewLine + vbNewLine + "DataEsportazione: " + dt.Rows(ir)("DataEsportata").ToString + vbNewLine + vbNewLine + vbNewLine + "Procedere comunque alla rilevazione delle presenze?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AVVISO: Lezione già ESPORTATA!") Then
                            Exit Sub
                        End If
                    ElseIf CBool(dt.Rows(ir)("GiaRilevata")) = True Then
                        If MsgBoxResult.No = MsgBox("ATTENZIONE!" + vbNewLine + "La lezione:" + vbNewLine + "     '" + dt.Rows(ir)("Descrizione").ToString + "'" + vbNewLine + "E' già stata RILEVATA!" + vbNewLine + vbNewLine + "Procedere comunque alla rilevazione delle presenze?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AVVISO: Lezione già RILEVATA!") Then
                            Exit Sub
                        End If
                    End If

                    LezionePerOggiPresente = True
                End If
            Next

            If LezionePerOggiPresente = False Then
                MsgBox("Attenzione: nessuna delle lezioni abilitate è prevista per oggi. Abilitare una lezione per la data odierna e riprovare.", MsgBoxStyle.Information)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            frmR = New frmRilevatore
            Dim IcomPort As Integer
            For IcomPort = 0 To clbCOM.CheckedItems.Count - 1
                Dim iVal As Integer
                ' Keeps only the digits of the item text, for example "COM 12" becomes 12.
                iVal = CInt(ISIVarie.StringFilter(clbCOM.CheckedItems.Item(IcomPort).ToString, ISIVarie.FilterType.Numbers, ""))
                frmR.PannelliAttivi(IcomPort) = True
                frmR.PannelliCOMport(IcomPort) = iVal
            Next

            For ir = 0 To dt.Rows.Count - 1

                ' Only rows that pass the same "today" test are handed to the recorder; the other
                ' rows stay in the list but are not recorded.
                If cbIgnoraDataLezione.Checked = True Or CDate(dt.Rows(ir)("DataSvolgimento")).ToString("dd/MM/yyyy") = Now.ToString("dd/MM/yyyy") Then
                    '++CONTROLLI SUPERATI! e ULTERIORE RECUPERO INFORMAZIONI !!
                    frmR.LezioneAbilitataAdd(CInt(dt.Rows(ir)("IDEdizione")), CInt(dt.Rows(ir)("IDLezione")), CInt(dt.Rows(ir)("TipoIngressoAmmesso")))
                    '--CONTROLLI SUPERATI! e ULTERIORE RECUPERO INFORMAZIONI !!
                End If

            Next

            frmR.TolleranzaRilevazionePresenze = NupBigTolleranzaRilevazione.ValoreNumerico

            ' Runs after every LezioneAbilitataAdd call, so it sees the complete set of enabled
            ' lessons.
            frmR.LezioniAbilitateLoadIscritti()

            '++ NUOVE OPZIONI DI MODIFICA LAYOUT
            Dim use800x600 As Boolean
            Dim useFullScreen As Boolean

            Try
                ' The option strings are converted to Boolean implicitly. If the first read fails,
                ' the second is skipped and both stay False.
                use800x600 = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "use800x600", "false", False)
                useFullScreen = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useFullScreen", "false", False)
            Catch ex As Exception
                ErrorLog.Log("Caricamento Opzioni", ex, False, "", True, True, False)
            End Try

            If use800x600 Then
                frmR.Set800x600Layout()
            End If

            frmR.SetFullscreenMode(useFullScreen)

            '-- NUOVE OPZIONI DI MODIFICA LAYOUT


            Me.uGrid.DataSource = Nothing
            dt.Rows.Clear()
            'chiude e ritorna a_prepara_rilevazione con form_rilevatore caricato in memoria
            Me.action = actionType.ClosedForInitRilevazione
            frmRilev = frmR

            'CLOSE
            Me.Close()

            frmR.Show()

        Catch ex As Exception
            ErrorLog.Log("Errore nell'avvio della rilevazione", ex, False, "", True, True, False)
        Finally
            ' Runs on success too, after the form has closed, to restore the button and the
            ' cursor.
            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = True
            End If
            Try
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                ErrorLog.Log("Errore Finally", ex, False, "", True, True, False)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Saves the settings, empties the grid and closes with ClosedByUser, leaving frmRilev as
    ''' Nothing.
    ''' </summary>
    Protected Sub cmdIndietro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        Try
            SaveConfig()

            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = False
            End If

            Me.uGrid.DataSource = Nothing
            dt.Rows.Clear()
            Me.action = actionType.ClosedByUser
            Me.Close()

        Catch ex As Exception
            ErrorLog.Log("Errore nell'a chiusura della maschera", ex, False, "", True, True, False)
        Finally
            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = True
            End If
        End Try
    End Sub

#End Region

#Region "Salvataggio configurazione predefinita"

    ''' <summary>
    ''' Serializes the container with SoapFormatter into memory, encodes the bytes as Base64 and
    ''' stores the text under ConfigurazioneRilevazionePreimpostata. Errors are logged and
    ''' swallowed, so callers continue even if nothing was saved. Called from cmdAvanti_Click,
    ''' cmdIndietro_Click and both configuration buttons.
    ''' </summary>
    Private Sub SaveConfig()
        Dim mySoapFormatter As New Runtime.Serialization.Formatters.Soap.SoapFormatter()
        Dim SharedConfig As New ConfigContainer
        Dim ms As New System.IO.MemoryStream
        'serializza la lista delle lezioni
        Try
            SharedConfig.TabellaLezioni = dt
            SharedConfig.TolleranzaAperturaChiusura = NupBigTolleranzaRilevazione.ValoreNumerico
            SharedConfig.TolleranzaCalcoloCrediti = NupBigTolleranzaCalcolo.ValoreNumerico
            SharedConfig.IgnoraDataLezione = cbIgnoraDataLezione.Checked

            mySoapFormatter.Serialize(ms, SharedConfig)
            ms.Position = 0 ' Riavvolgo
            Dim strconfig As String = System.Convert.ToBase64String(ms.ToArray)    ' crea stringa 
            SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", _
                "ConfigurazioneRilevazionePreimpostata", "Usare il ValoreMemo", "", strconfig, False)

        Catch ex As Exception
            ErrorLog.Log("Errore nel salvataggio della lista delle lezioni", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved list at startup. "(NONE)" or an empty value means nothing was stored. The
    ''' Base64 text is decoded, its XML is checked, then it is deserialized. An empty saved table
    ''' leaves everything, tolerances included, at the defaults set in Init. Any failure is logged
    ''' and leaves the form as Init built it.
    ''' </summary>
    Private Sub RestoreConfig()
        Dim mySoapSerialization As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter()
        Dim ms As New System.IO.MemoryStream
        Dim SharedConfig As New ConfigContainer
        Try
            Dim strconfig As String
            strconfig = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "ConfigurazioneRilevazionePreimpostata", "(NONE)", True)
            If strconfig = "(NONE)" Or strconfig = "" Then
                Exit Sub
            End If
            Dim configBytes As Byte() = System.Convert.FromBase64String(strconfig)
            ' The check runs before Deserialize, so the formatter only receives data whose type
            ' references pass IsAllowedConfigType.
            If Not IsConfigStreamAllowed(configBytes) Then
                Throw New System.Runtime.Serialization.SerializationException("Configurazione della rilevazione non valida.")
            End If
            ms.Write(configBytes, 0, configBytes.Length)
            ms.Position = 0

            SharedConfig = mySoapSerialization.Deserialize(ms)

            If SharedConfig.TabellaLezioni.Rows.Count = 0 Then
                Exit Sub
            End If

            dt.Clear()
            ' dt becomes the deserialized table, so its columns are whatever the saved data holds,
            ' and the flags are recomputed below because the stored ones may be stale.
            dt = SharedConfig.TabellaLezioni
            NupBigTolleranzaRilevazione.ValoreNumerico = SharedConfig.TolleranzaAperturaChiusura
            NupBigTolleranzaCalcolo.ValoreNumerico = SharedConfig.TolleranzaCalcoloCrediti
            ' Setting Checked raises CheckedChanged when the value changes; the explicit call
            ' below covers the case where it does not.
            cbIgnoraDataLezione.Checked = SharedConfig.IgnoraDataLezione
            UpdateColumnGiaRilevatoGiaEsportato()
            uGrid.SetDataBinding(dt, "")
        Catch ex As Exception
            ErrorLog.Log("Errore nel caricamento della lista delle lezioni", ex, False, "", True, True, False)
        End Try
    End Sub


    ''' <summary>
    ''' Parses the bytes as XML with DTDs prohibited and no resolver. Each element's namespace and
    ''' local name is tested with IsAllowedConfigType, and so is each non-xmlns attribute whose
    ''' value reads as a qualified name. Returns False at the first rejected name and True when the
    ''' document ends. Malformed XML throws an XmlException, which RestoreConfig catches and logs.
    ''' </summary>
    Private Shared Function IsConfigStreamAllowed(ByVal data As Byte()) As Boolean
        Dim settings As New System.Xml.XmlReaderSettings()
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(New System.IO.MemoryStream(data), settings)
            While reader.Read()
                If reader.NodeType <> System.Xml.XmlNodeType.Element Then Continue While
                If Not IsAllowedConfigType(reader.NamespaceURI, reader.LocalName) Then Return False
                If reader.MoveToFirstAttribute() Then
                    Do
                        If reader.NamespaceURI <> "http://www.w3.org/2000/xmlns/" Then
                            Dim v As String = reader.Value
                            Dim p As Integer = v.IndexOf(":"c)
                            ' Values of the form "prefix:name" are checked against the prefix,
                            ' and values with no colon against the default namespace; p <> 0
                            ' ignores values with a leading colon. If the prefix is not
                            ' declared, LookupNamespace gives Nothing and the value is not
                            ' checked.
                            If p <> 0 Then
                                Dim ns As String = reader.LookupNamespace(If(p > 0, v.Substring(0, p), ""))
                                Dim localName As String = v.Substring(p + 1)
                                ' Drops an array suffix, for example "a1:DataTable[2]" is checked
                                ' as DataTable.
                                Dim b As Integer = localName.IndexOf("["c)
                                If b >= 0 Then localName = localName.Substring(0, b)
                                If ns IsNot Nothing AndAlso Not IsAllowedConfigType(ns, localName) Then Return False
                            End If
                        End If
                    Loop While reader.MoveToNextAttribute()
                    ' Moves the reader back to the element so the next Read continues from the
                    ' element, not from an attribute.
                    reader.MoveToElement()
                End If
            End While
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Names outside the CLR namespace prefix are accepted. Inside it, "ns/&lt;typeNs&gt;" means a
    ''' type in mscorlib, "nsassem/&lt;typeNs&gt;/&lt;assembly&gt;" a type in the named assembly,
    ''' and "assem/&lt;assembly&gt;" a type with no namespace; any other form is rejected. Only
    ''' ConfigContainer, System.Data.DataTable and System.Version pass.
    ''' </summary>
    Private Shared Function IsAllowedConfigType(ByVal ns As String, ByVal localName As String) As Boolean
        Const ClrNs As String = "http://schemas.microsoft.com/clr/"
        If Not ns.StartsWith(ClrNs, StringComparison.Ordinal) Then Return True
        Dim rest As String = ns.Substring(ClrNs.Length)
        Dim typeNs As String = ""
        Dim asmName As String = "mscorlib"
        If rest.StartsWith("ns/", StringComparison.Ordinal) Then
            typeNs = rest.Substring(3)
        ElseIf rest.StartsWith("nsassem/", StringComparison.Ordinal) Then
            ' Searches for "/" after the 8 characters of "nsassem/". For example,
            ' "nsassem/System.Data/System.Data%2C..." gives typeNs "System.Data" and an assembly
            ' text starting with "System.Data".
            Dim p As Integer = rest.IndexOf("/"c, 8)
            If p < 0 Then Return False
            typeNs = rest.Substring(8, p - 8)
            asmName = rest.Substring(p + 1)
        ElseIf rest.StartsWith("assem/", StringComparison.Ordinal) Then
            asmName = rest.Substring(6)
        Else
            Return False
        End If
        ' Parsing the unescaped display name and keeping only Name means version, culture and key
        ' do not affect the match. An unparsable name throws up to RestoreConfig.
        asmName = New System.Reflection.AssemblyName(Uri.UnescapeDataString(asmName)).Name
        ' DecodeName reverses _xHHHH_ escapes, so the decoded name can be compared with
        ' Type.FullName.
        Dim typeName As String = System.Xml.XmlConvert.DecodeName(localName)
        typeNs = Uri.UnescapeDataString(typeNs)
        If typeNs <> "" Then typeName = typeNs & "." & typeName
        Dim cfgType As Type = GetType(ConfigContainer)
        Return (asmName = cfgType.Assembly.GetName().Name AndAlso typeName = cfgType.FullName) _
            OrElse (asmName = "System.Data" AndAlso typeName = "System.Data.DataTable") _
            OrElse (asmName = "mscorlib" AndAlso typeName = "System.Version")
    End Function

    ''' <summary>
    ''' Asks for confirmation, then stores the current list and settings through SaveConfig.
    ''' </summary>
    Private Sub btnSalvaConfigurazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = False
            End If

            If MsgBoxResult.No = MsgBox("Sei sicuro di voler salvare la lista delle lezioni?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Salvare la configurazione?") Then
                Exit Sub
            End If
            SaveConfig()
            MsgBox("Lista delle lezioni salvata!", MsgBoxStyle.Information)
        Catch ex As Exception
            ErrorLog.Log("Errore nel salvataggio della lista delle lezioni bis", ex, False, "", True, True, False)
        Finally
            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = True
            End If
        End Try
    End Sub


#End Region

#Region "Azzeramento configurazione predefinita"
    ''' <summary>
    ''' Resets the rows, the tolerances (opening/closing from the SecondiAP option, crediting 0) and
    ''' the checkbox, then saves. The stored table is then empty, so the next RestoreConfig exits
    ''' early and keeps the defaults. Unchecking the box raises CheckedChanged, which recomputes the
    ''' flags on the emptied table.
    ''' </summary>
    Private Sub btnAzzeraConfigurazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAzzeraConfigurazione.Click
        Try

            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = False
            End If

            If MsgBoxResult.No = MsgBox("Sei sicuro di voler vuotare la lista delle lezioni?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Azzerare la configurazione?") Then
                Exit Sub
            End If
            dt.Clear()
            NupBigTolleranzaRilevazione.ValoreNumerico = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "SecondiAP", "30", False)
            NupBigTolleranzaCalcolo.ValoreNumerico = 0
            cbIgnoraDataLezione.Checked = False
            SaveConfig()
            MsgBox("Lista delle lezioni vuotata!", MsgBoxStyle.Information)
        Catch ex As Exception
            ErrorLog.Log("Errore nello svuotamento della lista dellelezioni", ex, False, "", True, True, False)
        Finally
            If TypeOf (sender) Is Button Then
                CType(sender, Button).Enabled = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the user and also when RestoreConfig or the reset button sets Checked. Each time,
    ''' the flags and so the grid colours follow the new value.
    ''' </summary>
    Private Sub cbIgnoraDataLezione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIgnoraDataLezione.CheckedChanged
        Try
            UpdateColumnGiaRilevatoGiaEsportato()
        Catch ex As Exception
            ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try
    End Sub

#End Region

End Class
End Namespace
