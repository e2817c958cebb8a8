<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNascondiLezione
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Esci As System.Windows.Forms.Button
    Friend WithEvents uceMostraTutti As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ugEventi As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ugLezioni As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Esporta As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNascondiLezione))
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1234 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ugEventi = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Esporta = New System.Windows.Forms.Button()
        Me.Esci = New System.Windows.Forms.Button()
        Me.ugLezioni = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.uceMostraTutti = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.ugEventi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugLezioni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uceMostraTutti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ugEventi
        '
        Me.ugEventi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugEventi.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugEventi.Location = New System.Drawing.Point(0, 35)
        Me.ugEventi.Name = "ugEventi"
        Me.ugEventi.Size = New System.Drawing.Size(794, 221)
        Me.ugEventi.TabIndex = 0
        Me.ugEventi.Text = "Eventi"
        Me.ugEventi.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Arial Black", 18.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(794, 36)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Selezionare la lezione da nascondere"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Esporta
        '
        Me.Esporta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Esporta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Esporta.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Esporta.Image = CType(resources.GetObject("Esporta.Image"), System.Drawing.Image)
        Me.Esporta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Esporta.Location = New System.Drawing.Point(576, 492)
        Me.Esporta.Name = "Esporta"
        Me.Esporta.Size = New System.Drawing.Size(216, 40)
        Me.Esporta.TabIndex = 2
        Me.Esporta.Text = "Nascondi Lezione"
        Me.Esporta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Esci
        '
        Me.Esci.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Esci.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Esci.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Esci.Image = CType(resources.GetObject("Esci.Image"), System.Drawing.Image)
        Me.Esci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Esci.Location = New System.Drawing.Point(4, 492)
        Me.Esci.Name = "Esci"
        Me.Esci.Size = New System.Drawing.Size(96, 40)
        Me.Esci.TabIndex = 3
        Me.Esci.Text = "        Esci"
        Me.Esci.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ugLezioni
        '
        Me.ugLezioni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugLezioni.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugLezioni.Location = New System.Drawing.Point(0, 256)
        Me.ugLezioni.Name = "ugLezioni"
        Me.ugLezioni.Size = New System.Drawing.Size(794, 220)
        Me.ugLezioni.TabIndex = 4
        Me.ugLezioni.Text = "Lezioni dell'evento selezionato"
        Me.ugLezioni.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uceMostraTutti
        '
        Me.uceMostraTutti.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance123.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance123.FontData.BoldAsString = "True"
        Appearance123.FontData.ItalicAsString = "True"
        Appearance123.FontData.Name = "Arial"
        Appearance123.FontData.SizeInPoints = 10.0!
        Appearance123.TextHAlignAsString = "Center"
        Appearance123.TextVAlignAsString = "Middle"
        Me.uceMostraTutti.Appearance = Appearance123
        Me.uceMostraTutti.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance1234.BackColor = System.Drawing.Color.Red
        Me.uceMostraTutti.CheckedAppearance = Appearance1234
        Me.uceMostraTutti.Location = New System.Drawing.Point(194, 492)
        Me.uceMostraTutti.Name = "uceMostraTutti"
        Me.uceMostraTutti.Size = New System.Drawing.Size(300, 40)
        Me.uceMostraTutti.TabIndex = 6
        Me.uceMostraTutti.Text = "Mostra TUTTI gli Eventi (compresi quelli già esportati e quelli senza rilevazioni)" & _
    ""
        Me.uceMostraTutti.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.uceMostraTutti.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(193, 491)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(302, 42)
        Me.Label2.TabIndex = 7
        '
        'frmNascondiLezione
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(794, 535)
        Me.ControlBox = False
        Me.Controls.Add(Me.uceMostraTutti)
        Me.Controls.Add(Me.ugLezioni)
        Me.Controls.Add(Me.Esci)
        Me.Controls.Add(Me.Esporta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ugEventi)
        Me.Controls.Add(Me.Label2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNascondiLezione"
        Me.Text = "Esportazione Dati"
        CType(Me.ugEventi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugLezioni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uceMostraTutti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
