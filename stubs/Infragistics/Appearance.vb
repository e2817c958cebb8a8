' Stand-in for Infragistics.Win (appearances, fonts, alignments, editors, value lists) and the small enums of
' Infragistics.Win.UltraWinMaskedEdit: the look settings the code names, applied to the Windows Forms controls.
Imports System.ComponentModel

Namespace Global.Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum HAlign
        [Default]
        Left
        Center
        Right
    End Enum

    Public Enum VAlign
        [Default]
        Top
        Middle
        Bottom
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
        Dotted
    End Enum

    ''' <summary>
    ''' Holds two values here; Infragistics' own enum has many more button styles.
    ''' </summary>
    Public Enum UIElementButtonStyle
        [Default]
        RoundedFlatButtonBorderless
    End Enum

    Public Enum AlphaBlendMode
        [Default]
        Disabled
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    Public Enum GradientStyle
        [Default]
        None
        Vertical
        Horizontal
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Enum ConversionDirection
        EditorToOwner
        OwnerToEditor
    End Enum

    ''' <summary>Font settings of an Appearance; unset parts come from the control's own font.</summary>
    Public Class FontData
        Friend Event Changed As EventHandler
        Private m_name As String = ""
        Private m_size As Single
        Private m_bold, m_italic, m_strike, m_under As DefaultableBoolean

        Private m_cache, m_cacheBase As Font

        Private Sub Notify()
            m_cache = Nothing
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property Name As String
            Get
                Return m_name
            End Get
            Set(value As String)
                m_name = If(value, "") : Notify()
            End Set
        End Property

        Public Property SizeInPoints As Single
            Get
                Return m_size
            End Get
            Set(value As Single)
                m_size = value : Notify()
            End Set
        End Property

        Public Property Bold As DefaultableBoolean
            Get
                Return m_bold
            End Get
            Set(value As DefaultableBoolean)
                m_bold = value : Notify()
            End Set
        End Property

        Public Property Italic As DefaultableBoolean
            Get
                Return m_italic
            End Get
            Set(value As DefaultableBoolean)
                m_italic = value : Notify()
            End Set
        End Property

        Public Property Strikeout As DefaultableBoolean
            Get
                Return m_strike
            End Get
            Set(value As DefaultableBoolean)
                m_strike = value : Notify()
            End Set
        End Property

        Public Property Underline As DefaultableBoolean
            Get
                Return m_under
            End Get
            Set(value As DefaultableBoolean)
                m_under = value : Notify()
            End Set
        End Property

        Public WriteOnly Property BoldAsString As String
            Set(value As String)
                Bold = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property

        Public WriteOnly Property ItalicAsString As String
            Set(value As String)
                Italic = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property

        Friend ReadOnly Property IsSet As Boolean
            Get
                Return m_name <> "" OrElse m_size > 0 OrElse m_bold <> 0 OrElse m_italic <> 0 OrElse m_strike <> 0 OrElse m_under <> 0
            End Get
        End Property

        ''' <summary>Copies onto target the parts set here (later layers win).</summary>
        Friend Sub MergeInto(target As FontData)
            If m_name <> "" Then target.m_name = m_name
            If m_size > 0 Then target.m_size = m_size
            If m_bold <> 0 Then target.m_bold = m_bold
            If m_italic <> 0 Then target.m_italic = m_italic
            If m_strike <> 0 Then target.m_strike = m_strike
            If m_under <> 0 Then target.m_under = m_under
        End Sub

        ''' <summary>The font to show: baseFont with the parts set here; Nothing when nothing is set.</summary>
        Friend Function ToFont(baseFont As Font) As Font
            If Not IsSet Then Return Nothing
            If m_cache IsNot Nothing AndAlso m_cacheBase Is baseFont Then Return m_cache
            Dim st As FontStyle = baseFont.Style
            st = Flag(st, FontStyle.Bold, m_bold) : st = Flag(st, FontStyle.Italic, m_italic)
            st = Flag(st, FontStyle.Strikeout, m_strike) : st = Flag(st, FontStyle.Underline, m_under)
            m_cacheBase = baseFont
            m_cache = New Font(If(m_name <> "", m_name, baseFont.FontFamily.Name), If(m_size > 0, m_size, baseFont.SizeInPoints), st)
            Return m_cache
        End Function

        Private Shared Function Flag(st As FontStyle, f As FontStyle, v As DefaultableBoolean) As FontStyle
            If v = DefaultableBoolean.True Then Return st Or f
            If v = DefaultableBoolean.False Then Return st And Not f
            Return st
        End Function
    End Class

    ''' <summary>The resolved look of a grid element (see UltraGridCell.ResolveAppearance).</summary>
    Public Structure AppearanceData
        Public HasFontData As Boolean
        Public FontData As FontData
    End Structure

    ''' <summary>Colours, font, alignment and image of an element; its owner applies it and is told of changes.</summary>
    Public Class Appearance
        Friend Event Changed As EventHandler
        Private m_back, m_fore, m_border As Color
        Private m_h As HAlign
        Private m_v As VAlign
        Private m_image As Object
        Private WithEvents m_font As New FontData

        ''' <summary>
        ''' BackColor2, BackGradientStyle, BackGradientAlignment, TextTrimming and BorderColor3DBase
        ''' are only stored. Nothing here draws gradients, trimming or 3D borders with them, as
        ''' Infragistics does. ImageHAlign and ImageVAlign are used by ApplyTo, and only for images
        ''' on labels and buttons.
        ''' </summary>
        Public Property BackColor2 As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property TextTrimming As TextTrimming
        Public Property BorderColor3DBase As Color
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign

        Private Sub Notify() Handles m_font.Changed
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property BackColor As Color
            Get
                Return m_back
            End Get
            Set(value As Color)
                m_back = value : Notify()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return m_fore
            End Get
            Set(value As Color)
                m_fore = value : Notify()
            End Set
        End Property

        ''' <summary>
        ''' Kept and announced through Changed, but neither ApplyTo uses it, so no border colour is
        ''' shown.
        ''' </summary>
        Public Property BorderColor As Color
            Get
                Return m_border
            End Get
            Set(value As Color)
                m_border = value : Notify()
            End Set
        End Property

        Public Property TextHAlign As HAlign
            Get
                Return m_h
            End Get
            Set(value As HAlign)
                m_h = value : Notify()
            End Set
        End Property

        Public Property TextVAlign As VAlign
            Get
                Return m_v
            End Get
            Set(value As VAlign)
                m_v = value : Notify()
            End Set
        End Property

        Public WriteOnly Property TextHAlignAsString As String
            Set(value As String)
                TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
            End Set
        End Property

        Public WriteOnly Property TextVAlignAsString As String
            Set(value As String)
                TextVAlign = CType([Enum].Parse(GetType(VAlign), value, True), VAlign)
            End Set
        End Property

        ''' <summary>An Image, or an Icon (shown as its bitmap).</summary>
        Public Property Image As Object
            Get
                Return m_image
            End Get
            Set(value As Object)
                m_image = value : Notify()
            End Set
        End Property

        Public ReadOnly Property FontData As FontData
            Get
                Return m_font
            End Get
        End Property

        Public Sub ResetBackColor()
            BackColor = Color.Empty
        End Sub

        Public Sub ResetForeColor()
            ForeColor = Color.Empty
        End Sub

        ''' <summary>
        ''' Clears only the colours, the alignments, the image and the font. BackColor2, the
        ''' gradient settings, TextTrimming, BorderColor3DBase and the image alignments keep their
        ''' values, whereas Infragistics' Reset returns every property to its default.
        ''' </summary>
        Public Sub Reset()
            m_back = Color.Empty : m_fore = Color.Empty : m_border = Color.Empty : m_h = 0 : m_v = 0 : m_image = Nothing
            m_font = New FontData
            Notify()
        End Sub

        Friend ReadOnly Property Picture As Image
            Get
                If TypeOf m_image Is Icon Then Return DirectCast(m_image, Icon).ToBitmap()
                Return TryCast(m_image, Image)
            End Get
        End Property

        Friend Shared Function ToContent(h As HAlign, v As VAlign, def As ContentAlignment) As ContentAlignment
            Dim p As Integer = CInt(Math.Log(CInt(def), 2))
            Dim col As Integer = If(h = HAlign.Default, p Mod 4, h - 1)
            Dim row As Integer = If(v = VAlign.Default, p \ 4, v - 1)
            Return CType(1 << (row * 4 + col), ContentAlignment)
        End Function

        ''' <summary>Shows this look on a plain control: colours, font, text alignment and image where the control has them.</summary>
        Friend Sub ApplyTo(c As Control)
            ' Applies the look to a plain Windows Forms control, not one drawn by Infragistics.
            ' Only a Label or a ButtonBase gets text alignment and an image; any other control
            ' gets only its colours and font.
            If c Is Nothing Then Return
            If Not m_back.IsEmpty Then c.BackColor = m_back
            If Not m_fore.IsEmpty Then c.ForeColor = m_fore
            Dim f As Font = m_font.ToFont(c.Font)
            If f IsNot Nothing Then c.Font = f
            Dim lbl = TryCast(c, Label), btn = TryCast(c, ButtonBase)
            If lbl IsNot Nothing Then
                lbl.TextAlign = ToContent(m_h, m_v, lbl.TextAlign)
                If Picture IsNot Nothing Then lbl.Image = Picture : lbl.ImageAlign = ToContent(ImageHAlign, ImageVAlign, lbl.ImageAlign)
            ElseIf btn IsNot Nothing Then
                btn.TextAlign = ToContent(m_h, m_v, btn.TextAlign)
                If Picture IsNot Nothing Then btn.Image = Picture : btn.ImageAlign = ToContent(ImageHAlign, ImageVAlign, btn.ImageAlign)
            End If
        End Sub

        ''' <summary>Adds this look to a grid cell style (later layers win).</summary>
        Friend Sub ApplyTo(st As DataGridViewCellStyle, baseFont As Font)
            If Not m_back.IsEmpty Then st.BackColor = m_back
            If Not m_fore.IsEmpty Then st.ForeColor = m_fore
            Dim f As Font = m_font.ToFont(If(st.Font, baseFont))
            If f IsNot Nothing Then st.Font = f
            If m_h <> 0 OrElse m_v <> 0 Then
                Dim cur As ContentAlignment = If(st.Alignment = DataGridViewContentAlignment.NotSet, ContentAlignment.MiddleLeft, CType(st.Alignment, ContentAlignment))
                st.Alignment = CType(ToContent(m_h, m_v, cur), DataGridViewContentAlignment)
            End If
        End Sub
    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinMaskedEdit
    Public Enum MaskMode
        Raw
        IncludeLiterals
    End Enum

    Public Enum MaskedEditTabNavigation
        NextControl
    End Enum
End Namespace

Namespace Global.Infragistics.Shared
    ''' <summary>Keeps the strings that replace the controls' own texts, by resource name.</summary>
    Public Class ResourceCustomizer
        Private ReadOnly m_strings As New Dictionary(Of String, String)

        Public Sub SetCustomizedString(name As String, value As String)
            m_strings(name) = value
        End Sub

        ''' <summary>The customized text for name, or def when none was set.</summary>
        Friend Function GetString(name As String, def As String) As String
            Dim s As String = Nothing
            Return If(m_strings.TryGetValue(name, s), s, def)
        End Function
    End Class
End Namespace
