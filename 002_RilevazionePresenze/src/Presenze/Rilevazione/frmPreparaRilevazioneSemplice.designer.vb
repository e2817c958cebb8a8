Namespace Presenze.Rilevazione
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreparaRilevazioneSemplice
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreparaRilevazioneSemplice))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.clbCOM = New System.Windows.Forms.CheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlGestioneSemplificata = New System.Windows.Forms.Panel()
        Me.cmdIndietro = New System.Windows.Forms.Button()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.chbMostraLezioniNascoste = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ugIscrittiAmmessi = New Infragistics.Win.Misc.UltraGroupBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.flowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.rbIscrittiPaganti = New System.Windows.Forms.RadioButton()
        Me.rbIscrittiNonPaganti = New System.Windows.Forms.RadioButton()
        Me.rbIscrittiElistaAttesa = New System.Windows.Forms.RadioButton()
        Me.rbTutti = New System.Windows.Forms.RadioButton()
        Me.btnAvviaRilevazioneSemplificata = New Infragistics.Win.Misc.UltraButton()
        Me.cmbLezione = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.pbLezione = New System.Windows.Forms.PictureBox()
        Me.pnlGestioneSemplificata.SuspendLayout()
        CType(Me.chbMostraLezioniNascoste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugIscrittiAmmessi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugIscrittiAmmessi.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flowPanel.SuspendLayout()
        CType(Me.cmbLezione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLezione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbCOM
        '
        Me.clbCOM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.clbCOM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.clbCOM.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbCOM.Items.AddRange(New Object() {"COM 9", "COM 10", "COM 11", "COM 15", "COM 16", "COM 20", "COM 30", "COM 40", "COM 50"})
        Me.clbCOM.Location = New System.Drawing.Point(6, 441)
        Me.clbCOM.MultiColumn = True
        Me.clbCOM.Name = "clbCOM"
        Me.clbCOM.Size = New System.Drawing.Size(60, 86)
        Me.clbCOM.TabIndex = 111
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 425)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 16)
        Me.Label3.TabIndex = 114
        Me.Label3.Text = "Lettori"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 25000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'pnlGestioneSemplificata
        '
        Me.pnlGestioneSemplificata.Controls.Add(Me.cmdIndietro)
        Me.pnlGestioneSemplificata.Controls.Add(Me.UltraLabel1)
        Me.pnlGestioneSemplificata.Controls.Add(Me.clbCOM)
        Me.pnlGestioneSemplificata.Controls.Add(Me.chbMostraLezioniNascoste)
        Me.pnlGestioneSemplificata.Controls.Add(Me.ugIscrittiAmmessi)
        Me.pnlGestioneSemplificata.Controls.Add(Me.btnAvviaRilevazioneSemplificata)
        Me.pnlGestioneSemplificata.Controls.Add(Me.cmbLezione)
        Me.pnlGestioneSemplificata.Controls.Add(Me.Label3)
        Me.pnlGestioneSemplificata.Controls.Add(Me.pbLezione)
        Me.pnlGestioneSemplificata.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGestioneSemplificata.Location = New System.Drawing.Point(0, 0)
        Me.pnlGestioneSemplificata.Name = "pnlGestioneSemplificata"
        Me.pnlGestioneSemplificata.Size = New System.Drawing.Size(799, 533)
        Me.pnlGestioneSemplificata.TabIndex = 138
        '
        'cmdIndietro
        '
        Me.cmdIndietro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdIndietro.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdIndietro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIndietro.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIndietro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.cmdIndietro.Image = CType(resources.GetObject("cmdIndietro.Image"), System.Drawing.Image)
        Me.cmdIndietro.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdIndietro.Location = New System.Drawing.Point(734, 454)
        Me.cmdIndietro.Name = "cmdIndietro"
        Me.cmdIndietro.Size = New System.Drawing.Size(58, 72)
        Me.cmdIndietro.TabIndex = 102
        Me.cmdIndietro.Text = "Esci"
        Me.cmdIndietro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdIndietro.UseVisualStyleBackColor = False
        '
        'UltraLabel1
        '
        Appearance1.ForeColor = System.Drawing.Color.DodgerBlue
        Appearance1.TextHAlignAsString = "Center"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Font = New System.Drawing.Font("Arial", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(191, 42)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(381, 28)
        Me.UltraLabel1.TabIndex = 4
        Me.UltraLabel1.Text = "Scegli la lezione da rilevare"
        Me.UltraLabel1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'chbMostraLezioniNascoste
        '
        Appearance2.FontData.BoldAsString = "False"
        Appearance2.FontData.ItalicAsString = "True"
        Appearance2.FontData.Name = "Arial"
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chbMostraLezioniNascoste.Appearance = Appearance2
        Me.chbMostraLezioniNascoste.Location = New System.Drawing.Point(663, 64)
        Me.chbMostraLezioniNascoste.Name = "chbMostraLezioniNascoste"
        Me.chbMostraLezioniNascoste.Size = New System.Drawing.Size(121, 46)
        Me.chbMostraLezioniNascoste.TabIndex = 3
        Me.chbMostraLezioniNascoste.Text = "Mostra anche le lezioni vecchie e quelle già esportate"
        Me.chbMostraLezioniNascoste.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ugIscrittiAmmessi
        '
        Me.ugIscrittiAmmessi.Controls.Add(Me.PictureBox4)
        Me.ugIscrittiAmmessi.Controls.Add(Me.flowPanel)
        Me.ugIscrittiAmmessi.Font = New System.Drawing.Font("Arial", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance3.ForeColor = System.Drawing.Color.DodgerBlue
        Appearance3.TextHAlignAsString = "Center"
        Me.ugIscrittiAmmessi.HeaderAppearance = Appearance3
        Me.ugIscrittiAmmessi.HeaderBorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.ugIscrittiAmmessi.Location = New System.Drawing.Point(131, 147)
        Me.ugIscrittiAmmessi.Name = "ugIscrittiAmmessi"
        Me.ugIscrittiAmmessi.Size = New System.Drawing.Size(500, 188)
        Me.ugIscrittiAmmessi.TabIndex = 1
        Me.ugIscrittiAmmessi.Text = "                  Chi può partecipare?"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.users32
        Me.PictureBox4.Location = New System.Drawing.Point(78, 1)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(33, 29)
        Me.PictureBox4.TabIndex = 117
        Me.PictureBox4.TabStop = False
        '
        'flowPanel
        '
        Me.flowPanel.AutoSize = True
        Me.flowPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flowPanel.Controls.Add(Me.rbIscrittiPaganti)
        Me.flowPanel.Controls.Add(Me.rbIscrittiNonPaganti)
        Me.flowPanel.Controls.Add(Me.rbIscrittiElistaAttesa)
        Me.flowPanel.Controls.Add(Me.rbTutti)
        Me.flowPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flowPanel.Location = New System.Drawing.Point(15, 36)
        Me.flowPanel.Name = "flowPanel"
        Me.flowPanel.Size = New System.Drawing.Size(469, 132)
        Me.flowPanel.TabIndex = 5
        '
        'rbIscrittiPaganti
        '
        Me.rbIscrittiPaganti.AutoSize = True
        Me.rbIscrittiPaganti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbIscrittiPaganti.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIscrittiPaganti.Location = New System.Drawing.Point(3, 3)
        Me.rbIscrittiPaganti.Name = "rbIscrittiPaganti"
        Me.rbIscrittiPaganti.Size = New System.Drawing.Size(391, 27)
        Me.rbIscrittiPaganti.TabIndex = 0
        Me.rbIscrittiPaganti.Text = "Iscritti all'evento CON conferma di pagamento"
        Me.rbIscrittiPaganti.UseVisualStyleBackColor = True
        '
        'rbIscrittiNonPaganti
        '
        Me.rbIscrittiNonPaganti.AutoSize = True
        Me.rbIscrittiNonPaganti.Checked = True
        Me.rbIscrittiNonPaganti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbIscrittiNonPaganti.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIscrittiNonPaganti.Location = New System.Drawing.Point(3, 36)
        Me.rbIscrittiNonPaganti.Name = "rbIscrittiNonPaganti"
        Me.rbIscrittiNonPaganti.Size = New System.Drawing.Size(463, 27)
        Me.rbIscrittiNonPaganti.TabIndex = 1
        Me.rbIscrittiNonPaganti.TabStop = True
        Me.rbIscrittiNonPaganti.Text = "Iscritti all'evento, anche SENZA conferma di pagamento"
        Me.rbIscrittiNonPaganti.UseVisualStyleBackColor = True
        '
        'rbIscrittiElistaAttesa
        '
        Me.rbIscrittiElistaAttesa.AutoSize = True
        Me.rbIscrittiElistaAttesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbIscrittiElistaAttesa.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIscrittiElistaAttesa.Location = New System.Drawing.Point(3, 69)
        Me.rbIscrittiElistaAttesa.Name = "rbIscrittiElistaAttesa"
        Me.rbIscrittiElistaAttesa.Size = New System.Drawing.Size(368, 27)
        Me.rbIscrittiElistaAttesa.TabIndex = 2
        Me.rbIscrittiElistaAttesa.Text = "Iscritti all'evento E persone in Lista d'attesa"
        Me.rbIscrittiElistaAttesa.UseVisualStyleBackColor = True
        '
        'rbTutti
        '
        Me.rbTutti.AutoSize = True
        Me.rbTutti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbTutti.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTutti.Location = New System.Drawing.Point(3, 102)
        Me.rbTutti.Name = "rbTutti"
        Me.rbTutti.Size = New System.Drawing.Size(62, 27)
        Me.rbTutti.TabIndex = 3
        Me.rbTutti.Text = "Tutti"
        Me.rbTutti.UseVisualStyleBackColor = True
        '
        'btnAvviaRilevazioneSemplificata
        '
        Appearance4.ForeColor = System.Drawing.Color.DodgerBlue
        Appearance4.Image = My.Resources.IniziaRilevazione_064
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Right
        Me.btnAvviaRilevazioneSemplificata.Appearance = Appearance4
        Me.btnAvviaRilevazioneSemplificata.Font = New System.Drawing.Font("Arial", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvviaRilevazioneSemplificata.ImageSize = New System.Drawing.Size(0, 0)
        Me.btnAvviaRilevazioneSemplificata.Location = New System.Drawing.Point(182, 352)
        Me.btnAvviaRilevazioneSemplificata.Name = "btnAvviaRilevazioneSemplificata"
        Me.btnAvviaRilevazioneSemplificata.Padding = New System.Drawing.Size(8, 0)
        Me.btnAvviaRilevazioneSemplificata.Size = New System.Drawing.Size(399, 84)
        Me.btnAvviaRilevazioneSemplificata.TabIndex = 2
        Me.btnAvviaRilevazioneSemplificata.Text = "Inizia Rilevazione Presenze"
        Me.btnAvviaRilevazioneSemplificata.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbLezione
        '
        Me.cmbLezione.AutoSize = False
        Appearance5.BackColor = System.Drawing.Color.Yellow
        Me.cmbLezione.DisplayLayout.Appearance = Appearance5
        Me.cmbLezione.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cmbLezione.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLezione.Location = New System.Drawing.Point(131, 71)
        Me.cmbLezione.MaxDropDownItems = 20
        Me.cmbLezione.Name = "cmbLezione"
        Me.cmbLezione.Size = New System.Drawing.Size(500, 37)
        Me.cmbLezione.TabIndex = 0
        Me.cmbLezione.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'pbLezione
        '
        Me.pbLezione.Image = My.Resources.ScegliLezione_0096
        Me.pbLezione.Location = New System.Drawing.Point(25, 67)
        Me.pbLezione.Name = "pbLezione"
        Me.pbLezione.Size = New System.Drawing.Size(113, 44)
        Me.pbLezione.TabIndex = 116
        Me.pbLezione.TabStop = False
        '
        'frmPreparaRilevazioneSemplice
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(799, 533)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlGestioneSemplificata)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreparaRilevazioneSemplice"
        Me.Text = ChrW(160) & " " & ChrW(160) & "                                       " & ChrW(160) & " Preparazione della Rilevazione Automatica della Presenze"
        Me.pnlGestioneSemplificata.ResumeLayout(False)
        CType(Me.chbMostraLezioniNascoste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugIscrittiAmmessi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugIscrittiAmmessi.ResumeLayout(False)
        Me.ugIscrittiAmmessi.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flowPanel.ResumeLayout(False)
        Me.flowPanel.PerformLayout()
        CType(Me.cmbLezione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLezione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents cmdIndietro As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents clbCOM As System.Windows.Forms.CheckedListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlGestioneSemplificata As System.Windows.Forms.Panel
    Friend WithEvents ugIscrittiAmmessi As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnAvviaRilevazioneSemplificata As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbLezione As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents rbIscrittiElistaAttesa As System.Windows.Forms.RadioButton
    Friend WithEvents rbIscrittiNonPaganti As System.Windows.Forms.RadioButton
    Friend WithEvents rbIscrittiPaganti As System.Windows.Forms.RadioButton
    Friend WithEvents rbTutti As System.Windows.Forms.RadioButton
    Friend WithEvents chbMostraLezioniNascoste As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents pbLezione As System.Windows.Forms.PictureBox
    Friend WithEvents flowPanel As System.Windows.Forms.FlowLayoutPanel
End Class
End Namespace
