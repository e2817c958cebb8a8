' Stands in for Word's Tables, Table, Rows, Row, Columns, Column, Cells and Cell (interop_Office97_Word).
' Numbering is 1-based as in Word; a missing number throws. Changing a table needs the document unprotected.

Public Class Tables
    Private ReadOnly Doc As Document

    Friend Sub New(d As Document)
        Doc = d
    End Sub

    Private Function All() As List(Of Table)
        Return (From c In Doc.Body.Text Let t = Doc.TableOf(c) Where t IsNot Nothing Select t).ToList()
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return All().Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As Table
        Get
            Dim a = All()
            ' An index out of range throws ArgumentException in this stub, whereas Word's interop
            ' raises a COMException with this message; Rows, Columns and Cells below do the same.
            If Index < 1 OrElse Index > a.Count Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return a(Index - 1)
        End Get
    End Property

    ''' <summary>An empty table of NumRows by NumColumns replaces the range's text.</summary>
    Public Function Add(Range As Range, NumRows As Integer, NumColumns As Integer) As Table
        Dim t As New Table(Doc, NumRows, NumColumns)
        Range.Text = Doc.NewMarker(t)
        If Not Doc.Body.Text.EndsWith(ControlChars.Cr) Then Doc.Body.Text &= ControlChars.Cr
        Return t
    End Function
End Class

Public Class Table
    Friend ReadOnly Doc As Document
    Friend ReadOnly RowList As New List(Of Row)
    Friend Width As Integer

    Friend Sub New(d As Document, rows As Integer, cols As Integer)
        Doc = d
        Width = cols
        For i = 1 To rows
            AddRow(Enumerable.Empty(Of String)())
        Next
    End Sub

    Friend Function AddRow(texts As IEnumerable(Of String), Optional at As Integer = -1) As Row
        Dim r As New Row(Me)
        Dim a = texts.ToList()
        For i = 0 To Math.Max(Width, a.Count) - 1
            r.CellList.Add(New Cell(New Story(Doc, If(i < a.Count, a(i), ""))))
        Next
        Width = Math.Max(Width, a.Count)
        RowList.Insert(If(at < 0, RowList.Count, at), r)
        Return r
    End Function

    Friend Function AllCells() As IEnumerable(Of Cell)
        Return RowList.SelectMany(Function(r) r.CellList)
    End Function

    Public ReadOnly Property Rows As Rows
        Get
            Return New Rows(Me)
        End Get
    End Property

    Public ReadOnly Property Columns As Columns
        Get
            Return New Columns(Me)
        End Get
    End Property
End Class

Public Class Rows
    Private ReadOnly T As Table

    Friend Sub New(t As Table)
        Me.T = t
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return T.RowList.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As Row
        Get
            If Index < 1 OrElse Index > T.RowList.Count Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return T.RowList(Index - 1)
        End Get
    End Property

    ''' <summary>A new empty row at the end, or before BeforeRow.</summary>
    Public Function Add(Optional BeforeRow As Object = Nothing) As Row
        T.Doc.CheckEditable()
        Return T.AddRow(Enumerable.Empty(Of String)(), If(TypeOf BeforeRow Is Row, T.RowList.IndexOf(DirectCast(BeforeRow, Row)), -1))
    End Function
End Class

Public Class Row
    Private ReadOnly T As Table
    Friend ReadOnly CellList As New List(Of Cell)

    Friend Sub New(t As Table)
        Me.T = t
    End Sub

    Public ReadOnly Property Cells As Cells
        Get
            Return New Cells(CellList)
        End Get
    End Property

    Public Sub Delete()
        T.Doc.CheckEditable()
        T.RowList.Remove(Me)
    End Sub
End Class

Public Class Columns
    Private ReadOnly T As Table

    Friend Sub New(t As Table)
        Me.T = t
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return T.Width
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As Column
        Get
            If Index < 1 OrElse Index > T.Width Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return New Column(T, Index)
        End Get
    End Property

    ''' <summary>A new empty column at the right.</summary>
    Public Sub Add(Optional BeforeColumn As Object = Nothing)
        ' BeforeColumn is ignored here: the new empty column always goes at the right end of every
        ' row, unlike Word, which inserts it to the left of BeforeColumn when one is given.
        T.Doc.CheckEditable()
        T.Width += 1
        For Each r In T.RowList
            r.CellList.Add(New Cell(New Story(T.Doc)))
        Next
    End Sub
End Class

Public Class Column
    Private ReadOnly T As Table
    Private ReadOnly Index As Integer

    Friend Sub New(t As Table, index As Integer)
        Me.T = t
        Me.Index = index
    End Sub

    Public Sub Delete()
        T.Doc.CheckEditable()
        For Each r In T.RowList
            If r.CellList.Count >= Index Then r.CellList.RemoveAt(Index - 1)
        Next
        T.Width -= 1
    End Sub
End Class

Public Class Cells
    Private ReadOnly List As List(Of Cell)

    Friend Sub New(l As List(Of Cell))
        List = l
    End Sub

    Default Public ReadOnly Property Item(Index As Integer) As Cell
        Get
            If Index < 1 OrElse Index > List.Count Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return List(Index - 1)
        End Get
    End Property
End Class

Public Class Cell
    Friend ReadOnly Story As Story

    Friend Sub New(s As Story)
        Story = s
    End Sub

    Public ReadOnly Property Range As Range
        Get
            Return New Range(Story, 0, Story.Text.Length, True)
        End Get
    End Property
End Class
