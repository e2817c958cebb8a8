<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMostraPresenze2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMostraPresenze2))
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.uGridPresenze = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.btnChooseLesson = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.uLblTestoStrisciateNonIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.uLblTestoAlmenoDueStrisciateIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.uLblTestoUnaStrisciataIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.uLblTestoNessunaStrisciataIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.uLblColoreStrisciateNonIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.uLblColoreUnaStrisciataIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.uLblColoreNessunaStrisciataIscrittoEvento = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.uGridPresenze, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.uGridPresenze)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(866, 484)
        Me.UltraPanel1.TabIndex = 0
        '
        'uGridPresenze
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.uGridPresenze.DisplayLayout.Appearance = Appearance1
        Me.uGridPresenze.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.uGridPresenze.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.uGridPresenze.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.uGridPresenze.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.uGridPresenze.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.uGridPresenze.DisplayLayout.MaxColScrollRegions = 1
        Me.uGridPresenze.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uGridPresenze.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.uGridPresenze.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.uGridPresenze.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.uGridPresenze.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.uGridPresenze.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.uGridPresenze.DisplayLayout.Override.CellAppearance = Appearance8
        Me.uGridPresenze.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.uGridPresenze.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.uGridPresenze.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.uGridPresenze.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.uGridPresenze.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.uGridPresenze.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.uGridPresenze.DisplayLayout.Override.RowAppearance = Appearance11
        Me.uGridPresenze.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.uGridPresenze.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.uGridPresenze.DisplayLayout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.[False]
        Me.uGridPresenze.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.uGridPresenze.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.uGridPresenze.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.uGridPresenze.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uGridPresenze.Location = New System.Drawing.Point(0, 0)
        Me.uGridPresenze.Name = "uGridPresenze"
        Me.uGridPresenze.Size = New System.Drawing.Size(866, 484)
        Me.uGridPresenze.TabIndex = 24
        Me.uGridPresenze.Text = "titolo della lezione"
        Me.uGridPresenze.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.uGridPresenze.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.btnExportExcel)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.btnChooseLesson)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.btnExit)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblTestoStrisciateNonIscrittoEvento)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblTestoAlmenoDueStrisciateIscrittoEvento)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblTestoUnaStrisciataIscrittoEvento)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblTestoNessunaStrisciataIscrittoEvento)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblColoreStrisciateNonIscrittoEvento)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblColoreAlmenoDueStrisciateIscrittoEvento)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblColoreUnaStrisciataIscrittoEvento)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.uLblColoreNessunaStrisciataIscrittoEvento)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 484)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(866, 127)
        Me.UltraPanel2.TabIndex = 1
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportExcel.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportExcel.Image = CType(resources.GetObject("btnExportExcel.Image"), System.Drawing.Image)
        Me.btnExportExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportExcel.Location = New System.Drawing.Point(637, 74)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(112, 51)
        Me.btnExportExcel.TabIndex = 23
        Me.btnExportExcel.Text = "Esporta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in Excel"
        Me.btnExportExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnChooseLesson
        '
        Me.btnChooseLesson.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChooseLesson.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChooseLesson.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChooseLesson.Image = CType(resources.GetObject("btnChooseLesson.Image"), System.Drawing.Image)
        Me.btnChooseLesson.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChooseLesson.Location = New System.Drawing.Point(5, 84)
        Me.btnChooseLesson.Name = "btnChooseLesson"
        Me.btnChooseLesson.Size = New System.Drawing.Size(294, 40)
        Me.btnChooseLesson.TabIndex = 22
        Me.btnChooseLesson.Text = "Scegli quale lezione visualizzare"
        Me.btnChooseLesson.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.Location = New System.Drawing.Point(755, 73)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(108, 52)
        Me.btnExit.TabIndex = 21
        Me.btnExit.Text = "Esci"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uLblTestoStrisciateNonIscrittoEvento
        '
        Me.uLblTestoStrisciateNonIscrittoEvento.Location = New System.Drawing.Point(23, 60)
        Me.uLblTestoStrisciateNonIscrittoEvento.Name = "uLblTestoStrisciateNonIscrittoEvento"
        Me.uLblTestoStrisciateNonIscrittoEvento.Size = New System.Drawing.Size(528, 13)
        Me.uLblTestoStrisciateNonIscrittoEvento.TabIndex = 20
        Me.uLblTestoStrisciateNonIscrittoEvento.Text = "Non Registrato all'evento - una o più strisciate fatte"
        Me.uLblTestoStrisciateNonIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uLblTestoAlmenoDueStrisciateIscrittoEvento
        '
        Me.uLblTestoAlmenoDueStrisciateIscrittoEvento.Location = New System.Drawing.Point(23, 42)
        Me.uLblTestoAlmenoDueStrisciateIscrittoEvento.Name = "uLblTestoAlmenoDueStrisciateIscrittoEvento"
        Me.uLblTestoAlmenoDueStrisciateIscrittoEvento.Size = New System.Drawing.Size(528, 13)
        Me.uLblTestoAlmenoDueStrisciateIscrittoEvento.TabIndex = 19
        Me.uLblTestoAlmenoDueStrisciateIscrittoEvento.Text = "Registrato all'evento - due o più strisciate fatte"
        Me.uLblTestoAlmenoDueStrisciateIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uLblTestoUnaStrisciataIscrittoEvento
        '
        Me.uLblTestoUnaStrisciataIscrittoEvento.Location = New System.Drawing.Point(23, 24)
        Me.uLblTestoUnaStrisciataIscrittoEvento.Name = "uLblTestoUnaStrisciataIscrittoEvento"
        Me.uLblTestoUnaStrisciataIscrittoEvento.Size = New System.Drawing.Size(528, 13)
        Me.uLblTestoUnaStrisciataIscrittoEvento.TabIndex = 18
        Me.uLblTestoUnaStrisciataIscrittoEvento.Text = "Registrato all'evento - una strisciata fatta"
        Me.uLblTestoUnaStrisciataIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uLblTestoNessunaStrisciataIscrittoEvento
        '
        Me.uLblTestoNessunaStrisciataIscrittoEvento.Location = New System.Drawing.Point(23, 6)
        Me.uLblTestoNessunaStrisciataIscrittoEvento.Name = "uLblTestoNessunaStrisciataIscrittoEvento"
        Me.uLblTestoNessunaStrisciataIscrittoEvento.Size = New System.Drawing.Size(528, 13)
        Me.uLblTestoNessunaStrisciataIscrittoEvento.TabIndex = 17
        Me.uLblTestoNessunaStrisciataIscrittoEvento.Text = "Registrato all'evento - nessuna strisciata fatta"
        Me.uLblTestoNessunaStrisciataIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uLblColoreStrisciateNonIscrittoEvento
        '
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.uLblColoreStrisciateNonIscrittoEvento.Appearance = Appearance13
        Me.uLblColoreStrisciateNonIscrittoEvento.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreStrisciateNonIscrittoEvento.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreStrisciateNonIscrittoEvento.Location = New System.Drawing.Point(5, 60)
        Me.uLblColoreStrisciateNonIscrittoEvento.Name = "uLblColoreStrisciateNonIscrittoEvento"
        Me.uLblColoreStrisciateNonIscrittoEvento.Size = New System.Drawing.Size(12, 12)
        Me.uLblColoreStrisciateNonIscrittoEvento.TabIndex = 16
        Me.uLblColoreStrisciateNonIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uLblColoreAlmenoDueStrisciateIscrittoEvento
        '
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.Appearance = Appearance14
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.Location = New System.Drawing.Point(5, 42)
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.Name = "uLblColoreAlmenoDueStrisciateIscrittoEvento"
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.Size = New System.Drawing.Size(12, 12)
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.TabIndex = 15
        Me.uLblColoreAlmenoDueStrisciateIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uLblColoreUnaStrisciataIscrittoEvento
        '
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uLblColoreUnaStrisciataIscrittoEvento.Appearance = Appearance15
        Me.uLblColoreUnaStrisciataIscrittoEvento.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreUnaStrisciataIscrittoEvento.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreUnaStrisciataIscrittoEvento.Location = New System.Drawing.Point(5, 24)
        Me.uLblColoreUnaStrisciataIscrittoEvento.Name = "uLblColoreUnaStrisciataIscrittoEvento"
        Me.uLblColoreUnaStrisciataIscrittoEvento.Size = New System.Drawing.Size(12, 12)
        Me.uLblColoreUnaStrisciataIscrittoEvento.TabIndex = 14
        Me.uLblColoreUnaStrisciataIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uLblColoreNessunaStrisciataIscrittoEvento
        '
        Appearance16.BackColor = System.Drawing.Color.White
        Me.uLblColoreNessunaStrisciataIscrittoEvento.Appearance = Appearance16
        Me.uLblColoreNessunaStrisciataIscrittoEvento.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreNessunaStrisciataIscrittoEvento.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uLblColoreNessunaStrisciataIscrittoEvento.Location = New System.Drawing.Point(5, 6)
        Me.uLblColoreNessunaStrisciataIscrittoEvento.Name = "uLblColoreNessunaStrisciataIscrittoEvento"
        Me.uLblColoreNessunaStrisciataIscrittoEvento.Size = New System.Drawing.Size(12, 12)
        Me.uLblColoreNessunaStrisciataIscrittoEvento.TabIndex = 13
        Me.uLblColoreNessunaStrisciataIscrittoEvento.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmMostraPresenze2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(866, 611)
        Me.ControlBox = False
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.UltraPanel2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMostraPresenze2"
        Me.Text = "Presenze Rilevate"
        Me.TopMost = True
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.uGridPresenze, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents uLblTestoStrisciateNonIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uLblTestoAlmenoDueStrisciateIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uLblTestoUnaStrisciataIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uLblTestoNessunaStrisciataIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uLblColoreStrisciateNonIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uLblColoreAlmenoDueStrisciateIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uLblColoreUnaStrisciataIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uLblColoreNessunaStrisciataIscrittoEvento As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnExportExcel As System.Windows.Forms.Button
    Public WithEvents btnChooseLesson As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents uGridPresenze As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
