Imports RilevazionePresenze.RilevazionePresenze

Namespace Presenze.Rilevazione
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreparaRilevazioneBis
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreparaRilevazioneBis))
        Me.cmdAvanti = New System.Windows.Forms.Button()
        Me.cmdIndietro = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.clbCOM = New System.Windows.Forms.CheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCOMautoScan = New System.Windows.Forms.Button()
        Me.btnAddLezione = New System.Windows.Forms.Button()
        Me.btnDelLezione = New System.Windows.Forms.Button()
        Me.NupBigTolleranzaCalcolo = New NupBig()
        Me.NupBigTolleranzaRilevazione = New NupBig()
        Me.uGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnAzzeraConfigurazione = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbIgnoraDataLezione = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        CType(Me.uGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAvanti
        '
        Me.cmdAvanti.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdAvanti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAvanti.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAvanti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdAvanti.Image = CType(resources.GetObject("cmdAvanti.Image"), System.Drawing.Image)
        Me.cmdAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAvanti.Location = New System.Drawing.Point(508, 9)
        Me.cmdAvanti.Name = "cmdAvanti"
        Me.cmdAvanti.Size = New System.Drawing.Size(250, 86)
        Me.cmdAvanti.TabIndex = 100
        Me.cmdAvanti.Text = "Inizia rilevazione" & vbCrLf & "delle presenze"
        Me.cmdAvanti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAvanti.UseVisualStyleBackColor = False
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
        Me.cmdIndietro.Location = New System.Drawing.Point(733, 459)
        Me.cmdIndietro.Name = "cmdIndietro"
        Me.cmdIndietro.Size = New System.Drawing.Size(58, 72)
        Me.cmdIndietro.TabIndex = 102
        Me.cmdIndietro.Text = "Esci"
        Me.cmdIndietro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdIndietro.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Green
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Arial", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(284, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 65)
        Me.Label1.TabIndex = 109
        Me.Label1.Text = "Margine di ingresso/uscita"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'clbCOM
        '
        Me.clbCOM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.clbCOM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.clbCOM.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbCOM.Location = New System.Drawing.Point(385, 477)
        Me.clbCOM.MultiColumn = True
        Me.clbCOM.Name = "clbCOM"
        Me.clbCOM.Size = New System.Drawing.Size(335, 56)
        Me.clbCOM.TabIndex = 111
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(385, 459)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(335, 18)
        Me.Label3.TabIndex = 114
        Me.Label3.Text = "Lettori di Badge/Barcode Rilevati"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCOMautoScan
        '
        Me.btnCOMautoScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCOMautoScan.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCOMautoScan.Location = New System.Drawing.Point(248, 385)
        Me.btnCOMautoScan.Name = "btnCOMautoScan"
        Me.btnCOMautoScan.Size = New System.Drawing.Size(312, 16)
        Me.btnCOMautoScan.TabIndex = 115
        Me.btnCOMautoScan.Text = "Cerca porte COM libere (viene fatto in automatico all'apertura della maschera)"
        Me.btnCOMautoScan.UseVisualStyleBackColor = False
        Me.btnCOMautoScan.Visible = False
        '
        'btnAddLezione
        '
        Me.btnAddLezione.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAddLezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddLezione.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddLezione.ForeColor = System.Drawing.Color.Green
        Me.btnAddLezione.Image = CType(resources.GetObject("btnAddLezione.Image"), System.Drawing.Image)
        Me.btnAddLezione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddLezione.Location = New System.Drawing.Point(79, 9)
        Me.btnAddLezione.Name = "btnAddLezione"
        Me.btnAddLezione.Size = New System.Drawing.Size(148, 86)
        Me.btnAddLezione.TabIndex = 117
        Me.btnAddLezione.Text = "Scegli" & vbCrLf & "lezione" & vbCrLf & "da rilevare"
        Me.btnAddLezione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnAddLezione, "Il pulsante ""Abilita Lezione"" consente di scegliere la lezione per cui rilevare le presenze")
        Me.btnAddLezione.UseVisualStyleBackColor = False
        '
        'btnDelLezione
        '
        Me.btnDelLezione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelLezione.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnDelLezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelLezione.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelLezione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDelLezione.Image = CType(resources.GetObject("btnDelLezione.Image"), System.Drawing.Image)
        Me.btnDelLezione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelLezione.Location = New System.Drawing.Point(4, 459)
        Me.btnDelLezione.Name = "btnDelLezione"
        Me.btnDelLezione.Size = New System.Drawing.Size(91, 72)
        Me.btnDelLezione.TabIndex = 118
        Me.btnDelLezione.Text = "Togli" & vbCrLf & "lezione" & vbCrLf & "dalla lista"
        Me.btnDelLezione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnDelLezione, "Il pulsante ""Disabilita Lezione"" rimuove la lezione selezionata dalla lista. Le presenze già registrate resteranno comunque memorizzate nell'archivio.")
        Me.btnDelLezione.UseVisualStyleBackColor = False
        '
        'NupBigTolleranzaCalcolo
        '
        Me.NupBigTolleranzaCalcolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.NupBigTolleranzaCalcolo.Location = New System.Drawing.Point(500, 140)
        Me.NupBigTolleranzaCalcolo.Name = "NupBigTolleranzaCalcolo"
        Me.NupBigTolleranzaCalcolo.Size = New System.Drawing.Size(164, 22)
        Me.NupBigTolleranzaCalcolo.TabIndex = 119
        Me.NupBigTolleranzaCalcolo.ValoreNumerico = 0
        Me.NupBigTolleranzaCalcolo.Visible = False
        '
        'NupBigTolleranzaRilevazione
        '
        Me.NupBigTolleranzaRilevazione.Location = New System.Drawing.Point(284, 73)
        Me.NupBigTolleranzaRilevazione.Name = "NupBigTolleranzaRilevazione"
        Me.NupBigTolleranzaRilevazione.Size = New System.Drawing.Size(164, 22)
        Me.NupBigTolleranzaRilevazione.TabIndex = 120
        Me.NupBigTolleranzaRilevazione.ValoreNumerico = 30
        '
        'uGrid
        '
        Me.uGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uGrid.Location = New System.Drawing.Point(1, 103)
        Me.uGrid.Name = "uGrid"
        Me.uGrid.Size = New System.Drawing.Size(791, 345)
        Me.uGrid.TabIndex = 122
        Me.uGrid.Text = "Lista delle Lezioni Abilitate per la Rilevazione delle Presenze"
        Me.uGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.uGrid.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnAzzeraConfigurazione
        '
        Me.btnAzzeraConfigurazione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAzzeraConfigurazione.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAzzeraConfigurazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAzzeraConfigurazione.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAzzeraConfigurazione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAzzeraConfigurazione.Image = CType(resources.GetObject("btnAzzeraConfigurazione.Image"), System.Drawing.Image)
        Me.btnAzzeraConfigurazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAzzeraConfigurazione.Location = New System.Drawing.Point(107, 459)
        Me.btnAzzeraConfigurazione.Name = "btnAzzeraConfigurazione"
        Me.btnAzzeraConfigurazione.Size = New System.Drawing.Size(107, 72)
        Me.btnAzzeraConfigurazione.TabIndex = 124
        Me.btnAzzeraConfigurazione.Text = "Togli tutte" & vbCrLf & "le lezioni" & vbCrLf & "dalla lista"
        Me.btnAzzeraConfigurazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnAzzeraConfigurazione, "Vuota la lista delle lezioni. Tutte le presenze rilevate resteranno comunque memorizzate nell'archivio.")
        Me.btnAzzeraConfigurazione.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(227, 459)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 52)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "IGNORA la data di svolgimento prevista per le lezioni. Rilevale sempre in qualsiasi giorno."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(227, 509)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 22)
        Me.Label4.TabIndex = 126
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbIgnoraDataLezione
        '
        Me.cbIgnoraDataLezione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbIgnoraDataLezione.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cbIgnoraDataLezione.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbIgnoraDataLezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbIgnoraDataLezione.Location = New System.Drawing.Point(256, 512)
        Me.cbIgnoraDataLezione.Name = "cbIgnoraDataLezione"
        Me.cbIgnoraDataLezione.Size = New System.Drawing.Size(92, 17)
        Me.cbIgnoraDataLezione.TabIndex = 127
        Me.cbIgnoraDataLezione.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 25000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Green
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(344, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 15)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "(minuti)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(44, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 22)
        Me.Label6.TabIndex = 129
        Me.Label6.Text = "1]"
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label8.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(250, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 22)
        Me.Label8.TabIndex = 131
        Me.Label8.Text = "2]"
        '
        'Label9
        '
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(476, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 22)
        Me.Label9.TabIndex = 132
        Me.Label9.Text = "3]"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(241, 41)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(28, 25)
        Me.PictureBox2.TabIndex = 134
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(463, 41)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(28, 25)
        Me.PictureBox3.TabIndex = 135
        Me.PictureBox3.TabStop = False
        '
        'frmPreparaRilevazioneBis
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 534)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbIgnoraDataLezione)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnAzzeraConfigurazione)
        Me.Controls.Add(Me.uGrid)
        Me.Controls.Add(Me.NupBigTolleranzaRilevazione)
        Me.Controls.Add(Me.NupBigTolleranzaCalcolo)
        Me.Controls.Add(Me.btnDelLezione)
        Me.Controls.Add(Me.btnAddLezione)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.clbCOM)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdAvanti)
        Me.Controls.Add(Me.cmdIndietro)
        Me.Controls.Add(Me.btnCOMautoScan)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreparaRilevazioneBis"
        Me.ShowIcon = False
        Me.Text = "Preparazione della Rilevazione Automatica della Presenze"
        CType(Me.uGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents cmdAvanti As System.Windows.Forms.Button

    Protected WithEvents cmdIndietro As System.Windows.Forms.Button
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCOMautoScan As System.Windows.Forms.Button
    Friend WithEvents btnAddLezione As System.Windows.Forms.Button
    Friend WithEvents btnDelLezione As System.Windows.Forms.Button
    Friend WithEvents NupBigTolleranzaCalcolo As NupBig
    Friend WithEvents NupBigTolleranzaRilevazione As NupBig
    Friend WithEvents clbCOM As System.Windows.Forms.CheckedListBox
    Friend WithEvents uGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Protected WithEvents btnAzzeraConfigurazione As System.Windows.Forms.Button
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbIgnoraDataLezione As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Protected WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
End Class
End Namespace
