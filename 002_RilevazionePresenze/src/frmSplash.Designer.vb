<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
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

	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents lblVersione As System.Windows.Forms.Label
    Friend WithEvents lblDataVersione As System.Windows.Forms.Label
    Friend WithEvents lblNETIDE As System.Windows.Forms.Label
    Private WithEvents lklWeb As System.Windows.Forms.LinkLabel
    Private WithEvents lklMail As System.Windows.Forms.LinkLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uLblBanner As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents ulblInfoISI_1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblInfoISI_2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblInfoISI_4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblInfoISI_3 As Infragistics.Win.Misc.UltraLabel

    '-----------------------------------------------------------------------
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblVersione = New System.Windows.Forms.Label()
        Me.lblDataVersione = New System.Windows.Forms.Label()
        Me.lblNETIDE = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uLblBanner = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.ulblInfoISI_1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lklWeb = New System.Windows.Forms.LinkLabel()
        Me.ulblInfoISI_2 = New Infragistics.Win.Misc.UltraLabel()
        Me.ulblInfoISI_4 = New Infragistics.Win.Misc.UltraLabel()
        Me.ulblInfoISI_3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lklMail = New System.Windows.Forms.LinkLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 30000
        '
        'lblVersione
        '
        Me.lblVersione.BackColor = System.Drawing.Color.Transparent
        Me.lblVersione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersione.ForeColor = System.Drawing.SystemColors.Info
        Me.lblVersione.Location = New System.Drawing.Point(12, 337)
        Me.lblVersione.Name = "lblVersione"
        Me.lblVersione.Size = New System.Drawing.Size(536, 16)
        Me.lblVersione.TabIndex = 7
        Me.lblVersione.Text = "versione"
        '
        'lblDataVersione
        '
        Me.lblDataVersione.BackColor = System.Drawing.Color.Transparent
        Me.lblDataVersione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataVersione.ForeColor = System.Drawing.SystemColors.Info
        Me.lblDataVersione.Location = New System.Drawing.Point(12, 361)
        Me.lblDataVersione.Name = "lblDataVersione"
        Me.lblDataVersione.Size = New System.Drawing.Size(536, 16)
        Me.lblDataVersione.TabIndex = 8
        Me.lblDataVersione.Text = "data"
        '
        'lblNETIDE
        '
        Me.lblNETIDE.BackColor = System.Drawing.Color.Transparent
        Me.lblNETIDE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNETIDE.ForeColor = System.Drawing.SystemColors.Info
        Me.lblNETIDE.Location = New System.Drawing.Point(12, 388)
        Me.lblNETIDE.Name = "lblNETIDE"
        Me.lblNETIDE.Size = New System.Drawing.Size(128, 16)
        Me.lblNETIDE.TabIndex = 12
        Me.lblNETIDE.Text = "debug/release"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Info
        Me.Label1.Location = New System.Drawing.Point(227, 253)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(321, 34)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Rilevazione Presenze"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uLblBanner
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.uLblBanner.Appearance = Appearance1
        Me.uLblBanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.uLblBanner.ImageSize = New System.Drawing.Size(780, 244)
        Me.uLblBanner.Location = New System.Drawing.Point(0, 0)
        Me.uLblBanner.Name = "uLblBanner"
        Me.uLblBanner.Size = New System.Drawing.Size(780, 250)
        Me.uLblBanner.TabIndex = 17
        Me.uLblBanner.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(92, 430)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(224, 104)
        Me.UltraPictureBox1.TabIndex = 36
        '
        'ulblInfoISI_1
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.ForeColor = System.Drawing.SystemColors.Info
        Appearance2.TextHAlignAsString = "Center"
        Appearance2.TextVAlignAsString = "Middle"
        Me.ulblInfoISI_1.Appearance = Appearance2
        Me.ulblInfoISI_1.Font = New System.Drawing.Font("Trebuchet MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblInfoISI_1.Location = New System.Drawing.Point(286, 430)
        Me.ulblInfoISI_1.Name = "ulblInfoISI_1"
        Me.ulblInfoISI_1.Size = New System.Drawing.Size(384, 24)
        Me.ulblInfoISI_1.TabIndex = 31
        Me.ulblInfoISI_1.Text = "Esempio S.p.a. - Product line ISI"
        '
        'lklWeb
        '
        Me.lklWeb.BackColor = System.Drawing.Color.Transparent
        Me.lklWeb.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklWeb.ForeColor = System.Drawing.SystemColors.Info
        Me.lklWeb.LinkColor = System.Drawing.SystemColors.Info
        Me.lklWeb.Location = New System.Drawing.Point(286, 514)
        Me.lklWeb.Name = "lklWeb"
        Me.lklWeb.Size = New System.Drawing.Size(192, 20)
        Me.lklWeb.TabIndex = 29
        Me.lklWeb.TabStop = True
        Me.lklWeb.Text = "www.studio.example"
        Me.lklWeb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lklWeb.VisitedLinkColor = System.Drawing.Color.DarkGray
        '
        'ulblInfoISI_2
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.SystemColors.Info
        Appearance3.TextHAlignAsString = "Center"
        Appearance3.TextVAlignAsString = "Middle"
        Me.ulblInfoISI_2.Appearance = Appearance3
        Me.ulblInfoISI_2.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblInfoISI_2.Location = New System.Drawing.Point(286, 454)
        Me.ulblInfoISI_2.Name = "ulblInfoISI_2"
        Me.ulblInfoISI_2.Size = New System.Drawing.Size(384, 20)
        Me.ulblInfoISI_2.TabIndex = 32
        Me.ulblInfoISI_2.Text = "ESEMPIO GROUP"
        '
        'ulblInfoISI_4
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.ForeColor = System.Drawing.SystemColors.Info
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.ulblInfoISI_4.Appearance = Appearance4
        Me.ulblInfoISI_4.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblInfoISI_4.Location = New System.Drawing.Point(286, 494)
        Me.ulblInfoISI_4.Name = "ulblInfoISI_4"
        Me.ulblInfoISI_4.Size = New System.Drawing.Size(384, 20)
        Me.ulblInfoISI_4.TabIndex = 34
        Me.ulblInfoISI_4.Text = "Tel. 0000/000000 - Fax. 0000/000001"
        '
        'ulblInfoISI_3
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.ForeColor = System.Drawing.SystemColors.Info
        Appearance5.TextHAlignAsString = "Center"
        Appearance5.TextVAlignAsString = "Middle"
        Me.ulblInfoISI_3.Appearance = Appearance5
        Me.ulblInfoISI_3.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblInfoISI_3.Location = New System.Drawing.Point(286, 474)
        Me.ulblInfoISI_3.Name = "ulblInfoISI_3"
        Me.ulblInfoISI_3.Size = New System.Drawing.Size(384, 20)
        Me.ulblInfoISI_3.TabIndex = 33
        Me.ulblInfoISI_3.Text = "Via Esempio, 1 - 00000 Città"
        '
        'lklMail
        '
        Me.lklMail.BackColor = System.Drawing.Color.Transparent
        Me.lklMail.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lklMail.ForeColor = System.Drawing.SystemColors.Info
        Me.lklMail.LinkColor = System.Drawing.SystemColors.Info
        Me.lklMail.Location = New System.Drawing.Point(474, 514)
        Me.lklMail.Name = "lklMail"
        Me.lklMail.Size = New System.Drawing.Size(196, 20)
        Me.lklMail.TabIndex = 30
        Me.lklMail.TabStop = True
        Me.lklMail.Text = "info@studio.example"
        Me.lklMail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lklMail.VisitedLinkColor = System.Drawing.Color.DarkGray
        '
        'UltraLabel1
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.BorderColor = System.Drawing.SystemColors.Info
        Me.UltraLabel1.Appearance = Appearance6
        Me.UltraLabel1.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraLabel1.Location = New System.Drawing.Point(88, 426)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(605, 112)
        Me.UltraLabel1.TabIndex = 35
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(93, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(780, 543)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.ulblInfoISI_1)
        Me.Controls.Add(Me.lklWeb)
        Me.Controls.Add(Me.ulblInfoISI_2)
        Me.Controls.Add(Me.ulblInfoISI_4)
        Me.Controls.Add(Me.ulblInfoISI_3)
        Me.Controls.Add(Me.lklMail)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.uLblBanner)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNETIDE)
        Me.Controls.Add(Me.lblDataVersione)
        Me.Controls.Add(Me.lblVersione)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formazione Professionale Continua - Rilevazione presenze"
        Me.ResumeLayout(False)

    End Sub
End Class
