<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpzioniAvanzate
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Protected WithEvents btnAnnulla As System.Windows.Forms.Button
    Protected WithEvents btnSalvaConfigurazione As System.Windows.Forms.Button
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uosSingolaStrisciata As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents DeleteTutteStrisciate As System.Windows.Forms.Button
    Friend WithEvents ImpExpReset As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioniAvanzate))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnSalvaConfigurazione = New System.Windows.Forms.Button()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.uosSingolaStrisciata = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.DeleteTutteStrisciate = New System.Windows.Forms.Button()
        Me.ImpExpReset = New System.Windows.Forms.Button()
        CType(Me.uosSingolaStrisciata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnulla.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(4, 334)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(112, 52)
        Me.btnAnnulla.TabIndex = 126
        Me.btnAnnulla.Text = "         Annulla"
        '
        'btnSalvaConfigurazione
        '
        Me.btnSalvaConfigurazione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalvaConfigurazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvaConfigurazione.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvaConfigurazione.Image = CType(resources.GetObject("btnSalvaConfigurazione.Image"), System.Drawing.Image)
        Me.btnSalvaConfigurazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvaConfigurazione.Location = New System.Drawing.Point(170, 334)
        Me.btnSalvaConfigurazione.Name = "btnSalvaConfigurazione"
        Me.btnSalvaConfigurazione.Size = New System.Drawing.Size(220, 52)
        Me.btnSalvaConfigurazione.TabIndex = 125
        Me.btnSalvaConfigurazione.Text = "         Salva Configurazione"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.Black
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.FontData.ItalicAsString = "True"
        Appearance2.FontData.Name = "Arial"
        Appearance2.FontData.SizeInPoints = 24.0!
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.TextHAlignAsString = "Center"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance2
        Me.UltraLabel3.Location = New System.Drawing.Point(4, 8)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(386, 44)
        Me.UltraLabel3.TabIndex = 128
        Me.UltraLabel3.Text = "Modo Strisciata"
        Me.UltraLabel3.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uosSingolaStrisciata
        '
        Me.uosSingolaStrisciata.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.FontData.Name = "Arial"
        Appearance3.FontData.SizeInPoints = 24.0!
        Me.uosSingolaStrisciata.ItemAppearance = Appearance3
        Me.uosSingolaStrisciata.ItemOrigin = New System.Drawing.Point(15, 0)
        ValueListItem2.DataValue = CType(False, Object)
        ValueListItem2.DisplayText = "Normale"
        ValueListItem3.DataValue = CType(True, Object)
        ValueListItem3.DisplayText = "Singola Strisciata"
        Me.uosSingolaStrisciata.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem2, ValueListItem3})
        Me.uosSingolaStrisciata.Location = New System.Drawing.Point(4, 52)
        Me.uosSingolaStrisciata.Name = "uosSingolaStrisciata"
        Me.uosSingolaStrisciata.Size = New System.Drawing.Size(386, 88)
        Me.uosSingolaStrisciata.TabIndex = 127
        Me.uosSingolaStrisciata.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'DeleteTutteStrisciate
        '
        Me.DeleteTutteStrisciate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteTutteStrisciate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.DeleteTutteStrisciate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeleteTutteStrisciate.Font = New System.Drawing.Font("Arial Black", 15.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteTutteStrisciate.Location = New System.Drawing.Point(4, 176)
        Me.DeleteTutteStrisciate.Name = "DeleteTutteStrisciate"
        Me.DeleteTutteStrisciate.Size = New System.Drawing.Size(386, 50)
        Me.DeleteTutteStrisciate.TabIndex = 129
        Me.DeleteTutteStrisciate.Text = "Elimina TUTTE le strisciate!!!!!"
        Me.DeleteTutteStrisciate.UseVisualStyleBackColor = False
        '
        'ImpExpReset
        '
        Me.ImpExpReset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImpExpReset.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ImpExpReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ImpExpReset.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImpExpReset.Location = New System.Drawing.Point(4, 232)
        Me.ImpExpReset.Name = "ImpExpReset"
        Me.ImpExpReset.Size = New System.Drawing.Size(386, 50)
        Me.ImpExpReset.TabIndex = 130
        Me.ImpExpReset.Text = "Resetta liste eventi Esportati"
        Me.ImpExpReset.UseVisualStyleBackColor = False
        '
        'frmOpzioniAvanzate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(394, 390)
        Me.ControlBox = False
        Me.Controls.Add(Me.ImpExpReset)
        Me.Controls.Add(Me.DeleteTutteStrisciate)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.uosSingolaStrisciata)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnSalvaConfigurazione)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpzioniAvanzate"
        Me.Text = "Configurazione Avanzata"
        CType(Me.uosSingolaStrisciata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
