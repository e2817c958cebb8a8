' Stand-in for Infragistics.Win.UltraWinGrid's object model: layout, override, band, columns and headers,
' column filters, rows and cells, over the DataView the grid is bound to. The controls that show it are in Grid.vb.
Imports System.ComponentModel

Namespace Global.Infragistics.Win.UltraWinGrid

    ''' <summary>
    ''' Holds the grid's look, columns, sort order and filters, and reports each change to the
    ''' owning grid through the layout as a look, column or row-state change, unless the layout is a
    ''' detached export copy. Unlike UltraWinGrid, the model holds a single band, and its enums
    ''' carry only some of the library's members.
    ''' </summary>
    Public Enum Activation
        AllowEdit
        NoEdit
        Disabled
    End Enum
    Public Enum AllowAddNew
        [Default]
        No
    End Enum
    Public Enum AllowColSizing
        [Default]
        Free
        Synchronized
    End Enum
    Public Enum AllowGroupMoving
        [Default]
        NotAllowed
    End Enum
    Public Enum AllowGroupSwapping
        [Default]
        NotAllowed
    End Enum
    Public Enum CellClickAction
        [Default]
        EditAndSelectText
    End Enum
    Public Enum ColumnStyle
        [Default]
        DropDownList
    End Enum
    Public Enum FilterComparisionOperator
        GreaterThanOrEqualTo
        LessThanOrEqualTo
        StartsWith
    End Enum
    Public Enum FilterLogicalOperator
        [And]
        [Or]
    End Enum
    Public Enum FilterUIType
        [Default]
        FilterRow
    End Enum
    Public Enum HeaderClickAction
        [Default]
        SortSingle
        SortMulti
    End Enum
    Public Enum MergedCellStyle
        [Default]
        Always
    End Enum
    Public Enum PerformAutoSizeType
        VisibleRows
    End Enum
    Public Enum RefreshRow
        ReloadData
        FireInitializeRow
    End Enum
    Public Enum RowFilterAction
        [Default]
        AppearancesOnly
        HideFilteredOutRows
    End Enum
    Public Enum RowFilterMode
        [Default]
        AllRowsInBand
    End Enum
    Public Enum RowSizing
        [Default]
        Fixed
    End Enum
    Public Enum RowSizingArea
        [Default]
        EntireRow
    End Enum
    Public Enum ScrollBounds
        ScrollToLastItem
        ScrollToFill
    End Enum
    Public Enum ScrollStyle
        Deferred
        Immediate
    End Enum
    Public Enum SelectType
        [Default]
        [Single]
    End Enum
    Public Enum SortIndicator
        None
        Ascending
    End Enum
    Public Enum ViewStyle
        [Default]
        SingleBand
    End Enum

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    ''' <summary>The grid's look and its one band (the code binds flat tables).</summary>
    Public Class UltraGridLayout
        Friend ReadOnly Owner As UltraGridBase
        ''' <summary>False for the copy an Excel export works on: changes to it do not reach the grid.</summary>
        Friend ReadOnly Live As Boolean
        Private m_app As Appearance
        Private m_caption As Appearance
        Public ReadOnly Property Bands As BandsCollection
        Public ReadOnly Property Override As UltraGridOverride
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public Property ScrollStyle As ScrollStyle
        Public Property ScrollBounds As ScrollBounds
        Public Property BorderStyle As UIElementBorderStyle
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ViewStyle As ViewStyle

        Friend Sub New(owner As UltraGridBase, live As Boolean)
            Me.Owner = owner
            Me.Live = live
            Override = New UltraGridOverride(Me)
            Bands = New BandsCollection(New UltraGridBand(Me))
        End Sub

        Public ReadOnly Property Grid As UltraGridBase
            Get
                Return Owner
            End Get
        End Property

        Public Property Appearance As Appearance
            Get
                If m_app Is Nothing Then m_app = Watch(New Appearance)
                Return m_app
            End Get
            Set(value As Appearance)
                m_app = Watch(value) : Changed()
            End Set
        End Property

        Public ReadOnly Property CaptionAppearance As Appearance
            Get
                If m_caption Is Nothing Then m_caption = Watch(New Appearance)
                Return m_caption
            End Get
        End Property

        Friend Function Watch(a As Appearance) As Appearance
            If a IsNot Nothing Then AddHandler a.Changed, Sub(s, e) Changed()
            Return a
        End Function

        ''' <summary>A look setting changed: the grid shows it again.</summary>
        Friend Sub Changed()
            If Live AndAlso Owner IsNot Nothing Then Owner.LookChanged()
        End Sub

        ''' <summary>A column's shape (caption, position, width, hiding, list...) changed.</summary>
        Friend Sub ColumnsChanged()
            If Live AndAlso Owner IsNot Nothing Then Owner.ColumnsChanged()
        End Sub

        ''' <summary>Filters or row hiding changed.</summary>
        Friend Sub RowsChanged()
            If Live AndAlso Owner IsNot Nothing Then Owner.RowStatesChanged()
        End Sub

        ''' <summary>A detached copy of the columns' settings (key, caption, order, hiding, width, format, list).</summary>
        Friend Function CopyForExport() As UltraGridLayout
            Dim c As New UltraGridLayout(Owner, False)
            For Each col As UltraGridColumn In Bands(0).Columns.InOrder
                Dim n = c.Bands(0).Columns.AddColumn(col.Key, col.DataType)
                n.Header.Caption = col.Header.Caption
                n.Hidden = col.Hidden : n.Width = col.Width : n.Format = col.Format
                n.ValueList = col.ValueList : n.MergedCellStyle = col.MergedCellStyle : n.Source = col
            Next
            Return c
        End Function
    End Class

    Public Class UltraGridOverride
        Private ReadOnly m_layout As UltraGridLayout
        Private ReadOnly m_apps As New Dictionary(Of String, Appearance)
        Private m_headerClick As HeaderClickAction
        Private m_minRowHeight As Integer
        Public Property FilterUIType As FilterUIType
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property HeaderStyle As HeaderStyle
        Public Property WrapHeaderText As DefaultableBoolean
        Public Property RowSizing As RowSizing
        Public Property RowSizingArea As RowSizingArea
        Public Property AllowColSizing As AllowColSizing
        Public Property NullText As String
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property RowFilterMode As RowFilterMode
        Public Property SelectTypeRow As SelectType
        Public Property SelectTypeCell As SelectType
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowGroupBy As DefaultableBoolean
        Public Property AllowGroupMoving As AllowGroupMoving
        Public Property AllowGroupSwapping As AllowGroupSwapping
        Public Property RowSelectors As DefaultableBoolean
        Private m_filterAction As RowFilterAction

        Friend Sub New(layout As UltraGridLayout)
            m_layout = layout
        End Sub

        Private Function A(name As String) As Appearance
            Dim r As Appearance = Nothing
            If Not m_apps.TryGetValue(name, r) Then
                r = m_layout.Watch(New Appearance)
                m_apps(name) = r
            End If
            Return r
        End Function

        Private Sub SetA(name As String, value As Appearance)
            m_apps(name) = m_layout.Watch(value)
            m_layout.Changed()
        End Sub

        ''' <summary>The appearance when one was made or given, else Nothing (for resolving looks).</summary>
        Friend Function Peek(name As String) As Appearance
            Dim r As Appearance = Nothing
            m_apps.TryGetValue(name, r)
            Return r
        End Function

        Public Property ActiveCellAppearance As Appearance
            Get
                Return A("ActiveCell")
            End Get
            Set(value As Appearance)
                SetA("ActiveCell", value)
            End Set
        End Property

        Public Property ActiveRowAppearance As Appearance
            Get
                Return A("ActiveRow")
            End Get
            Set(value As Appearance)
                SetA("ActiveRow", value)
            End Set
        End Property

        Public Property CardAreaAppearance As Appearance
            Get
                Return A("CardArea")
            End Get
            Set(value As Appearance)
                SetA("CardArea", value)
            End Set
        End Property

        Public Property CellAppearance As Appearance
            Get
                Return A("Cell")
            End Get
            Set(value As Appearance)
                SetA("Cell", value)
            End Set
        End Property

        Public Property GroupByRowAppearance As Appearance
            Get
                Return A("GroupByRow")
            End Get
            Set(value As Appearance)
                SetA("GroupByRow", value)
            End Set
        End Property

        Public Property HeaderAppearance As Appearance
            Get
                Return A("Header")
            End Get
            Set(value As Appearance)
                SetA("Header", value)
            End Set
        End Property

        Public Property RowAppearance As Appearance
            Get
                Return A("Row")
            End Get
            Set(value As Appearance)
                SetA("Row", value)
            End Set
        End Property

        Public Property TemplateAddRowAppearance As Appearance
            Get
                Return A("TemplateAddRow")
            End Get
            Set(value As Appearance)
                SetA("TemplateAddRow", value)
            End Set
        End Property

        Public ReadOnly Property SelectedRowAppearance As Appearance
            Get
                Return A("SelectedRow")
            End Get
        End Property

        Public ReadOnly Property RowSelectorAppearance As Appearance
            Get
                Return A("RowSelector")
            End Get
        End Property

        Public ReadOnly Property RowAlternateAppearance As Appearance
            Get
                Return A("RowAlternate")
            End Get
        End Property

        Public Property HeaderClickAction As HeaderClickAction
            Get
                Return m_headerClick
            End Get
            Set(value As HeaderClickAction)
                m_headerClick = value : m_layout.ColumnsChanged()
            End Set
        End Property

        Public Property MinRowHeight As Integer
            Get
                Return m_minRowHeight
            End Get
            Set(value As Integer)
                m_minRowHeight = value : m_layout.Changed()
            End Set
        End Property

        Public Property RowFilterAction As RowFilterAction
            Get
                Return m_filterAction
            End Get
            Set(value As RowFilterAction)
                m_filterAction = value : m_layout.RowsChanged()
            End Set
        End Property
    End Class

    Public Class BandsCollection
        Private ReadOnly m_band As UltraGridBand

        Friend Sub New(band As UltraGridBand)
            m_band = band
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridBand
            Get
                ' Only index 0 is served here. UltraWinGrid keeps one band per level of
                ' hierarchical data, so other indexes can be valid there.
                If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index), "The grid has one band.")
                Return m_band
            End Get
        End Property
    End Class

    Public Class UltraGridBand
        Friend ReadOnly Layout As UltraGridLayout
        Private m_headersVisible As Boolean = True
        Public ReadOnly Property Columns As ColumnsCollection
        Public ReadOnly Property ColumnFilters As ColumnFiltersCollection
        Public Property ColHeaderLines As Integer = 1
        Friend ReadOnly SortedColumns As New List(Of UltraGridColumn)

        Friend Sub New(layout As UltraGridLayout)
            Me.Layout = layout
            Columns = New ColumnsCollection(Me)
            ColumnFilters = New ColumnFiltersCollection(Me)
        End Sub

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return Layout.Override
            End Get
        End Property

        Public Property ColHeadersVisible As Boolean
            Get
                Return m_headersVisible
            End Get
            Set(value As Boolean)
                m_headersVisible = value : Layout.Changed()
            End Set
        End Property

        Public ReadOnly Property RowSelectorWidthResolved As Integer
            Get
                Return If(Layout.Owner Is Nothing, 0, Layout.Owner.RowSelectorWidth)
            End Get
        End Property
    End Class

    Public Class ColumnEnumerator
        Implements IEnumerator
        Private ReadOnly m_list As List(Of UltraGridColumn)
        Private m_i As Integer = -1

        Friend Sub New(list As List(Of UltraGridColumn))
            m_list = New List(Of UltraGridColumn)(list)
        End Sub

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            m_i += 1
            Return m_i < m_list.Count
        End Function

        Public ReadOnly Property Current As UltraGridColumn
            Get
                Return m_list(m_i)
            End Get
        End Property

        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Sub Reset() Implements IEnumerator.Reset
            m_i = -1
        End Sub
    End Class

    ''' <summary>The band's columns, by key (case-insensitive) or index; VisiblePosition is the place in InOrder.</summary>
    Public Class ColumnsCollection
        Implements IEnumerable
        Friend ReadOnly Band As UltraGridBand
        Private ReadOnly m_cols As New List(Of UltraGridColumn)
        ''' <summary>The columns in the order they show.</summary>
        Friend ReadOnly InOrder As New List(Of UltraGridColumn)

        Friend Sub New(band As UltraGridBand)
            Me.Band = band
        End Sub

        Friend Function AddColumn(key As String, type As Type) As UltraGridColumn
            Dim c As New UltraGridColumn(Band, key, type, m_cols.Count)
            m_cols.Add(c) : InOrder.Add(c)
            Return c
        End Function

        Friend Sub Clear()
            m_cols.Clear() : InOrder.Clear() : Band.SortedColumns.Clear() : Band.ColumnFilters.Filters.Clear()
        End Sub

        Default Public ReadOnly Property Item(key As Object) As UltraGridColumn
            Get
                If TypeOf key Is String Then
                    Dim i As Integer = IndexOf(key)
                    If i < 0 Then Throw New ArgumentException("Key not found: " & CStr(key), NameOf(key))
                    Return m_cols(i)
                End If
                Return m_cols(CInt(key))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_cols.Count
            End Get
        End Property

        ''' <summary>Index of a column given by key or by itself; -1 when absent.</summary>
        Public Function IndexOf(key As Object) As Integer
            If TypeOf key Is UltraGridColumn Then Return m_cols.IndexOf(DirectCast(key, UltraGridColumn))
            Return m_cols.FindIndex(Function(c) String.Equals(c.Key, CStr(key), StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetEnumerator() As ColumnEnumerator
            Return New ColumnEnumerator(m_cols)
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ColumnHeader
        Private ReadOnly m_col As UltraGridColumn
        Private m_caption As String

        Friend Sub New(col As UltraGridColumn)
            m_col = col
        End Sub

        Public Property Caption As String
            Get
                Return If(m_caption, m_col.Key)
            End Get
            Set(value As String)
                m_caption = value : m_col.Band.Layout.ColumnsChanged()
            End Set
        End Property

        ''' <summary>The column's place among the shown columns; setting it moves the column there.</summary>
        Public Property VisiblePosition As Integer
            Get
                Return m_col.Band.Columns.InOrder.IndexOf(m_col)
            End Get
            Set(value As Integer)
                Dim order = m_col.Band.Columns.InOrder
                order.Remove(m_col)
                order.Insert(Math.Max(0, Math.Min(value, order.Count)), m_col)
                m_col.Band.Layout.ColumnsChanged()
            End Set
        End Property

        Public Sub ResolveAppearance(ByRef appData As AppearanceData)
            ' Only font data is resolved here, from the header layer laid over the grid's font.
            ' UltraWinGrid's ResolveAppearance also fills in colors, alignment and the other
            ' appearance properties.
            appData = Resolve(m_col.Band.Layout, m_col.Band.Layout.Override.Peek("Header"))
        End Sub

        ''' <summary>The font data of the given layers over the grid's font.</summary>
        Friend Shared Function Resolve(layout As UltraGridLayout, ParamArray apps As Appearance()) As AppearanceData
            Dim r As New AppearanceData With {.FontData = New FontData}
            For Each a In apps
                If a IsNot Nothing AndAlso a.FontData.IsSet Then a.FontData.MergeInto(r.FontData) : r.HasFontData = True
            Next
            If r.HasFontData AndAlso layout.Owner IsNot Nothing Then
                Dim f As Font = layout.Owner.Font
                Dim fill As New FontData With {.Name = f.FontFamily.Name, .SizeInPoints = f.SizeInPoints}
                r.FontData.MergeInto(fill)
                r.FontData = fill
            End If
            Return r
        End Function
    End Class

    Public Class UltraGridColumn
        Friend ReadOnly Band As UltraGridBand
        Friend ReadOnly DataType As Type
        Friend ReadOnly Index As Integer
        ''' <summary>In an export copy: the grid's own column.</summary>
        Friend Source As UltraGridColumn
        Private m_hidden As Boolean
        Private m_width As Integer = 100
        Private m_activation As Activation
        Private m_cellApp As Appearance
        Private m_format As String
        Private m_valueList As IValueList
        Private m_sort As SortIndicator
        Private m_multi As DefaultableBoolean
        Private m_editor As EmbeddableEditorBase
        Private m_editorComponent As UltraWinEditors.UltraCurrencyEditor
        Public ReadOnly Property Key As String
        Public ReadOnly Property Header As ColumnHeader
        Public Property Style As ColumnStyle
        Public Property MergedCellStyle As MergedCellStyle
        Public Property UseEditorMaskSettings As Boolean

        Friend Sub New(band As UltraGridBand, key As String, type As Type, index As Integer)
            Me.Band = band : Me.Key = key : DataType = type : Me.Index = index
            Header = New ColumnHeader(Me)
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
            Get
                Return Band.Layout
            End Get
        End Property

        Private Sub Changed()
            Band.Layout.ColumnsChanged()
        End Sub

        Public Property Hidden As Boolean
            Get
                Return m_hidden
            End Get
            Set(value As Boolean)
                m_hidden = value : Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_width
            End Get
            Set(value As Integer)
                m_width = value : Changed()
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return m_activation
            End Get
            Set(value As Activation)
                m_activation = value : Changed()
            End Set
        End Property

        Public Property Format As String
            Get
                Return m_format
            End Get
            Set(value As String)
                m_format = value : Changed()
            End Set
        End Property

        Public Property ValueList As IValueList
            Get
                Return m_valueList
            End Get
            Set(value As IValueList)
                m_valueList = value : Changed()
            End Set
        End Property

        Public Property CellMultiLine As DefaultableBoolean
            Get
                Return m_multi
            End Get
            Set(value As DefaultableBoolean)
                m_multi = value : Changed()
            End Set
        End Property

        ''' <summary>Ascending sorts the rows by this column (after the columns sorted before it).</summary>
        Public Property SortIndicator As SortIndicator
            Get
                Return m_sort
            End Get
            Set(value As SortIndicator)
                m_sort = value
                Band.SortedColumns.Remove(Me)
                If value = SortIndicator.Ascending Then Band.SortedColumns.Add(Me)
                If Band.Layout.Live AndAlso Band.Layout.Owner IsNot Nothing Then Band.Layout.Owner.ApplySort()
            End Set
        End Property

        Public ReadOnly Property CellAppearance As Appearance
            Get
                If m_cellApp Is Nothing Then m_cellApp = Band.Layout.Watch(New Appearance)
                Return m_cellApp
            End Get
        End Property

        Friend ReadOnly Property CellAppearanceIfAny As Appearance
            Get
                Return m_cellApp
            End Get
        End Property

        ''' <summary>An amount editor giving the column its mask and display format.</summary>
        Public Property EditorComponent As UltraWinEditors.UltraCurrencyEditor
            Get
                Return m_editorComponent
            End Get
            Set(value As UltraWinEditors.UltraCurrencyEditor)
                m_editorComponent = value : Changed()
            End Set
        End Property

        Public ReadOnly Property Editor As EmbeddableEditorBase
            Get
                If m_editor Is Nothing Then m_editor = New EmbeddableEditorBase With {.OwnerType = DataType}
                Return m_editor
            End Get
        End Property

        Friend ReadOnly Property EditorIfAny As EmbeddableEditorBase
            Get
                Return m_editor
            End Get
        End Property

        ''' <summary>The width that fits the header (when asked) and the text of the shown rows.</summary>
        Public Function CalculateAutoResizeWidth(type As PerformAutoSizeType, includeHeader As Boolean) As Integer
            ' The type argument is ignored. Every row that is not hidden is measured, not only the
            ' rows in view as VisibleRows means in UltraWinGrid, and 12 pixels are added to the
            ' widest text.
            Dim grid As UltraGridBase = Band.Layout.Owner
            If grid Is Nothing Then Return Width
            Dim own As UltraGridColumn = If(Source, Me)
            Dim w As Single = 0
            Using g As Graphics = grid.CreateGraphics()
                If includeHeader Then w = g.MeasureString(Header.Caption, grid.Font).Width
                For Each r As UltraGridRow In grid.Rows
                    If Not r.HiddenResolved Then w = Math.Max(w, g.MeasureString(r.Cells(own.Key).Text, grid.Font).Width)
                Next
            End Using
            Return CInt(Math.Ceiling(w)) + 12
        End Function
    End Class

    Public Class FilterCondition
        Private ReadOnly m_owner As ColumnFilter
        Private m_op As FilterComparisionOperator
        Private m_value As Object

        Friend Sub New(owner As ColumnFilter, op As FilterComparisionOperator, value As Object)
            m_owner = owner : m_op = op : m_value = value
        End Sub

        Public Property ComparisionOperator As FilterComparisionOperator
            Get
                Return m_op
            End Get
            Set(value As FilterComparisionOperator)
                m_op = value : m_owner.Changed()
            End Set
        End Property

        Public Property CompareValue As Object
            Get
                Return m_value
            End Get
            Set(value As Object)
                m_value = value : m_owner.Changed()
            End Set
        End Property

        ''' <summary>Whether a cell value meets the condition (an empty cell never does); StartsWith compares the value's text.</summary>
        Friend Function Meets(value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) OrElse m_value Is Nothing OrElse IsDBNull(m_value) Then Return False
            If m_op = FilterComparisionOperator.StartsWith Then Return value.ToString.StartsWith(m_value.ToString, StringComparison.CurrentCultureIgnoreCase)
            Dim cmp As Integer
            Try
                cmp = Comparer.Default.Compare(value, System.Convert.ChangeType(m_value, value.GetType))
            Catch ex As Exception
                cmp = String.Compare(value.ToString, m_value.ToString, StringComparison.CurrentCultureIgnoreCase)
            End Try
            Return If(m_op = FilterComparisionOperator.GreaterThanOrEqualTo, cmp >= 0, cmp <= 0)
        End Function
    End Class

    Public Class FilterConditionsCollection
        Private ReadOnly m_owner As ColumnFilter
        Friend ReadOnly List As New List(Of FilterCondition)

        Friend Sub New(owner As ColumnFilter)
            m_owner = owner
        End Sub

        Public Sub Add(op As FilterComparisionOperator, compareValue As Object)
            List.Add(New FilterCondition(m_owner, op, compareValue))
            m_owner.Changed()
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As FilterCondition
            Get
                Return List(index)
            End Get
        End Property
    End Class

    Public Class ColumnFilter
        Private ReadOnly m_band As UltraGridBand
        Private m_op As FilterLogicalOperator
        Friend ReadOnly Key As String
        Public ReadOnly Property FilterConditions As FilterConditionsCollection

        Friend Sub New(band As UltraGridBand, key As String)
            m_band = band : Me.Key = key
            FilterConditions = New FilterConditionsCollection(Me)
        End Sub

        Public Property LogicalOperator As FilterLogicalOperator
            Get
                Return m_op
            End Get
            Set(value As FilterLogicalOperator)
                m_op = value : Changed()
            End Set
        End Property

        Friend Sub Changed()
            m_band.Layout.RowsChanged()
        End Sub

        Friend Function Passes(value As Object) As Boolean
            Dim conds = FilterConditions.List
            If conds.Count = 0 Then Return True
            If m_op = FilterLogicalOperator.Or Then Return conds.Any(Function(c) c.Meets(value))
            Return conds.All(Function(c) c.Meets(value))
        End Function
    End Class

    Public Class ColumnFiltersCollection
        Private ReadOnly m_band As UltraGridBand
        Friend ReadOnly Filters As New Dictionary(Of String, ColumnFilter)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(band As UltraGridBand)
            m_band = band
        End Sub

        Default Public ReadOnly Property Item(key As Object) As ColumnFilter
            Get
                Dim k As String = If(TypeOf key Is UltraGridColumn, DirectCast(key, UltraGridColumn).Key, m_band.Columns(key).Key)
                Dim f As ColumnFilter = Nothing
                If Not Filters.TryGetValue(k, f) Then
                    f = New ColumnFilter(m_band, k)
                    Filters(k) = f
                End If
                Return f
            End Get
        End Property

        Public Sub ClearAllFilters()
            Filters.Clear()
            m_band.Layout.RowsChanged()
        End Sub
    End Class

End Namespace
