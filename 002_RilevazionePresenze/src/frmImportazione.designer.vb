<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportazione
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents uGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Importa As System.Windows.Forms.Button
    Friend WithEvents Esci As System.Windows.Forms.Button
    Friend WithEvents uosFiltro As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportazione))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.uGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Importa = New System.Windows.Forms.Button()
        Me.Esci = New System.Windows.Forms.Button()
        Me.uosFiltro = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.uGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uGrid
        '
        Me.uGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uGrid.Location = New System.Drawing.Point(0, 39)
        Me.uGrid.Name = "uGrid"
        Me.uGrid.Size = New System.Drawing.Size(794, 429)
        Me.uGrid.TabIndex = 0
        Me.uGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Arial Black", 24.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(794, 40)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Selezionare l'evento da importare"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Importa
        '
        Me.Importa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Importa.BackColor = System.Drawing.Color.LightGray
        Me.Importa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Importa.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Importa.Image = CType(resources.GetObject("Importa.Image"), System.Drawing.Image)
        Me.Importa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Importa.Location = New System.Drawing.Point(631, 478)
        Me.Importa.Name = "Importa"
        Me.Importa.Size = New System.Drawing.Size(160, 55)
        Me.Importa.TabIndex = 2
        Me.Importa.Text = "      Importa"
        Me.Importa.UseVisualStyleBackColor = False
        '
        'Esci
        '
        Me.Esci.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Esci.BackColor = System.Drawing.Color.LightGray
        Me.Esci.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Esci.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Esci.Image = CType(resources.GetObject("Esci.Image"), System.Drawing.Image)
        Me.Esci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Esci.Location = New System.Drawing.Point(4, 478)
        Me.Esci.Name = "Esci"
        Me.Esci.Size = New System.Drawing.Size(96, 55)
        Me.Esci.TabIndex = 3
        Me.Esci.Text = "        Esci"
        Me.Esci.UseVisualStyleBackColor = False
        '
        'uosFiltro
        '
        Me.uosFiltro.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.FontData.ItalicAsString = "True"
        Appearance1.FontData.Name = "Arial"
        Appearance1.FontData.SizeInPoints = 13.0!
        Me.uosFiltro.Appearance = Appearance1
        Me.uosFiltro.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uosFiltro.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uosFiltro.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uosFiltro.CheckedIndex = 0
        Me.uosFiltro.ItemOrigin = New System.Drawing.Point(1, 1)
        ValueListItem1.DataValue = 7
        ValueListItem1.DisplayText = "1 Settimana"
        ValueListItem2.DataValue = 14
        ValueListItem2.DisplayText = "2 Settimane"
        ValueListItem3.DataValue = 31
        ValueListItem3.DisplayText = "1 Mese"
        ValueListItem4.DataValue = 93
        ValueListItem4.DisplayText = "3 Mesi"
        ValueListItem5.DataValue = 366
        ValueListItem5.DisplayText = "1 Anno"
        ValueListItem6.DataValue = 365000
        ValueListItem6.DisplayText = "Tutti"
        Me.uosFiltro.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.uosFiltro.ItemSpacingHorizontal = 20
        Me.uosFiltro.ItemSpacingVertical = 4
        Me.uosFiltro.Location = New System.Drawing.Point(267, 478)
        Me.uosFiltro.Name = "uosFiltro"
        Me.uosFiltro.Size = New System.Drawing.Size(340, 55)
        Me.uosFiltro.TabIndex = 4
        Me.uosFiltro.Text = "1 Settimana"
        Me.uosFiltro.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        Me.uosFiltro.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(123, 478)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 55)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Mostra eventi per il periodo di"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmImportazione
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(794, 535)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uosFiltro)
        Me.Controls.Add(Me.Esci)
        Me.Controls.Add(Me.Importa)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uGrid)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportazione"
        Me.Text = "Importazione Dati"
        CType(Me.uGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
