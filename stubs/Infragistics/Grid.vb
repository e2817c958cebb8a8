' Stand-in for Infragistics.Win.UltraWinGrid's controls: UltraGrid shows the bound rows in a DataGridView,
' UltraCombo is a ComboBox over them, UltraDropDown gives a grid column its list of values.
Imports System.ComponentModel

Namespace Global.Infragistics.Win.UltraWinGrid

    Public Enum UltraComboAction
        Dropdown = 1
    End Enum
    Public Enum UltraComboStyle
        DropDown
        DropDownList
    End Enum
    Public Enum UltraGridAction
        ExitEditMode
    End Enum

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
        Public ReadOnly Property Layout As UltraGridLayout

        Friend Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As UltraGridRow

        Friend Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub
    End Class

    Public Class AfterSelectChangeEventArgs
        Inherits EventArgs
    End Class
    Public Class RowScrollRegionEventArgs
        Inherits EventArgs
    End Class
    Public Class ColScrollRegionEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub InitializeLayoutEventHandler(sender As Object, e As InitializeLayoutEventArgs)
    Public Delegate Sub InitializeRowEventHandler(sender As Object, e As InitializeRowEventArgs)
    Public Delegate Sub AfterSelectChangeEventHandler(sender As Object, e As AfterSelectChangeEventArgs)
    Public Delegate Sub RowScrollRegionEventHandler(sender As Object, e As RowScrollRegionEventArgs)
    Public Delegate Sub ColScrollRegionEventHandler(sender As Object, e As ColScrollRegionEventArgs)

    ''' <summary>The grid's texts that can be replaced (see ResourceCustomizer).</summary>
    Public Class Resources
        Public Shared ReadOnly Property Customizer As New [Shared].ResourceCustomizer
    End Class

    ''' <summary>Binding to a DataTable, DataView, DataSet (with member) or list of values, and the rows over it.</summary>
    Public Class UltraGridBase
        Inherits Control
        Implements ISupportInitialize
        Public ReadOnly Property DisplayLayout As UltraGridLayout
        Public ReadOnly Property Rows As RowsCollection
        Friend Data As DataView
        Private m_source As Object
        Private m_member As String = ""
        Friend m_suspend As Integer
        Friend m_init As Boolean
        Friend m_batch As Integer

        Public Sub New()
            DisplayLayout = New UltraGridLayout(Me, True)
            Rows = New RowsCollection(Me)
        End Sub

        Public Property DataSource As Object
            Get
                Return m_source
            End Get
            Set(value As Object)
                SetSource(value, m_member)
            End Set
        End Property

        Friend Sub SetSource(source As Object, member As String)
            m_source = source : m_member = If(member, "")
            Bind()
        End Sub

        Private Function ResolveView() As DataView
            Dim src As Object = m_source
            If TypeOf src Is DataSet Then
                Dim ds = DirectCast(src, DataSet)
                src = If(m_member <> "", ds.Tables(m_member), If(ds.Tables.Count > 0, ds.Tables(0), Nothing))
            End If
            If TypeOf src Is DataView Then Return DirectCast(src, DataView)
            If TypeOf src Is DataTable Then Return DirectCast(src, DataTable).DefaultView
            If TypeOf src Is IEnumerable AndAlso Not TypeOf src Is String Then
                Dim t As New DataTable
                t.Columns.Add("Value", If(TypeOf src Is Array, src.GetType.GetElementType, GetType(Object)))
                For Each v In DirectCast(src, IEnumerable)
                    t.Rows.Add(v)
                Next
                Return t.DefaultView
            End If
            Return Nothing
        End Function

        ''' <summary>Columns from the bound table, InitializeLayout, the rows with InitializeRow, then shows it all.</summary>
        Friend Sub Bind()
            If m_init Then Return
            If Data IsNot Nothing Then RemoveHandler Data.ListChanged, AddressOf DataListChanged
            Data = ResolveView()
            Dim cols = DisplayLayout.Bands(0).Columns
            cols.Clear()
            If Data IsNot Nothing Then
                For Each c As DataColumn In Data.Table.Columns
                    cols.AddColumn(c.ColumnName, c.DataType)
                Next
            End If
            If BindingContext Is Nothing Then BindingContext = New BindingContext
            m_batch += 1
            Try
                ShowList()
                OnLayoutReady()
                Rows.Sync(False)
            Finally
                m_batch -= 1
            End Try
            ColumnsChanged() : RowStatesChanged() : LookChanged()
            If Data IsNot Nothing Then AddHandler Data.ListChanged, AddressOf DataListChanged
        End Sub

        Private Sub DataListChanged(sender As Object, e As ListChangedEventArgs)
            If m_suspend > 0 Then Return
            Rows.Sync(False)
            If e.ListChangedType = ListChangedType.ItemChanged AndAlso e.NewIndex >= 0 AndAlso e.NewIndex < Rows.Count Then OnInitializeRow(Rows(e.NewIndex))
            RowStatesChanged()
        End Sub

        ''' <summary>Sorts the bound list by the columns whose SortIndicator is Ascending.</summary>
        Friend Sub ApplySort()
            Dim band = DisplayLayout.Bands(0)
            If Data Is Nothing OrElse band.SortedColumns.Count = 0 Then Return
            Data.Sort = String.Join(", ", band.SortedColumns.Select(Function(c) "[" & c.Key & "] ASC"))
        End Sub

        Friend Overridable Sub ShowList()
        End Sub

        Friend Overridable Sub OnLayoutReady()
        End Sub

        Friend Overridable Sub OnInitializeRow(row As UltraGridRow)
        End Sub

        Friend Overridable Sub ColumnsChanged()
        End Sub

        Friend Overridable Sub RowStatesChanged()
        End Sub

        Friend Overridable Sub LookChanged()
        End Sub

        Friend Overridable ReadOnly Property RowSelectorWidth As Integer
            Get
                Return 0
            End Get
        End Property

        Friend Overridable Function IsRowSelected(row As UltraGridRow) As Boolean
            Return False
        End Function

        Friend Overridable Sub SelectRow(row As UltraGridRow, selected As Boolean)
        End Sub

        ''' <summary>The text being typed in the cell, or Nothing when it is not being edited.</summary>
        Friend Overridable Function EditText(cell As UltraGridCell) As String
            Return Nothing
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_init = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_init = False
            If m_source IsNot Nothing Then Bind() Else LookChanged()
        End Sub
    End Class

    ''' <summary>The rows shown in a DataGridView, with an optional caption (Text) above.</summary>
    Public Class UltraGrid
        Inherits UltraGridBase
        Public Event InitializeLayout As InitializeLayoutEventHandler
        Public Event InitializeRow As InitializeRowEventHandler
        Public Event AfterSelectChange As AfterSelectChangeEventHandler
        Public Event AfterRowActivate As EventHandler
        Public Event AfterRowRegionScroll As RowScrollRegionEventHandler
        Public Event AfterColRegionScroll As ColScrollRegionEventHandler
        ''' <summary>
        ''' These three are only stored and never reach the DataGridView, so they change nothing
        ''' drawn here, whereas the library's grid paints differently according to each of them.
        ''' </summary>
        Public Property AlphaBlendMode As AlphaBlendMode
        Public Property UseFlatMode As DefaultableBoolean
        Public Property UseOsThemes As DefaultableBoolean
        Friend WithEvents Dgv As New DataGridView
        Private ReadOnly m_caption As New Label With {.Dock = DockStyle.Top, .Visible = False, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly m_filterRow As New Panel With {.Dock = DockStyle.Top, .Visible = False}
        Private m_lastRow As Integer = -2
        Private m_building As Boolean

        Public Sub New()
            Dgv.Dock = DockStyle.Fill
            Dgv.AllowUserToAddRows = False
            Dgv.AllowUserToDeleteRows = False
            Dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Dgv.EnableHeadersVisualStyles = False
            Dgv.RowHeadersWidth = 24
            Dgv.AutoGenerateColumns = False
            Controls.Add(Dgv)
            Controls.Add(m_filterRow)
            Controls.Add(m_caption)
        End Sub

        Public Sub SetDataBinding(dataSource As Object, dataMember As String)
            SetSource(dataSource, dataMember)
        End Sub

        Friend Overrides Sub ShowList()
            BuildColumns()
        End Sub

        Friend Overrides Sub OnLayoutReady()
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
        End Sub

        Friend Overrides Sub OnInitializeRow(row As UltraGridRow)
            RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(row))
        End Sub

        Private Function Col(key As String) As DataGridViewColumn
            For Each c As DataGridViewColumn In Dgv.Columns
                If String.Equals(c.Name, key, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Private Function ModelColumn(dgvColumnIndex As Integer) As UltraGridColumn
            Dim cols = DisplayLayout.Bands(0).Columns
            Dim i As Integer = cols.IndexOf(Dgv.Columns(dgvColumnIndex).Name)
            Return If(i < 0, Nothing, cols(i))
        End Function

        ''' <summary>Makes the DataGridView's columns, in the shown order, and binds it to the rows again.</summary>
        Private Sub BuildColumns()
            Dim cur As Integer = If(Dgv.CurrentRow Is Nothing, -1, Dgv.CurrentRow.Index)
            m_building = True
            Dgv.DataSource = Nothing
            Dgv.Columns.Clear()
            m_building = Data IsNot Nothing
            If Data Is Nothing Then Return
            For Each c As UltraGridColumn In DisplayLayout.Bands(0).Columns.InOrder
                Dim dc As DataGridViewColumn
                If c.ValueList IsNot Nothing Then
                    dc = New DataGridViewComboBoxColumn With {.DisplayMember = "DisplayText", .ValueMember = "DataValue", .FlatStyle = FlatStyle.Flat,
                                                              .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing, .DataSource = c.ValueList.GetListItems().ToList()}
                ElseIf c.DataType Is GetType(Boolean) Then
                    dc = New DataGridViewCheckBoxColumn
                Else
                    dc = New DataGridViewTextBoxColumn
                End If
                dc.Name = c.Key : dc.DataPropertyName = c.Key
                Dgv.Columns.Add(dc)
            Next
            Dgv.DataSource = Data
            m_building = False
            If cur >= 0 AndAlso cur < Rows.Count Then ActiveRow = Rows(cur)
        End Sub

        ''' <summary>Shows the columns' captions, order, widths, hiding, editing, formats and lists.</summary>
        Friend Overrides Sub ColumnsChanged()
            If m_init OrElse m_batch > 0 OrElse Data Is Nothing Then Return
            Dim band = DisplayLayout.Bands(0), order = band.Columns.InOrder
            Dim same As Boolean = Dgv.Columns.Count = order.Count
            For i As Integer = 0 To order.Count - 1
                If Not same Then Exit For
                same = Dgv.Columns(i).Name = order(i).Key AndAlso (order(i).ValueList IsNot Nothing) = (TypeOf Dgv.Columns(i) Is DataGridViewComboBoxColumn)
            Next
            If Not same Then BuildColumns() : RowStatesChanged()
            Dim sortable As Boolean = band.Override.HeaderClickAction <> HeaderClickAction.Default
            For i As Integer = 0 To Math.Min(order.Count, Dgv.Columns.Count) - 1
                Dim c = order(i), dc = Dgv.Columns(i)
                If c.ValueList IsNot Nothing Then DirectCast(dc, DataGridViewComboBoxColumn).DataSource = c.ValueList.GetListItems().ToList()
                dc.HeaderText = c.Header.Caption
                dc.Visible = Not c.Hidden
                dc.Width = Math.Max(c.Width, dc.MinimumWidth)
                dc.ReadOnly = c.CellActivation <> Activation.AllowEdit
                dc.SortMode = If(sortable, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
                dc.DefaultCellStyle.Format = If(c.Format, "")
                dc.DefaultCellStyle.WrapMode = If(c.CellMultiLine = DefaultableBoolean.True, DataGridViewTriState.True, DataGridViewTriState.NotSet)
            Next
            ShowFilterRow()
        End Sub

        ''' <summary>With row filtering allowed, a row of boxes above the columns: the rows stay whose value in a column
        ''' starts with the text typed in its box (a StartsWith condition of the band's ColumnFilters).</summary>
        Private Sub ShowFilterRow() Handles Dgv.ColumnWidthChanged, Dgv.Scroll
            Dim band = DisplayLayout.Bands(0)
            m_filterRow.Visible = Data IsNot Nothing AndAlso band.Override.AllowRowFiltering = DefaultableBoolean.True
            If Not m_filterRow.Visible Then Return
            Dim x As Integer = (Dgv.Width - Dgv.ClientSize.Width) \ 2 + If(Dgv.RowHeadersVisible, Dgv.RowHeadersWidth, 0) - Dgv.HorizontalScrollingOffset
            For Each dc As DataGridViewColumn In Dgv.Columns
                Dim key = dc.Name, box = TryCast(m_filterRow.Controls(key), TextBox)
                If box Is Nothing Then
                    box = New TextBox With {.Name = key}
                    AddHandler box.TextChanged, Sub()
                                                    Dim f = band.ColumnFilters(key)
                                                    f.FilterConditions.List.RemoveAll(Function(c) c.ComparisionOperator = FilterComparisionOperator.StartsWith)
                                                    If box.Text = "" Then f.Changed() Else f.FilterConditions.Add(FilterComparisionOperator.StartsWith, box.Text)
                                                End Sub
                    m_filterRow.Controls.Add(box)
                    m_filterRow.Height = box.Height
                End If
                Dim cf As ColumnFilter = Nothing, typed As String = ""
                If band.ColumnFilters.Filters.TryGetValue(key, cf) Then typed = CStr(cf.FilterConditions.List.FirstOrDefault(Function(c) c.ComparisionOperator = FilterComparisionOperator.StartsWith)?.CompareValue)
                If box.Text <> If(typed, "") Then box.Text = typed          ' a new binding clears the filters
                box.SetBounds(x, 0, dc.Width, box.Height)
                box.Visible = dc.Visible
                If dc.Visible Then x += dc.Width
            Next
        End Sub

        ''' <summary>Hides the rows that are hidden or filtered out; gives cells with their own list a drop-down.</summary>
        Friend Overrides Sub RowStatesChanged()
            If m_init OrElse m_batch > 0 OrElse Data Is Nothing Then Return
            Dim show As Boolean() = Enumerable.Range(0, Rows.Count).Select(Function(i) Not Rows(i).HiddenResolved).ToArray()
            Dim first As Integer = Array.IndexOf(show, True)
            ' The DataGridView cannot hide the row at the list's position: with no row to show it is unbound.
            If first < 0 Then
                Dgv.DataSource = Nothing
                Return
            End If
            If Dgv.DataSource Is Nothing Then Dgv.DataSource = Data
            Dim n As Integer = Math.Min(show.Length, Dgv.Rows.Count)
            For i As Integer = 0 To n - 1
                If show(i) AndAlso Not Dgv.Rows(i).Visible Then Dgv.Rows(i).Visible = True
            Next
            Dim cm = TryCast(Dgv.BindingContext?(Data), CurrencyManager)
            If cm IsNot Nothing AndAlso cm.Position >= 0 AndAlso cm.Position < show.Length AndAlso Not show(cm.Position) Then cm.Position = first
            For i As Integer = 0 To n - 1
                If Not show(i) AndAlso Dgv.Rows(i).Visible Then Dgv.Rows(i).Visible = False
                For Each cell In Rows(i).MadeCells
                    If Not cell.HasOwnList Then Continue For
                    Dim dc = Col(cell.Column.Key)
                    If dc Is Nothing OrElse TypeOf Dgv.Rows(i).Cells(dc.Index) Is DataGridViewComboBoxCell Then Continue For
                    Dgv.Rows(i).Cells(dc.Index) = New ListCell With {.DataSource = cell.ListItems.ToList(), .DisplayMember = "DisplayText",
                                                                   .ValueMember = "DataValue", .FlatStyle = FlatStyle.Flat}
                Next
            Next
        End Sub

        ''' <summary>Shows the layout's look: header, rows, selection, alternate rows, row selectors, sizes, caption.</summary>
        Friend Overrides Sub LookChanged()
            If m_init OrElse m_batch > 0 Then Return
            Dim L = DisplayLayout, o = L.Override, f As Font = Font
            If Not L.Appearance.BackColor.IsEmpty Then Dgv.BackgroundColor = L.Appearance.BackColor
            Dgv.BorderStyle = If(L.BorderStyle = UIElementBorderStyle.None, BorderStyle.None, BorderStyle.FixedSingle)
            Dim hs As New DataGridViewCellStyle With {.BackColor = SystemColors.Control, .ForeColor = SystemColors.ControlText, .Font = f,
                .Alignment = DataGridViewContentAlignment.MiddleLeft, .WrapMode = If(o.WrapHeaderText = DefaultableBoolean.True, DataGridViewTriState.True, DataGridViewTriState.False)}
            o.Peek("Header")?.ApplyTo(hs, f)
            Dgv.ColumnHeadersDefaultCellStyle = hs
            Dgv.ColumnHeadersVisible = L.Bands(0).ColHeadersVisible
            Dgv.RowHeadersVisible = o.RowSelectors <> DefaultableBoolean.False
            Dim rs As New DataGridViewCellStyle With {.BackColor = SystemColors.Control, .Font = f}
            o.Peek("RowSelector")?.ApplyTo(rs, f)
            Dgv.RowHeadersDefaultCellStyle = rs
            Dim cs As New DataGridViewCellStyle With {.BackColor = SystemColors.Window, .ForeColor = SystemColors.ControlText, .Font = f,
                .SelectionBackColor = SystemColors.Highlight, .SelectionForeColor = SystemColors.HighlightText}
            o.Peek("Row")?.ApplyTo(cs, f)
            o.Peek("Cell")?.ApplyTo(cs, f)
            Dim sel = o.Peek("SelectedRow")
            If sel IsNot Nothing AndAlso Not sel.BackColor.IsEmpty Then cs.SelectionBackColor = sel.BackColor
            If sel IsNot Nothing AndAlso Not sel.ForeColor.IsEmpty Then cs.SelectionForeColor = sel.ForeColor
            Dgv.DefaultCellStyle = cs
            Dim alt As New DataGridViewCellStyle
            o.Peek("RowAlternate")?.ApplyTo(alt, f)
            Dgv.AlternatingRowsDefaultCellStyle = alt
            Dgv.AllowUserToResizeRows = o.RowSizing <> RowSizing.Fixed
            Dgv.MultiSelect = o.SelectTypeRow <> SelectType.Single
            Dgv.AllowUserToDeleteRows = o.AllowDelete = DefaultableBoolean.True
            If o.MinRowHeight > 0 Then
                Dgv.RowTemplate.Height = o.MinRowHeight
                For Each r As DataGridViewRow In Dgv.Rows
                    r.Height = o.MinRowHeight
                Next
            End If
            m_caption.Text = Text
            m_caption.Visible = Text <> ""
            m_caption.BackColor = SystemColors.ActiveCaption : m_caption.ForeColor = SystemColors.ActiveCaptionText : m_caption.Font = f
            L.CaptionAppearance.ApplyTo(m_caption)
            Dgv.Invalidate()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If m_caption Is Nothing Then Return
            m_caption.Text = Text
            m_caption.Visible = Text <> ""
        End Sub

        Friend Overrides ReadOnly Property RowSelectorWidth As Integer
            Get
                Return If(Dgv.RowHeadersVisible, Dgv.RowHeadersWidth, 0)
            End Get
        End Property

        Friend Overrides Function IsRowSelected(row As UltraGridRow) As Boolean
            Return row.Index < Dgv.Rows.Count AndAlso Dgv.Rows(row.Index).Selected
        End Function

        Friend Overrides Sub SelectRow(row As UltraGridRow, selected As Boolean)
            If row.Index < Dgv.Rows.Count Then Dgv.Rows(row.Index).Selected = selected
        End Sub

        Friend Overrides Function EditText(cell As UltraGridCell) As String
            Dim cc = Dgv.CurrentCell
            If cc Is Nothing OrElse Not Dgv.IsCurrentCellInEditMode OrElse cc.RowIndex <> cell.Row.Index Then Return Nothing
            If Not String.Equals(Dgv.Columns(cc.ColumnIndex).Name, cell.Column.Key, StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Return If(Dgv.EditingControl?.Text, "")
        End Function

        Public Property ActiveRow As UltraGridRow
            Get
                Dim r = Dgv.CurrentRow
                Return If(r Is Nothing OrElse r.Index >= Rows.Count, Nothing, Rows(r.Index))
            End Get
            Set(value As UltraGridRow)
                If value Is Nothing Then
                    Dgv.CurrentCell = Nothing
                Else
                    Dim c = Dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(x) x.Visible).OrderBy(Function(x) x.DisplayIndex).FirstOrDefault()
                    If c IsNot Nothing AndAlso value.Index < Dgv.Rows.Count AndAlso Dgv.Rows(value.Index).Visible Then Dgv.CurrentCell = Dgv.Rows(value.Index).Cells(c.Index)
                End If
            End Set
        End Property

        Public ReadOnly Property ActiveCell As UltraGridCell
            Get
                Dim cc = Dgv.CurrentCell
                If cc Is Nothing OrElse cc.RowIndex >= Rows.Count Then Return Nothing
                Dim mc = ModelColumn(cc.ColumnIndex)
                Return If(mc Is Nothing, Nothing, Rows(cc.RowIndex).CellOf(mc))
            End Get
        End Property

        ''' <summary>
        ''' Only the DataGridView's layout is suspended, so it still repaints between BeginUpdate
        ''' and EndUpdate, whereas the library's BeginUpdate stops the grid from painting until
        ''' EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
            Dgv.SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            Dgv.ResumeLayout()
            Dgv.Invalidate()
        End Sub

        Public Sub SuspendRowSynchronization()
            m_suspend += 1
        End Sub

        Public Sub ResumeRowSynchronization()
            m_suspend = Math.Max(0, m_suspend - 1)
            If m_suspend = 0 Then Rows.Sync(False) : RowStatesChanged()
        End Sub

        Public Sub PerformAction(action As UltraGridAction)
            If action = UltraGridAction.ExitEditMode Then Dgv.EndEdit()
        End Sub

        ''' <summary>Commits the cell being edited and the current row to the bound data.</summary>
        Public Sub UpdateData()
            Dgv.EndEdit()
            If Data IsNot Nothing AndAlso BindingContext IsNot Nothing Then BindingContext(Data).EndCurrentEdit()
        End Sub

        Private Sub Dgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles Dgv.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.RowIndex >= Rows.Count Then Return
            Dim c = ModelColumn(e.ColumnIndex)
            If c Is Nothing Then Return
            Dim r = Rows(e.RowIndex)
            ' a list cell shows the text of its value (Mono's combo cell does not look it up)
            Dim items = If(TypeOf Dgv.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell, r.CellOf(c).ListItems, Nothing)
            If items IsNot Nothing OrElse c.EditorIfAny?.DataFilter IsNot Nothing OrElse c.EditorComponent IsNot Nothing Then
                e.Value = UltraGridCell.DisplayText(c, e.Value, items) : e.FormattingApplied = True
            End If
            c.CellAppearanceIfAny?.ApplyTo(e.CellStyle, Font)
            r.AppearanceIfAny?.ApplyTo(e.CellStyle, Font)
            If c.CellActivation = Activation.Disabled Then e.CellStyle.ForeColor = SystemColors.GrayText
        End Sub

        Private Sub Dgv_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs) Handles Dgv.CellParsing
            Dim c = ModelColumn(e.ColumnIndex)
            If c?.EditorIfAny?.DataFilter Is Nothing Then Return
            e.Value = c.EditorIfAny.ParseText(CStr(e.Value)) : e.ParsingApplied = True
        End Sub

        Private Sub Dgv_CurrentCellChanged(sender As Object, e As EventArgs) Handles Dgv.CurrentCellChanged
            If Not IsHandleCreated Then Return          ' rows bound before the grid is shown activate none
            Dim i As Integer = If(Dgv.CurrentRow Is Nothing, -1, Dgv.CurrentRow.Index)
            If i = m_lastRow OrElse m_building Then Return                ' the row that binding makes current is not activated
            m_lastRow = i
            RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The DataGridView makes its rows when it gets a binding context (once shown): hidden rows are hidden then.</summary>
        Private Sub Dgv_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles Dgv.DataBindingComplete
            If Not m_building Then RowStatesChanged()
        End Sub

        Private Sub Dgv_SelectionChanged(sender As Object, e As EventArgs) Handles Dgv.SelectionChanged
            If Not IsHandleCreated Then Return          ' nor select any
            RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs)
        End Sub

        Private Sub Dgv_Scroll(sender As Object, e As ScrollEventArgs) Handles Dgv.Scroll
            If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
                RaiseEvent AfterRowRegionScroll(Me, New RowScrollRegionEventArgs)
            Else
                RaiseEvent AfterColRegionScroll(Me, New ColScrollRegionEventArgs)
            End If
        End Sub

        ''' <summary>A value typed that the data refuses is told to the user with the grid's (customizable) texts.</summary>
        Private Sub Dgv_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Dgv.DataError
            ' The message box is always shown for commit and parsing errors, and no Error event
            ' comes first, whereas the library's grid raises Error and lets a handler cancel the
            ' message.
            e.ThrowException = False
            If (e.Context And (DataGridViewDataErrorContexts.Commit Or DataGridViewDataErrorContexts.Parsing)) = 0 Then Return
            Dim r = Resources.Customizer
            MessageBox.Show(String.Format(r.GetString("DataErrorCellUpdateUnableToUpdateValue", "Unable to update the data value: {0}"), e.Exception?.Message),
                            r.GetString("DataErrorMessageTitle", "Data Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub
    End Class

    ''' <summary>A grid cell offering its own list of values: editing starts on the item of its value, and the text chosen
    ''' is stored as that item's value (Mono's combo cell does neither).</summary>
    Friend Class ListCell
        Inherits DataGridViewComboBoxCell

        Private ReadOnly Property Items As List(Of ValueListItem)
            Get
                Return DirectCast(DataSource, List(Of ValueListItem))
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, style As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, style)
            DirectCast(DataGridView.EditingControl, ComboBox).SelectedIndex = Items.FindIndex(Function(x) x.DisplayText = CStr(initialFormattedValue))
        End Sub

        Public Overrides Function ParseFormattedValue(formattedValue As Object, style As DataGridViewCellStyle, textConverter As TypeConverter, valueConverter As TypeConverter) As Object
            Dim it = Items.Find(Function(x) x.DisplayText = CStr(formattedValue))
            Return If(it Is Nothing, MyBase.ParseFormattedValue(formattedValue, style, textConverter, valueConverter), it.DataValue)
        End Function

        ''' <summary>The text has the cell's height beside the button: Mono measures it with the grid's font, and draws none
        ''' when the cell's own font is taller.</summary>
        Protected Overrides Function GetContentBounds(graphics As Graphics, cellStyle As DataGridViewCellStyle, rowIndex As Integer) As Rectangle
            Return New Rectangle(1, 0, Math.Max(1, OwningColumn.Width - 20), OwningRow.Height)
        End Function
    End Class

    ''' <summary>A control that offers the bound rows as a list of values (DisplayMember shown, ValueMember kept).</summary>
    Public Class UltraDropDownBase
        Inherits UltraGridBase
        Implements IValueList
        Private m_display As String = ""
        Private m_value As String = ""
        ''' <summary>
        ''' Stored only; nothing here reads it, whereas the library sizes the drop-down to show at
        ''' least this many rows.
        ''' </summary>
        Public Property MinDropDownItems As Integer

        Public Overridable Property DisplayMember As String
            Get
                Return m_display
            End Get
            Set(value As String)
                m_display = If(value, "")
            End Set
        End Property

        Public Overridable Property ValueMember As String
            Get
                Return m_value
            End Get
            Set(value As String)
                m_value = If(value, "")
            End Set
        End Property

        Private m_max As Integer = 8

        ''' <summary>
        ''' On the base and on UltraDropDown this is only kept in m_max; the column drop-downs built
        ''' from the list never get it, unlike the library, which limits the shown rows by it.
        ''' </summary>
        Public Overridable Property MaxDropDownItems As Integer
            Get
                Return m_max
            End Get
            Set(value As Integer)
                m_max = value
            End Set
        End Property

        Friend Function MemberOrFirst(member As String) As String
            If member <> "" OrElse DisplayLayout.Bands(0).Columns.Count = 0 Then Return member
            Return DisplayLayout.Bands(0).Columns(0).Key
        End Function

        Public Function GetListItems() As IList(Of ValueListItem) Implements IValueList.GetListItems
            Dim vm = MemberOrFirst(ValueMember), dm = MemberOrFirst(DisplayMember)
            Dim items As New List(Of ValueListItem)
            For Each r As UltraGridRow In Rows
                items.Add(New ValueListItem With {.DataValue = r.Cells(vm).Value, .DisplayText = r.Cells(dm).Text})
            Next
            Return items
        End Function
    End Class

    ''' <summary>A list of values for grid columns; not shown itself.</summary>
    Public Class UltraDropDown
        Inherits UltraDropDownBase

        Public Sub New()
            Visible = False
        End Sub
    End Class

    ''' <summary>A ComboBox over the bound rows: shows DisplayMember, Value is the chosen row's ValueMember.</summary>
    Public Class UltraCombo
        Inherits UltraDropDownBase
        Public Event ValueChanged As EventHandler
        Friend WithEvents Box As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDown}
        ''' <summary>
        ''' Stored only; the ComboBox never gets it, so typed text keeps its case, unlike the
        ''' library's combo, which converts what is typed.
        ''' </summary>
        Public Property CharacterCasing As CharacterCasing
        ''' <summary>
        ''' Stored only and not applied to the ComboBox, unlike the library, where it changes how
        ''' the combo is drawn.
        ''' </summary>
        Public Property UseFlatMode As DefaultableBoolean
        Private m_lastIndex As Integer = -1

        Public Sub New()
            Controls.Add(Box)
            Height = Box.Height
        End Sub

        Public Overrides Property DisplayMember As String
            Get
                Return MyBase.DisplayMember
            End Get
            Set(value As String)
                MyBase.DisplayMember = value
                If Data IsNot Nothing Then ShowList()
            End Set
        End Property

        Public Overrides Property ValueMember As String
            Get
                Return MyBase.ValueMember
            End Get
            Set(value As String)
                MyBase.ValueMember = value
                If Data IsNot Nothing Then ShowList()
            End Set
        End Property

        Public Overrides Property MaxDropDownItems As Integer
            Get
                Return Box.MaxDropDownItems
            End Get
            Set(value As Integer)
                Box.MaxDropDownItems = Math.Max(1, Math.Min(100, value))
            End Set
        End Property

        Public Property DropDownStyle As UltraComboStyle
            Get
                Return If(Box.DropDownStyle = ComboBoxStyle.DropDownList, UltraComboStyle.DropDownList, UltraComboStyle.DropDown)
            End Get
            Set(value As UltraComboStyle)
                Box.DropDownStyle = If(value = UltraComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Friend Overrides Sub ShowList()
            Box.DataSource = Nothing
            Box.DisplayMember = MemberOrFirst(DisplayMember)
            Box.ValueMember = MemberOrFirst(ValueMember)
            Box.DataSource = Data
            Box.SelectedIndex = -1
            m_lastIndex = -1
        End Sub

        ''' <summary>The drop-down is as wide as the shown columns.</summary>
        Friend Overrides Sub ColumnsChanged()
            Dim w As Integer = DisplayLayout.Bands(0).Columns.InOrder.Where(Function(c) Not c.Hidden).Sum(Function(c) c.Width)
            Box.DropDownWidth = Math.Max(Math.Max(Width, 1), w)
        End Sub

        Friend Overrides Sub LookChanged()
            Dim ra = DisplayLayout.Override.Peek("Row")
            If ra IsNot Nothing AndAlso Not ra.BackColor.IsEmpty Then Box.BackColor = ra.BackColor
        End Sub

        Public ReadOnly Property SelectedRow As UltraGridRow
            Get
                Return If(Box.SelectedIndex >= 0 AndAlso Box.SelectedIndex < Rows.Count, Rows(Box.SelectedIndex), Nothing)
            End Get
        End Property

        Friend Overrides Function IsRowSelected(row As UltraGridRow) As Boolean
            Return SelectedRow Is row
        End Function

        Friend Overrides Sub SelectRow(row As UltraGridRow, selected As Boolean)
            If selected Then Box.SelectedIndex = row.Index Else If SelectedRow Is row Then Box.SelectedIndex = -1
        End Sub

        ''' <summary>The chosen row's ValueMember value (the typed text when no row is chosen); setting it chooses the row with that value.</summary>
        Public Property Value As Object
            Get
                Dim r = SelectedRow
                If r Is Nothing Then Return If(Box.Text = "", Nothing, Box.Text)
                Return r.Cells(MemberOrFirst(ValueMember)).Value
            End Get
            Set(value As Object)
                Dim vm = MemberOrFirst(ValueMember), found As Integer = -1
                If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso vm <> "" Then
                    For i As Integer = 0 To Rows.Count - 1
                        Dim v = Rows(i).Cells(vm).Value
                        If Object.Equals(v, value) OrElse (Not IsDBNull(v) AndAlso v.ToString = value.ToString) Then found = i : Exit For
                    Next
                End If
                Box.SelectedIndex = found
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return If(Box Is Nothing, MyBase.Text, Box.Text)
            End Get
            Set(value As String)
                If Box Is Nothing Then MyBase.Text = value Else Box.Text = value
            End Set
        End Property

        Public Sub PerformAction(action As UltraComboAction)
            ' This toggles, so the Dropdown action closes a list that is already open, whereas the
            ' library's Dropdown action only opens it and closing has its own action.
            If action = UltraComboAction.Dropdown Then Box.DroppedDown = Not Box.DroppedDown
        End Sub

        Private Sub Box_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Box.SelectedIndexChanged
            If Box.SelectedIndex = m_lastIndex Then Return
            m_lastIndex = Box.SelectedIndex
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
