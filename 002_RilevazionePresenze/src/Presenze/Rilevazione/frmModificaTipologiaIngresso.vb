' Lets the user change, for each edition and lesson in an array passed in by the caller, which
' kind of participant is admitted. The constructor keeps a reference to that array, and Init
' copies each element into a DataTable bound to the grid. When the grid lays out, three option-set
' editors are built, and InitializeRow gives each row one of them according to its TipoEvento
' value. Conferma writes the chosen values back into the same array by index. Annulla closes
' without writing anything, and grid interaction keeps restarting an auto-close countdown.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Namespace Presenze.Rilevazione
Public Class frmModificaTipologiaIngresso
    Dim dt As DataTable
    ''' <summary>
    ''' Same array object the caller holds, so changes made on Conferma are visible to the caller.
    ''' Row i of dt always mirrors element i.
    ''' </summary>
    Private ptrEdizLezArr() As frmRilevatore.EdizLez
    ''' <summary>
    ''' The three editors are created in uGrid_InitializeLayout and assigned per cell in
    ''' uGrid_InitializeRow.
    ''' </summary>
    Dim editorChekListEventoGratuito As EmbeddableEditorBase = Nothing
    Dim editorChekListEventoPagamentoPIscrizioni As EmbeddableEditorBase = Nothing
    Dim editorChekListEventoPagamentoPPagamento As EmbeddableEditorBase = Nothing
    ''' <summary>
    ''' Created at the end of Init and restarted by the grid scroll, selection and activation
    ''' handlers below.
    ''' </summary>
    Dim AutoCloseTimer As IXVEBEX.AutoCloseFormTimer

    Public Sub New(ByVal EdizLezArr() As frmRilevatore.EdizLez)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Try
            ptrEdizLezArr = EdizLezArr
            ' Runs after InitializeComponent because it binds uGrid, which must already exist.
            Init()
        Catch ex As Exception
            ' The error is logged and not rethrown, so the form can still open with a partly
            ' filled grid.
            Call IXVEBEX.ErrorLog.Log("Errore Constructor frmModificatipologiaIngresso", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub Init()
        Try
            ' The table's columns match the fields copied from EdizLez. TipoIngressoAmmesso holds
            ' the integer value picked in the option set.
            dt = New DataTable
            Dim col As DataColumn
            col = New DataColumn
            col.ColumnName = "TipoIngressoAmmesso"
            col.DataType = Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)
            col = New DataColumn
            col.ColumnName = "Descrizione"
            col.DataType = Type.GetType("System.String", False, True)
            col.DefaultValue = ""
            dt.Columns.Add(col)
            col = New DataColumn
            col.ColumnName = "IDEdizione"
            col.DataType = Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)
            col = New DataColumn
            col.ColumnName = "IDLezione"
            col.DataType = Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)
            col = New DataColumn
            col.ColumnName = "TipoEvento"
            col.DataType = Type.GetType("System.Int32", False, True)
            col.DefaultValue = 0
            dt.Columns.Add(col)
            ' The table is bound while still empty, and the rows added below show up in the grid
            ' through the binding.
            uGrid.SetDataBinding(dt, "")
            Dim i As Integer
            Dim row As DataRow
            ' Locks the array's SyncRoot so that other code locking the same object cannot change
            ' the array while it is copied.
            SyncLock ptrEdizLezArr.SyncRoot
                For i = 0 To ptrEdizLezArr.Length - 1
                    row = dt.NewRow
                    row.Item("TipoIngressoAmmesso") = ptrEdizLezArr(i).TipoIngressoAmmesso
                    row.Item("IDEdizione") = ptrEdizLezArr(i).IDEdizione
                    row.Item("IDLezione") = ptrEdizLezArr(i).IDLezione
                    row.Item("Descrizione") = ptrEdizLezArr(i).getShortDescription(False)
                    ' Stored as Int32 so that uGrid_InitializeRow can choose the editor from it.
                    row.Item("TipoEvento") = CInt(ptrEdizLezArr(i).TipoEvento)
                    dt.Rows.Add(row)
                Next
            End SyncLock
            ' Closes the form automatically after g.FormTimeOut unless the countdown is restarted.
            AutoCloseTimer = New IXVEBEX.AutoCloseFormTimer(Me, g.FormTimeOut, True)

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Init frmModificatipologiaIngresso", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub uGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles uGrid.InitializeLayout
        Try
            e.Layout.CaptionAppearance.BackColor = Color.FromArgb(0, 0, 0)
            e.Layout.CaptionAppearance.ForeColor = Color.FromArgb(255, 255, 255)
            e.Layout.CaptionAppearance.FontData.Name = "Arial"
            e.Layout.CaptionAppearance.FontData.Bold = DefaultableBoolean.True
            e.Layout.CaptionAppearance.FontData.Italic = DefaultableBoolean.False
            e.Layout.CaptionAppearance.FontData.SizeInPoints = 11
            e.Layout.Override.HeaderAppearance.FontData.Name = "Arial"
            e.Layout.Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True
            e.Layout.Override.HeaderAppearance.FontData.SizeInPoints = 11
            e.Layout.Override.RowAlternateAppearance.BackColor = Color.FromArgb(220, 220, 220)
            e.Layout.Override.AllowColSizing = AllowColSizing.Free
            e.Layout.ScrollStyle = ScrollStyle.Immediate
            Dim theGrid As Infragistics.Win.UltraWinGrid.UltraGrid
            theGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
            ' A fixed height of 130 leaves room for the option items stacked vertically with a
            ' spacing of 10.
            theGrid.DisplayLayout.Override.MinRowHeight = 130
            theGrid.DisplayLayout.Override.RowSizing = RowSizing.Fixed
            Dim col As UltraGridColumn
            ' Editor/Cella THEME
            editorChekListEventoGratuito = Nothing
            Dim defOwnerSettings As DefaultEditorOwnerSettings = Nothing
            Dim optionSetValueList As ValueList = Nothing
            defOwnerSettings = New DefaultEditorOwnerSettings
            defOwnerSettings.DataType = GetType(Integer)
            optionSetValueList = New ValueList
            ' The keys are what is stored in TipoIngressoAmmesso and the texts are what is shown.
            ' For example, choosing "Tutti" stores 0 and "Iscritti" stores 2.
            optionSetValueList.ValueListItems.Add(2, "Iscritti")
            optionSetValueList.ValueListItems.Add(1, "Iscritti E persone in Lista d'attesa")
            optionSetValueList.ValueListItems.Add(0, "Tutti")
            defOwnerSettings.ValueList = optionSetValueList
            editorChekListEventoGratuito = New OptionSetEditor(New UltraWinEditors.DefaultEditorOwner(defOwnerSettings))
            CType(editorChekListEventoGratuito, OptionSetEditor).VerticalItemSpacing = 10
            CType(editorChekListEventoGratuito, OptionSetEditor).HorizontalItemSpacing = 120
            ' Editor/Cella THEME
            editorChekListEventoPagamentoPIscrizioni = Nothing
            Dim defOwnerSettingsPI As DefaultEditorOwnerSettings = Nothing
            Dim optionSetValueListPI As ValueList = Nothing
            defOwnerSettingsPI = New DefaultEditorOwnerSettings
            defOwnerSettingsPI.DataType = GetType(Integer)
            optionSetValueListPI = New ValueList
            ' For events of type 1 and 2, this list adds the value 3 on top of the three
            ' free-event choices.
            optionSetValueListPI.ValueListItems.Add(3, "Iscritti CON conferma di pagamento")
            optionSetValueListPI.ValueListItems.Add(2, "Iscritti, anche SENZA conferma di pagamento)")
            optionSetValueListPI.ValueListItems.Add(1, "Iscritti E persone in Lista d'attesa")
            optionSetValueListPI.ValueListItems.Add(0, "Tutti")
            defOwnerSettingsPI.ValueList = optionSetValueListPI
            editorChekListEventoPagamentoPIscrizioni = New OptionSetEditor(New UltraWinEditors.DefaultEditorOwner(defOwnerSettingsPI))
            CType(editorChekListEventoPagamentoPIscrizioni, OptionSetEditor).VerticalItemSpacing = 10
            CType(editorChekListEventoPagamentoPIscrizioni, OptionSetEditor).HorizontalItemSpacing = 120
            ' Editor/Cella THEME
            editorChekListEventoPagamentoPPagamento = Nothing
            ' Holds the same items as the PI list but is a separate editor instance, used for rows
            ' with TipoEvento 2.
            Dim defOwnerSettingsPP As DefaultEditorOwnerSettings = Nothing
            Dim optionSetValueListPP As ValueList = Nothing
            defOwnerSettingsPP = New DefaultEditorOwnerSettings
            defOwnerSettingsPP.DataType = GetType(Integer)
            optionSetValueListPP = New ValueList
            optionSetValueListPP.ValueListItems.Add(3, "Iscritti CON conferma di pagamento")
            optionSetValueListPP.ValueListItems.Add(2, "Iscritti, anche SENZA conferma di pagamento)")
            optionSetValueListPP.ValueListItems.Add(1, "Iscritti E persone in Lista d'attesa")
            optionSetValueListPP.ValueListItems.Add(0, "Tutti")
            defOwnerSettingsPP.ValueList = optionSetValueListPP
            editorChekListEventoPagamentoPPagamento = New OptionSetEditor(New UltraWinEditors.DefaultEditorOwner(defOwnerSettingsPP))
            CType(editorChekListEventoPagamentoPPagamento, OptionSetEditor).VerticalItemSpacing = 10
            CType(editorChekListEventoPagamentoPPagamento, OptionSetEditor).HorizontalItemSpacing = 120
            ' Only TipoIngressoAmmesso and Descrizione stay visible. The id and TipoEvento columns
            ' are hidden and read-only but stay in the table for write-back and for choosing the
            ' editor.
            For Each col In theGrid.DisplayLayout.Bands(0).Columns
                Select Case col.Key
                    Case "TipoIngressoAmmesso"
                        ' This is the only editable column. Its value comes from the option set
                        ' assigned to the row.
                        col.CellActivation = Activation.AllowEdit
                        col.Header.Caption = "Partecipanti Ammessi"
                        col.Width = 372
                        col.CellAppearance.FontData.SizeInPoints = 12
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                    Case "Descrizione"
                        col.CellActivation = Activation.NoEdit
                        col.Width = 330
                        col.Header.Caption = "Lezione"
                        col.CellAppearance.FontData.Name = "Arial"
                        col.CellAppearance.FontData.SizeInPoints = 12
                        col.CellMultiLine = DefaultableBoolean.True
                    Case Else
                        col.Hidden = True
                        col.CellActivation = Activation.NoEdit
                End Select
            Next
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore GridLayout frmModificatipologiaIngresso", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click
        Try
            ' Copies by index using dt.Rows, which keeps insertion order even if the grid view is
            ' sorted, so row i still maps back to element i.
            SyncLock ptrEdizLezArr.SyncRoot
                Dim i As Integer
                For i = 0 To ptrEdizLezArr.Length - 1
                    ' The cell value is converted to Integer and then to the enum. For example, a
                    ' stored 3 becomes the enTipoPartecipante member with value 3.
                    ptrEdizLezArr(i).TipoIngressoAmmesso = CType(CInt(dt.Rows(i).Item("TipoIngressoAmmesso")), frmRilevatore.enTipoPartecipante)
                Next
            End SyncLock
            ' The form closes only after every element has been written. If the loop throws, the
            ' error is logged and the form stays open.
            Me.Close()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Conferma frmModificatipologiaIngresso", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub btnAnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnulla.Click
        Try
            ' Dropping the reference and the rows discards the edits, and the caller's array keeps
            ' its original values.
            ptrEdizLezArr = Nothing
            uGrid.DataSource = Nothing
            dt.Rows.Clear()
            Me.Close()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Annulla frmModificatipologiaIngresso", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub uGrid_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles uGrid.AfterRowRegionScroll
        ' Each of these grid events restarts the countdown, so a form still in use does not close
        ' by itself.
        AutoCloseTimer.RestartAutoCloseCountDown()
    End Sub

    Private Sub uGrid_AfterColRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ColScrollRegionEventArgs) Handles uGrid.AfterColRegionScroll
        AutoCloseTimer.RestartAutoCloseCountDown()
    End Sub

    Private Sub uGrid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles uGrid.AfterSelectChange
        AutoCloseTimer.RestartAutoCloseCountDown()
    End Sub

    Private Sub uGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles uGrid.AfterRowActivate
        AutoCloseTimer.RestartAutoCloseCountDown()
    End Sub

    Private Sub uGrid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles uGrid.InitializeRow
        Try
            ' TipoEvento 0 gets the three-item list, while 1 and 2 get the four-item lists. Any
            ' other value leaves the cell's default editor in place.
            Select Case CInt(e.Row.Cells("TipoEvento").Value)
                Case 0 'gratuito
                    e.Row.Cells("TipoIngressoAmmesso").Editor = editorChekListEventoGratuito
                Case 1
                    e.Row.Cells("TipoIngressoAmmesso").Editor = editorChekListEventoPagamentoPIscrizioni
                Case 2
                    e.Row.Cells("TipoIngressoAmmesso").Editor = editorChekListEventoPagamentoPPagamento
            End Select
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore uGrid_InitializeRow", ex, False, "", True, True, False)
        End Try
    End Sub


End Class
End Namespace
