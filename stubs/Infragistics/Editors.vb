' Stand-in for Infragistics.Win's editors and value lists, Infragistics.Win.UltraWinEditors and Infragistics.Win.Misc:
' each control is the Windows Forms control that fits (Label, Button, GroupBox, Panel, PictureBox, CheckBox,
' NumericUpDown, radio buttons), with the Infragistics appearance applied to it.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace Global.Infragistics.Win

    Public Class EditorDataFilterConvertArgs
        Public ReadOnly Property Direction As ConversionDirection
        Public ReadOnly Property Value As Object
        Public Property Handled As Boolean

        Friend Sub New(direction As ConversionDirection, value As Object)
            Me.Direction = direction
            Me.Value = value
        End Sub
    End Class

    Public Interface IEditorDataFilter
        Function Convert(args As EditorDataFilterConvertArgs) As Object
    End Interface

    ''' <summary>A list of value/text pairs a grid column or cell offers (ValueList, UltraDropDown).</summary>
    Public Interface IValueList
        Function GetListItems() As IList(Of ValueListItem)
    End Interface

    ''' <summary>The editor of a grid column or cell: converts values through its DataFilter and reads the text being edited.</summary>
    Public Class EmbeddableEditorBase
        Public Property ExpectedType As Type
        Public Property DataFilter As IEditorDataFilter
        ''' <summary>For a resolved editor: the text in the cell's edit box and the owner's value type.</summary>
        Friend EditText As Func(Of String)
        Friend OwnerType As Type

        Friend Function ToEditor(ownerValue As Object) As Object
            If DataFilter Is Nothing Then Return ownerValue
            Dim a As New EditorDataFilterConvertArgs(ConversionDirection.OwnerToEditor, ownerValue)
            Dim r As Object = DataFilter.Convert(a)
            Return If(a.Handled, r, ownerValue)
        End Function

        Friend Function ToOwner(editorValue As Object) As Object
            If DataFilter Is Nothing Then Return editorValue
            Dim a As New EditorDataFilterConvertArgs(ConversionDirection.EditorToOwner, editorValue)
            Dim r As Object = DataFilter.Convert(a)
            Return If(a.Handled, r, editorValue)
        End Function

        ''' <summary>Text typed in the editor to the owner's value: parsed as ExpectedType, then through the DataFilter.</summary>
        Friend Function ParseText(text As String) As Object
            Dim t As Type = If(ExpectedType, If(OwnerType, GetType(String)))
            Dim v As Object
            If text Is Nothing OrElse text.Trim = "" Then
                v = DBNull.Value
            ElseIf t Is GetType(String) Then
                v = text
            Else
                v = System.Convert.ChangeType(text.Trim.TrimStart("€"c, "$"c).Trim, t, Globalization.CultureInfo.CurrentCulture)
            End If
            Return ToOwner(v)
        End Function

        Public ReadOnly Property IsValid As Boolean
            Get
                If EditText Is Nothing Then Return False
                Try
                    ParseText(EditText())
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                If EditText Is Nothing Then Return Nothing
                Return ParseText(EditText())
            End Get
        End Property
    End Class

    ''' <summary>An editor that offers its owner's ValueList as choices (shown as a drop-down list in a grid cell).</summary>
    Public Class OptionSetEditor
        Inherits EmbeddableEditorBase
        Public Property VerticalItemSpacing As Integer
        Public Property HorizontalItemSpacing As Integer
        Friend ReadOnly Owner As UltraWinEditors.DefaultEditorOwner

        Public Sub New(owner As UltraWinEditors.DefaultEditorOwner)
            Me.Owner = owner
            ExpectedType = owner.Settings.DataType
        End Sub
    End Class

    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Inherits Collection(Of ValueListItem)
        Friend Event Changed As EventHandler

        Public Overloads Sub Add(dataValue As Object, displayText As String)
            Add(New ValueListItem With {.DataValue = dataValue, .DisplayText = displayText})
        End Sub

        Public Sub AddRange(range As ValueListItem())
            For Each it In range
                Items.Add(it)
            Next
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ValueListItem)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Text shown for value, or Nothing when no item has it.</summary>
        Friend Shared Function TextOf(list As IList(Of ValueListItem), value As Object) As String
            For Each it In list
                If Object.Equals(it.DataValue, value) OrElse (it.DataValue IsNot Nothing AndAlso value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso it.DataValue.ToString = value.ToString) Then Return it.DisplayText
            Next
            Return Nothing
        End Function
    End Class

    Public Class ValueList
        Implements IValueList
        Public ReadOnly Property ValueListItems As New ValueListItemsCollection
        Public ReadOnly Property Appearance As New Appearance
        Public Property MaxDropDownItems As Integer = 8

        Public Function GetListItems() As IList(Of ValueListItem) Implements IValueList.GetListItems
            Return ValueListItems
        End Function
    End Class

    ''' <summary>A part of a control under the mouse; a grid row's element knows its row.</summary>
    Public Class UIElement
        Friend Parent As UIElement

        Public Function GetAncestor(type As Type) As UIElement
            Dim e As UIElement = Parent
            While e IsNot Nothing AndAlso Not type.IsInstanceOfType(e)
                e = e.Parent
            End While
            Return e
        End Function
    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinEditors

    Public Enum NumericType
        [Integer]
        [Double]
    End Enum

    Public Class DefaultEditorOwnerSettings
        Public Property DataType As Type
        Public Property ValueList As ValueList
    End Class

    Public Class DefaultEditorOwner
        Friend ReadOnly Settings As DefaultEditorOwnerSettings

        Public Sub New(settings As DefaultEditorOwnerSettings)
            Me.Settings = settings
        End Sub
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize
        Private WithEvents m_app As Appearance
        Private WithEvents m_checkedApp As Appearance
        Public Property UseOsThemes As DefaultableBoolean

        Public Shadows Property Appearance As Appearance
            Get
                If m_app Is Nothing Then m_app = New Appearance
                Return m_app
            End Get
            Set(value As Appearance)
                m_app = value : ShowLook()
            End Set
        End Property

        Public Property CheckedAppearance As Appearance
            Get
                If m_checkedApp Is Nothing Then m_checkedApp = New Appearance
                Return m_checkedApp
            End Get
            Set(value As Appearance)
                m_checkedApp = value : ShowLook()
            End Set
        End Property

        Public Property UseFlatMode As DefaultableBoolean
            Get
                ' Only True reads back as itself here. A UseFlatMode of False is stored as the
                ' standard look and then reads back as Default, whereas in Infragistics this
                ' property returns whatever value was last set.
                Return If(FlatStyle = FlatStyle.Flat, DefaultableBoolean.True, DefaultableBoolean.Default)
            End Get
            Set(value As DefaultableBoolean)
                FlatStyle = If(value = DefaultableBoolean.True, FlatStyle.Flat, FlatStyle.Standard)
            End Set
        End Property

        Private Sub ShowLook() Handles m_app.Changed, m_checkedApp.Changed
            If m_app IsNot Nothing Then m_app.ApplyTo(Me)
            If Checked AndAlso m_checkedApp IsNot Nothing Then m_checkedApp.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            ShowLook()
            MyBase.OnCheckedChanged(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowLook()
        End Sub
    End Class

    ''' <summary>A number box (NumericUpDown) whose Value can be empty when Nullable.</summary>
    Public Class UltraNumericEditor
        Inherits NumericUpDown
        Public Property FormatString As String
        Public Property MaskClipMode As UltraWinMaskedEdit.MaskMode
        Public Property MaskDisplayMode As UltraWinMaskedEdit.MaskMode
        Public Property Nullable As Boolean
        Public Property PromptChar As Char
        Public Property TabNavigation As UltraWinMaskedEdit.MaskedEditTabNavigation
        Public Property UseFlatMode As DefaultableBoolean
        Public Property UseOsThemes As DefaultableBoolean
        Private m_type As NumericType

        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                ' The getter can only give None or Solid, because every style other than None is
                ' turned into a single-line border. Infragistics, by contrast, keeps and returns
                ' the UIElementBorderStyle that was set.
                Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, UIElementBorderStyle.None, UIElementBorderStyle.Solid)
            End Get
            Set(value As UIElementBorderStyle)
                MyBase.BorderStyle = If(value = UIElementBorderStyle.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property NumericType As NumericType
            Get
                Return m_type
            End Get
            Set(value As NumericType)
                m_type = value
                DecimalPlaces = If(value = NumericType.Double, 2, 0)
            End Set
        End Property

        Public Property MinValue As Object
            Get
                Return Minimum
            End Get
            Set(value As Object)
                Minimum = CDec(value)
            End Set
        End Property

        Public Property MaxValue As Object
            Get
                Return Maximum
            End Get
            Set(value As Object)
                Maximum = CDec(value)
            End Set
        End Property

        Public Shadows Property Value As Object
            Get
                If Nullable AndAlso Text.Trim = "" Then Return DBNull.Value
                If m_type = NumericType.Double Then Return CDbl(MyBase.Value)
                Return CInt(MyBase.Value)
            End Get
            Set(value As Object)
                If value Is Nothing OrElse IsDBNull(value) Then
                    Text = ""
                Else
                    MyBase.Value = Math.Min(Maximum, Math.Max(Minimum, CDec(value)))
                    UpdateEditText()
                End If
            End Set
        End Property
    End Class

    ''' <summary>An amount box; as a grid column's EditorComponent it gives the column its display format.</summary>
    Public Class UltraCurrencyEditor
        Inherits NumericUpDown
        Public Property MaskDisplayMode As UltraWinMaskedEdit.MaskMode
        Public Property FormatProvider As Globalization.NumberFormatInfo
        Public Property FormatString As String
        Private m_mask As String

        Public Sub New()
            DecimalPlaces = 2
        End Sub

        ''' <summary>"nnnnnn.nn": digits after the point give the decimals.</summary>
        Public Property MaskInput As String
            Get
                Return m_mask
            End Get
            Set(value As String)
                m_mask = value
                Dim p As Integer = If(value, "").LastIndexOf("."c)
                DecimalPlaces = If(p < 0, 0, value.Length - p - 1)
            End Set
        End Property

        Public Property MinValue As Decimal
            Get
                Return Minimum
            End Get
            Set(value As Decimal)
                Minimum = value
            End Set
        End Property

        Public Property MaxValue As Decimal
            Get
                Return Maximum
            End Get
            Set(value As Decimal)
                Maximum = value
            End Set
        End Property
    End Class

    ''' <summary>Radio buttons, one per item, laid out from ItemOrigin down (then in further columns).</summary>
    Public Class UltraOptionSet
        Inherits Panel
        Implements ISupportInitialize
        Public Event ValueChanged As EventHandler
        Private WithEvents m_items As New ValueListItemsCollection
        Private WithEvents m_app As Appearance
        Private m_index As Integer = -1
        Private m_origin As Point
        Private m_spaceV As Integer = 2, m_spaceH As Integer = 8
        Private m_init As Boolean
        Public Property UseFlatMode As DefaultableBoolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property ItemAppearance As Appearance

        Public ReadOnly Property Items As ValueListItemsCollection
            Get
                Return m_items
            End Get
        End Property

        Public Property Appearance As Appearance
            Get
                If m_app Is Nothing Then m_app = New Appearance
                Return m_app
            End Get
            Set(value As Appearance)
                m_app = value : Rebuild()
            End Set
        End Property

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                ' Reads back only None or Solid. On set, Solid and Dotted both draw the same
                ' single line, and every other style draws no border. In Infragistics the set
                ' style is kept, returned by the getter and drawn as that style.
                Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, UIElementBorderStyle.None, UIElementBorderStyle.Solid)
            End Get
            Set(value As UIElementBorderStyle)
                MyBase.BorderStyle = If(value = UIElementBorderStyle.Solid OrElse value = UIElementBorderStyle.Dotted, Windows.Forms.BorderStyle.FixedSingle, Windows.Forms.BorderStyle.None)
            End Set
        End Property

        Public Property ItemOrigin As Point
            Get
                Return m_origin
            End Get
            Set(value As Point)
                m_origin = value : Rebuild()
            End Set
        End Property

        Public Property ItemSpacingVertical As Integer
            Get
                Return m_spaceV
            End Get
            Set(value As Integer)
                m_spaceV = value : Rebuild()
            End Set
        End Property

        Public Property ItemSpacingHorizontal As Integer
            Get
                Return m_spaceH
            End Get
            Set(value As Integer)
                m_spaceH = value : Rebuild()
            End Set
        End Property

        Public Property CheckedIndex As Integer
            Get
                Return m_index
            End Get
            Set(value As Integer)
                If value = m_index Then Return
                m_index = value
                For i As Integer = 0 To Controls.Count - 1
                    DirectCast(Controls(i), RadioButton).Checked = (i = value)
                Next
                If Not m_init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>DataValue of the checked item; setting it checks the item with that value (none when absent).</summary>
        Public Property Value As Object
            Get
                Return If(m_index >= 0 AndAlso m_index < m_items.Count, m_items(m_index).DataValue, Nothing)
            End Get
            Set(value As Object)
                Dim found As Integer = -1
                For i As Integer = 0 To m_items.Count - 1
                    If Object.Equals(m_items(i).DataValue, value) OrElse (value IsNot Nothing AndAlso m_items(i).DataValue IsNot Nothing AndAlso m_items(i).DataValue.ToString = value.ToString) Then found = i : Exit For
                Next
                CheckedIndex = found
            End Set
        End Property

        Private Sub Rebuild() Handles m_items.Changed, m_app.Changed
            SuspendLayout()
            Controls.Clear()
            For i As Integer = 0 To m_items.Count - 1
                Dim rb As New RadioButton With {.Text = m_items(i).DisplayText, .Checked = (i = m_index), .Tag = i}
                If m_app IsNot Nothing Then m_app.ApplyTo(rb)
                AddHandler rb.CheckedChanged, AddressOf RadioChanged
                Controls.Add(rb)
            Next
            ResumeLayout()
        End Sub

        ''' <summary>Places the items at the set's present size, a line of text high each: from ItemOrigin down, then in
        ''' further columns.</summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim x As Integer = m_origin.X + 2, y As Integer = m_origin.Y + 2, colW As Integer = 0
            For Each rb As RadioButton In Controls
                Dim sz As Size = TextRenderer.MeasureText(rb.Text, rb.Font) + New Size(20, 2)       ' the glyph beside the text
                If y > m_origin.Y + 2 AndAlso y + sz.Height > ClientSize.Height Then
                    x += colW + m_spaceH : y = m_origin.Y + 2 : colW = 0
                End If
                rb.Bounds = New Rectangle(New Point(x, y), sz)
                y += sz.Height + m_spaceV
                colW = Math.Max(colW, sz.Width)
            Next
        End Sub

        Private Sub RadioChanged(sender As Object, e As EventArgs)
            Dim rb = DirectCast(sender, RadioButton)
            If rb.Checked Then CheckedIndex = CInt(rb.Tag)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_init = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_init = False
            Rebuild()
        End Sub
    End Class

    ''' <summary>A PictureBox that also takes an Icon and scales its picture to fit.</summary>
    Public Class UltraPictureBox
        Inherits PictureBox
        Public Property BorderShadowColor As Color

        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
        End Sub

        Public Shadows Property Image As Object
            Get
                Return MyBase.Image
            End Get
            Set(value As Object)
                MyBase.Image = If(TypeOf value Is Icon, DirectCast(value, Icon).ToBitmap(), TryCast(value, Image))
            End Set
        End Property
    End Class

End Namespace

Namespace Global.Infragistics.Win.Misc

    Public Class UltraButton
        Inherits Button
        Private WithEvents m_app As Appearance
        Private m_imageSize As Size
        Public Property UseFlatMode As DefaultableBoolean

        Public Property Appearance As Appearance
            Get
                If m_app Is Nothing Then m_app = New Appearance
                Return m_app
            End Get
            Set(value As Appearance)
                m_app = value : ShowLook()
            End Set
        End Property

        Public Property ButtonStyle As UIElementButtonStyle
            Get
                ' Any style other than RoundedFlatButtonBorderless is drawn as a standard button
                ' and then reads back as Default. In Infragistics, ButtonStyle returns the style
                ' that was set and draws each style differently.
                Return If(FlatStyle = FlatStyle.Flat, UIElementButtonStyle.RoundedFlatButtonBorderless, UIElementButtonStyle.Default)
            End Get
            Set(value As UIElementButtonStyle)
                FlatStyle = If(value = UIElementButtonStyle.RoundedFlatButtonBorderless, FlatStyle.Flat, FlatStyle.Standard)
                FlatAppearance.BorderSize = If(value = UIElementButtonStyle.RoundedFlatButtonBorderless, 0, 1)
            End Set
        End Property

        Public Property ImageSize As Size
            Get
                Return m_imageSize
            End Get
            Set(value As Size)
                m_imageSize = value : ShowLook()
            End Set
        End Property

        Public Shadows Property Padding As Size
            Get
                Return New Size(MyBase.Padding.Left, MyBase.Padding.Top)
            End Get
            Set(value As Size)
                MyBase.Padding = New Padding(value.Width, value.Height, value.Width, value.Height)
            End Set
        End Property

        Private Sub ShowLook() Handles m_app.Changed
            If m_app Is Nothing Then Return
            m_app.ApplyTo(Me)
            If m_app.Picture IsNot Nothing AndAlso Not m_imageSize.IsEmpty Then Image = New Bitmap(m_app.Picture, m_imageSize)
        End Sub
    End Class

    Public Class UltraLabel
        Inherits Label
        Private WithEvents m_app As Appearance
        Private m_inner, m_outer As UIElementBorderStyle
        Public Property UseFlatMode As DefaultableBoolean
        Public Property ImageSize As Size

        Public Property Appearance As Appearance
            Get
                If m_app Is Nothing Then m_app = New Appearance
                Return m_app
            End Get
            Set(value As Appearance)
                m_app = value : ShowLook()
            End Set
        End Property

        Public Property BorderStyleInner As UIElementBorderStyle
            Get
                Return m_inner
            End Get
            Set(value As UIElementBorderStyle)
                m_inner = value : ShowBorder()
            End Set
        End Property

        Public Property BorderStyleOuter As UIElementBorderStyle
            Get
                Return m_outer
            End Get
            Set(value As UIElementBorderStyle)
                m_outer = value : ShowBorder()
            End Set
        End Property

        Public Shadows Property Padding As Size
            Get
                Return New Size(MyBase.Padding.Left, MyBase.Padding.Top)
            End Get
            Set(value As Size)
                MyBase.Padding = New Padding(value.Width, value.Height, value.Width, value.Height)
            End Set
        End Property

        Private Sub ShowBorder()
            ' Solid or Dotted on either the inner or outer edge gives one plain single-line
            ' border, and any other style draws nothing. Infragistics instead draws the inner and
            ' outer borders separately, each in its own set style.
            Dim lined As Boolean = m_inner = UIElementBorderStyle.Solid OrElse m_outer = UIElementBorderStyle.Solid OrElse m_inner = UIElementBorderStyle.Dotted OrElse m_outer = UIElementBorderStyle.Dotted
            BorderStyle = If(lined, Windows.Forms.BorderStyle.FixedSingle, Windows.Forms.BorderStyle.None)
        End Sub

        Private Sub ShowLook() Handles m_app.Changed
            If m_app IsNot Nothing Then m_app.ApplyTo(Me)
        End Sub
    End Class

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Public Property HeaderAppearance As Appearance
        Public Property HeaderBorderStyle As UIElementBorderStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraPanelClientArea
        Inherits Panel
    End Class

    ''' <summary>A panel whose children go in ClientArea.</summary>
    Public Class UltraPanel
        Inherits Panel
        Public ReadOnly Property ClientArea As New UltraPanelClientArea With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(ClientArea)
        End Sub

        ''' <summary>ClientArea takes the new size at once, even while layout is suspended: the designer's anchored
        ''' children are placed against it when ClientArea resumes layout.</summary>
        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            ClientArea.Size = ClientSize
            MyBase.OnSizeChanged(e)
        End Sub
    End Class

End Namespace
