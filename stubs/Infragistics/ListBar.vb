' Stand-in for Infragistics.Win.UltraWinListBar: a bar of groups, each a header button that opens its list of
' clickable items (buttons with text and image); clicking an item raises ItemSelected.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace Global.Infragistics.Win.UltraWinListBar

    ''' <summary>
    ''' Groups and items sit in keyed lists whose inserts and removals call the owning bar's
    ''' Rebuild; a group's Items get that owner when the group is added. Rebuild disposes every
    ''' child control and recreates one header button per group, plus a flow panel of the open
    ''' group's items. Header clicks change the open group and rebuild, and item clicks raise
    ''' ItemSelected. OnLayout stacks headers up to the open one at the top and the rest at the
    ''' bottom, with the panel between, and no rebuild runs between BeginInit and EndInit.
    ''' </summary>
    Public Class Item
        Public Property Appearance As Appearance
        Public Property Key As String
        Public Property Tag As Object
        Public Property Text As String
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As Item

        Friend Sub New(item As Item)
            Me.Item = item
        End Sub
    End Class

    Public Delegate Sub ItemEventHandler(sender As Object, e As ItemEventArgs)

    ''' <summary>A keyed collection (by Key, or by position) that tells its bar when it changes.</summary>
    Public Class KeyedList(Of T)
        Inherits Collection(Of T)
        Friend Owner As UltraListBar
        Private ReadOnly m_key As Func(Of T, String)

        Friend Sub New(key As Func(Of T, String))
            m_key = key
        End Sub

        Default Public Overloads ReadOnly Property Item(key As Object) As T
            Get
                If TypeOf key Is String Then
                    For Each x In Me
                        If String.Equals(m_key(x), CStr(key), StringComparison.OrdinalIgnoreCase) Then Return x
                    Next
                    Throw New ArgumentException("Key not found: " & CStr(key))
                End If
                Return MyBase.Item(CInt(key))
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Owner?.Rebuild()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Owner?.Rebuild()
        End Sub
    End Class

    Public Class ItemsCollection
        Inherits KeyedList(Of Item)

        Friend Sub New()
            MyBase.New(Function(i) i.Key)
        End Sub
    End Class

    Public Class GroupsCollection
        Inherits KeyedList(Of Group)

        Friend Sub New()
            MyBase.New(Function(g) g.Key)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Group)
            item.Items.Owner = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class Group
        Public Property Appearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property ItemAppearance As Appearance
        Public ReadOnly Property Items As New ItemsCollection
        Public Property Key As String
        Public Property Tag As Object
        Public Property Text As String
        Friend ReadOnly Selected As Boolean

        Public Sub New()
        End Sub

        ''' <summary>selected: this group starts open.</summary>
        Public Sub New(selected As Boolean)
            Me.Selected = selected
        End Sub
    End Class

    Public Class UltraListBar
        Inherits Control
        Implements ISupportInitialize
        Public Event ItemSelected As ItemEventHandler
        Public ReadOnly Property Groups As New GroupsCollection
        Public Property Appearance As Appearance
        Public Property HeaderAppearance As Appearance
        ''' <summary>
        ''' BorderStyle, ShowContextMenus and UseFlatMode are only stored in this stub: Rebuild and
        ''' OnLayout never read them, unlike the Infragistics control, which draws and behaves by
        ''' them.
        ''' </summary>
        Public Property BorderStyle As UIElementBorderStyle
        Public Property ShowContextMenus As Boolean
        Public Property UseFlatMode As DefaultableBoolean
        Private m_open As Group
        Private m_init As Boolean

        Public Sub New()
            Groups.Owner = Me
        End Sub

        ''' <summary>Builds the bar again: a header button per group, and the open group's items as buttons.</summary>
        Friend Sub Rebuild()
            If m_init Then Return
            SuspendLayout()
            While Controls.Count > 0
                Controls(0).Dispose()
            End While
            If m_open Is Nothing OrElse Not Groups.Contains(m_open) Then m_open = If(Groups.FirstOrDefault(Function(g) g.Selected), Groups.FirstOrDefault())
            If Appearance IsNot Nothing Then Appearance.ApplyTo(Me)
            For Each g As Group In Groups
                Dim h As New Button With {.Text = g.Text, .Tag = g, .Height = Font.Height + 10}
                If HeaderAppearance IsNot Nothing Then HeaderAppearance.ApplyTo(h)
                If g.HeaderAppearance IsNot Nothing Then g.HeaderAppearance.ApplyTo(h)
                AddHandler h.Click, Sub(s, e)
                                        m_open = DirectCast(DirectCast(s, Button).Tag, Group)
                                        Rebuild()
                                    End Sub
                Controls.Add(h)
            Next
            If m_open IsNot Nothing Then
                Dim pnl As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
                If m_open.Appearance IsNot Nothing Then m_open.Appearance.ApplyTo(pnl)
                For Each it As Item In m_open.Items
                    Dim b As New Button With {.Text = it.Text, .Tag = it, .FlatStyle = FlatStyle.Flat, .TextImageRelation = TextImageRelation.ImageAboveText,
                                              .Width = Math.Max(60, ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 6)}
                    b.FlatAppearance.BorderSize = 0
                    If m_open.ItemAppearance IsNot Nothing Then m_open.ItemAppearance.ApplyTo(b)
                    If it.Appearance IsNot Nothing Then it.Appearance.ApplyTo(b)
                    ' the bar's width, the text wrapped under the image
                    b.Height = If(b.Image Is Nothing, 0, b.Image.Height) + TextRenderer.MeasureText(b.Text, b.Font, New Size(b.Width - 8, 0), TextFormatFlags.WordBreak).Height + 12
                    AddHandler b.Click, Sub(s, e) RaiseEvent ItemSelected(Me, New ItemEventArgs(DirectCast(DirectCast(s, Button).Tag, Item)))
                    pnl.Controls.Add(b)
                Next
                Controls.Add(pnl)
            End If
            ResumeLayout()
        End Sub

        ''' <summary>Headers up to the open group at the top, the rest at the bottom, the open group's items between.</summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim n As Integer = Math.Min(Groups.Count, Controls.Count), openAt As Integer = Groups.IndexOf(m_open)
            Dim top As Integer = 0, bottom As Integer = ClientSize.Height, w As Integer = ClientSize.Width
            For i As Integer = 0 To Math.Min(openAt, n - 1)
                Controls(i).SetBounds(0, top, w, Controls(i).Height) : top += Controls(i).Height
            Next
            For i As Integer = n - 1 To openAt + 1 Step -1
                bottom -= Controls(i).Height : Controls(i).SetBounds(0, bottom, w, Controls(i).Height)
            Next
            If Controls.Count > n Then Controls(n).SetBounds(0, top, w, Math.Max(0, bottom - top))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_init = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_init = False
            Rebuild()
        End Sub
    End Class

End Namespace
