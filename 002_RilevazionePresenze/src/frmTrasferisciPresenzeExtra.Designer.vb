<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrasferisciPresenzeExtra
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ugPres As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbLezione As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chbSvuotaLezione As System.Windows.Forms.CheckBox
    Friend WithEvents btnExportExcel As System.Windows.Forms.Button
    Friend WithEvents ConfermaLezione As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTrasferisciPresenzeExtra))
        Me.ugPres = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ConfermaLezione = New System.Windows.Forms.Button()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbLezione = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chbSvuotaLezione = New System.Windows.Forms.CheckBox()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        CType(Me.ugPres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLezione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ugPres
        '
        Me.ugPres.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugPres.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugPres.Location = New System.Drawing.Point(0, 35)
        Me.ugPres.Name = "ugPres"
        Me.ugPres.Size = New System.Drawing.Size(886, 462)
        Me.ugPres.TabIndex = 0
        Me.ugPres.Text = "Tutte le presenze"
        Me.ugPres.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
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
        Me.Label1.Size = New System.Drawing.Size(886, 36)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Trasferimento presenze"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ConfermaLezione
        '
        Me.ConfermaLezione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ConfermaLezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ConfermaLezione.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfermaLezione.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ConfermaLezione.Location = New System.Drawing.Point(704, 542)
        Me.ConfermaLezione.Name = "ConfermaLezione"
        Me.ConfermaLezione.Size = New System.Drawing.Size(169, 40)
        Me.ConfermaLezione.TabIndex = 2
        Me.ConfermaLezione.Text = "Copia presenze"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.Color.DodgerBlue
        Appearance1.TextHAlignAsString = "Center"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 516)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(391, 28)
        Me.UltraLabel1.TabIndex = 6
        Me.UltraLabel1.Text = "Lezione in cui copiare le presenze"
        Me.UltraLabel1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbLezione
        '
        Me.cmbLezione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLezione.AutoSize = False
        Appearance2.BackColor = System.Drawing.Color.Yellow
        Me.cmbLezione.DisplayLayout.Appearance = Appearance2
        Me.cmbLezione.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cmbLezione.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLezione.Location = New System.Drawing.Point(6, 545)
        Me.cmbLezione.MaxDropDownItems = 20
        Me.cmbLezione.Name = "cmbLezione"
        Me.cmbLezione.Size = New System.Drawing.Size(472, 37)
        Me.cmbLezione.TabIndex = 5
        Me.cmbLezione.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'chbSvuotaLezione
        '
        Me.chbSvuotaLezione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbSvuotaLezione.AutoSize = True
        Me.chbSvuotaLezione.Checked = True
        Me.chbSvuotaLezione.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbSvuotaLezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbSvuotaLezione.Location = New System.Drawing.Point(501, 557)
        Me.chbSvuotaLezione.Name = "chbSvuotaLezione"
        Me.chbSvuotaLezione.Size = New System.Drawing.Size(175, 17)
        Me.chbSvuotaLezione.TabIndex = 7
        Me.chbSvuotaLezione.Text = "Svuota lezione prima della copia"
        Me.chbSvuotaLezione.UseVisualStyleBackColor = True
        '
        'btnExportExcel
        '
        Me.btnExportExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportExcel.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportExcel.Image = CType(resources.GetObject("btnExportExcel.Image"), System.Drawing.Image)
        Me.btnExportExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportExcel.Location = New System.Drawing.Point(726, 0)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(160, 36)
        Me.btnExportExcel.TabIndex = 24
        Me.btnExportExcel.Text = "Esporta in Excel"
        Me.btnExportExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmTrasferisciPresenzeExtra
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(886, 587)
        Me.Controls.Add(Me.btnExportExcel)
        Me.Controls.Add(Me.chbSvuotaLezione)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.cmbLezione)
        Me.Controls.Add(Me.ConfermaLezione)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ugPres)
        Me.MinimizeBox = False
        Me.Name = "frmTrasferisciPresenzeExtra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Scelta Lezione"
        CType(Me.ugPres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLezione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
