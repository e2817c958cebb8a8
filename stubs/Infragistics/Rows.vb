' Stand-in for Infragistics.Win.UltraWinGrid's rows and cells: one row per item of the bound DataView, kept
' across reloads and sorts (by DataRow) so that their settings stay; the cell reads the row's data.
Imports System.ComponentModel

Namespace Global.Infragistics.Win.UltraWinGrid

    ''' <summary>
    ''' Rows are matched to the bound DataView's items by DataRow, so Sync keeps an existing
    ''' UltraGridRow, with its hidden flag, appearance and cells, across reloads and sorts and only
    ''' renumbers Index. InitializeRow fires for new rows, or for all rows when asked, while m_batch
    ''' is raised by one; it is lowered again even if a handler throws. Cells are made per column on
    ''' first use and read their value straight from the DataRow. A row is hidden by its Hidden flag
    ''' or by the band's column filters, unless RowFilterAction is AppearancesOnly.
    ''' </summary>
    Public Class RowsCollection
        Implements IEnumerable
        Private ReadOnly m_grid As UltraGridBase
        Private m_list As New List(Of UltraGridRow)
        Private m_byData As New Dictionary(Of DataRow, UltraGridRow)

        Friend Sub New(grid As UltraGridBase)
            m_grid = grid
        End Sub

        ''' <summary>Makes the rows follow the bound list again; raises InitializeRow for new rows (or all).</summary>
        Friend Sub Sync(fireAll As Boolean)
            Dim dv As DataView = m_grid.Data
            Dim list As New List(Of UltraGridRow), byData As New Dictionary(Of DataRow, UltraGridRow), fresh As New List(Of UltraGridRow)
            If dv IsNot Nothing Then
                For i As Integer = 0 To dv.Count - 1
                    Dim dr As DataRow = dv(i).Row
                    Dim r As UltraGridRow = Nothing
                    If Not m_byData.TryGetValue(dr, r) Then r = New UltraGridRow(m_grid, dr) : fresh.Add(r)
                    r.Index = i
                    list.Add(r) : byData(dr) = r
                Next
            End If
            m_list = list : m_byData = byData
            m_grid.m_batch += 1
            Try
                For Each r In If(fireAll, list, fresh)
                    m_grid.OnInitializeRow(r)
                Next
            Finally
                m_grid.m_batch -= 1
            End Try
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return m_list(index)
            End Get
        End Property

        ''' <summary>A copy of the rows as an array.</summary>
        Public ReadOnly Property All As Object()
            Get
                Return m_list.ToArray()
            End Get
        End Property

        Public ReadOnly Property VisibleRowCount As Integer
            Get
                Return m_list.Where(Function(r) Not r.HiddenResolved).Count()
            End Get
        End Property

        Public Function GetRowAtVisibleIndex(index As Integer) As UltraGridRow
            Return m_list.Where(Function(r) Not r.HiddenResolved).ElementAtOrDefault(index)
        End Function

        ''' <summary>Reads the bound list again and raises InitializeRow for every row.</summary>
        Public Sub Refresh(action As RefreshRow)
            ' The action argument is not read, so every RefreshRow value reloads and fires
            ' InitializeRow for all rows, whereas in Infragistics the value chooses among
            ' repainting, firing InitializeRow and reloading.
            Sync(True)
            m_grid.RowStatesChanged()
            m_grid.Invalidate(True)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_list.ToList().GetEnumerator()
        End Function
    End Class

    Public Class UltraGridRow
        Friend ReadOnly Grid As UltraGridBase
        Friend ReadOnly DataRow As DataRow
        Friend Index As Integer
        Private m_hidden As Boolean
        Private m_app As Appearance
        Private ReadOnly m_cells As New Dictionary(Of UltraGridColumn, UltraGridCell)
        Public ReadOnly Property Cells As CellsCollection

        Friend Sub New(grid As UltraGridBase, dr As DataRow)
            Me.Grid = grid : DataRow = dr
            Cells = New CellsCollection(Me)
        End Sub

        Friend Function CellOf(col As UltraGridColumn) As UltraGridCell
            Dim c As UltraGridCell = Nothing
            If Not m_cells.TryGetValue(col, c) Then c = New UltraGridCell(Me, col) : m_cells(col) = c
            Return c
        End Function

        Friend ReadOnly Property MadeCells As IEnumerable(Of UltraGridCell)
            Get
                Return m_cells.Values
            End Get
        End Property

        Public ReadOnly Property Band As UltraGridBand
            Get
                Return Grid.DisplayLayout.Bands(0)
            End Get
        End Property

        Public ReadOnly Property ListObject As DataRowView
            Get
                Return If(Grid.Data Is Nothing OrElse Index >= Grid.Data.Count, Nothing, Grid.Data(Index))
            End Get
        End Property

        Public ReadOnly Property Appearance As Appearance
            Get
                If m_app Is Nothing Then
                    m_app = New Appearance
                    AddHandler m_app.Changed, Sub(s, e) Grid.Invalidate(True)
                End If
                Return m_app
            End Get
        End Property

        Friend ReadOnly Property AppearanceIfAny As Appearance
            Get
                Return m_app
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return m_hidden
            End Get
            Set(value As Boolean)
                m_hidden = value : Grid.RowStatesChanged()
            End Set
        End Property

        ''' <summary>True when a column filter of the band rejects the row.</summary>
        Public ReadOnly Property IsFilteredOut As Boolean
            Get
                For Each f As ColumnFilter In Band.ColumnFilters.Filters.Values
                    If Band.Columns.IndexOf(f.Key) >= 0 AndAlso Not f.Passes(DataRow(f.Key)) Then Return True
                Next
                Return False
            End Get
        End Property

        Public ReadOnly Property HiddenResolved As Boolean
            Get
                Return m_hidden OrElse (Band.Override.RowFilterAction <> RowFilterAction.AppearancesOnly AndAlso IsFilteredOut)
            End Get
        End Property

        ''' <summary>Place among the shown rows; -1 when hidden.</summary>
        Public ReadOnly Property VisibleIndex As Integer
            Get
                If HiddenResolved Then Return -1
                Dim n As Integer = 0
                For i As Integer = 0 To Index - 1
                    If Not Grid.Rows(i).HiddenResolved Then n += 1
                Next
                Return n
            End Get
        End Property

        ''' <summary>Deletes the row's data row; the grid follows its bound list.</summary>
        Public Function Delete(displayPrompt As Boolean) As Boolean
            ' displayPrompt is ignored and True is always returned, so no confirmation is shown
            ' and the delete cannot be cancelled, whereas Infragistics asks the user first when
            ' displayPrompt is True.
            DataRow.Delete()
            Return True
        End Function

        Public Property Selected As Boolean
            Get
                Return Grid.IsRowSelected(Me)
            End Get
            Set(value As Boolean)
                Grid.SelectRow(Me, value)
            End Set
        End Property
    End Class

    Public Class CellsCollection
        Private ReadOnly m_row As UltraGridRow

        Friend Sub New(row As UltraGridRow)
            m_row = row
        End Sub

        ''' <summary>The cell of the column given by key or index.</summary>
        Default Public ReadOnly Property Item(key As Object) As UltraGridCell
            Get
                Return m_row.CellOf(m_row.Band.Columns(key))
            End Get
        End Property
    End Class

    Public Class UltraGridCell
        Private ReadOnly m_row As UltraGridRow
        Private ReadOnly m_col As UltraGridColumn
        Private m_list As IValueList
        Private m_editor As EmbeddableEditorBase
        Public Property Style As ColumnStyle

        Friend Sub New(row As UltraGridRow, col As UltraGridColumn)
            m_row = row : m_col = col
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return m_row
            End Get
        End Property

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return m_col
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                Return m_row.DataRow(m_col.Key)
            End Get
        End Property

        ''' <summary>The text shown: through the editor's filter and format, the value list, or the column's Format.</summary>
        Public ReadOnly Property Text As String
            Get
                Return DisplayText(m_col, Value, ListItems)
            End Get
        End Property

        Friend Shared Function DisplayText(col As UltraGridColumn, v As Object, items As IList(Of ValueListItem)) As String
            If col.EditorIfAny IsNot Nothing Then v = col.EditorIfAny.ToEditor(v)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If items IsNot Nothing Then Return If(ValueListItemsCollection.TextOf(items, v), v.ToString)
            Dim ec = col.EditorComponent
            If ec IsNot Nothing AndAlso Not String.IsNullOrEmpty(ec.FormatString) AndAlso TypeOf v Is IFormattable Then
                Return DirectCast(v, IFormattable).ToString(ec.FormatString, If(CType(ec.FormatProvider, IFormatProvider), Globalization.CultureInfo.CurrentCulture))
            End If
            If Not String.IsNullOrEmpty(col.Format) AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(col.Format, Globalization.CultureInfo.CurrentCulture)
            Return v.ToString
        End Function

        ''' <summary>The list this cell offers: its editor's or its own value list, else the column's.</summary>
        Friend ReadOnly Property ListItems As IList(Of ValueListItem)
            Get
                Dim ose = TryCast(m_editor, OptionSetEditor)
                If ose IsNot Nothing AndAlso ose.Owner.Settings.ValueList IsNot Nothing Then Return ose.Owner.Settings.ValueList.ValueListItems
                If m_list IsNot Nothing Then Return m_list.GetListItems()
                Return m_col.ValueList?.GetListItems()
            End Get
        End Property

        Friend ReadOnly Property HasOwnList As Boolean
            Get
                Return m_list IsNot Nothing OrElse TypeOf m_editor Is OptionSetEditor
            End Get
        End Property

        Public Property ValueList As IValueList
            Get
                Return m_list
            End Get
            Set(value As IValueList)
                m_list = value : m_row.Grid.RowStatesChanged()
            End Set
        End Property

        Public Property Editor As EmbeddableEditorBase
            Get
                Return m_editor
            End Get
            Set(value As EmbeddableEditorBase)
                m_editor = value : m_row.Grid.RowStatesChanged()
            End Set
        End Property

        Public ReadOnly Property IsInEditMode As Boolean
            Get
                Return m_row.Grid.EditText(Me) IsNot Nothing
            End Get
        End Property

        ''' <summary>The editor in use, reading the text being typed in the cell.</summary>
        Public ReadOnly Property EditorResolved As EmbeddableEditorBase
            Get
                Dim src As EmbeddableEditorBase = If(m_editor, m_col.EditorIfAny)
                Return New EmbeddableEditorBase With {.ExpectedType = src?.ExpectedType, .DataFilter = src?.DataFilter, .OwnerType = m_col.DataType,
                                                      .EditText = Function() m_row.Grid.EditText(Me)}
            End Get
        End Property

        Public Sub ResolveAppearance(ByRef appData As AppearanceData)
            Dim o = m_col.Band.Override
            appData = ColumnHeader.Resolve(m_col.Band.Layout, o.Peek("Row"), o.Peek("Cell"), m_col.CellAppearanceIfAny, m_row.AppearanceIfAny)
        End Sub
    End Class

    ''' <summary>The element showing a grid row.</summary>
    Public Class RowUIElement
        Inherits UIElement
        Private ReadOnly m_row As UltraGridRow

        Friend Sub New(row As UltraGridRow)
            m_row = row
        End Sub

        Public Function GetContext(type As Type) As Object
            Return If(type.IsInstanceOfType(m_row), m_row, Nothing)
        End Function
    End Class

End Namespace
