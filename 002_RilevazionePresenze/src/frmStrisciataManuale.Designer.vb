<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStrisciataManuale
    Inherits System.Windows.Forms.Form

    'Form reimposta il metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStrisciataManuale))
        Me.cmdAvanti = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.lblSep = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.btnFiltroCognome = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dGrid = New System.Windows.Forms.DataGrid()
        CType(Me.dGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAvanti
        '
        Me.cmdAvanti.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cmdAvanti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAvanti.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAvanti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdAvanti.Image = CType(resources.GetObject("cmdAvanti.Image"), System.Drawing.Image)
        Me.cmdAvanti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAvanti.Location = New System.Drawing.Point(256, 488)
        Me.cmdAvanti.Name = "cmdAvanti"
        Me.cmdAvanti.Size = New System.Drawing.Size(528, 40)
        Me.cmdAvanti.TabIndex = 30
        Me.cmdAvanti.Text = "    Conferma  > >"
        Me.cmdAvanti.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(8, 488)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(168, 40)
        Me.cmdAnnulla.TabIndex = 29
        Me.cmdAnnulla.Text = "Annulla"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(32, 320)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 48)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "A"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(88, 320)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(56, 48)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "B"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(144, 320)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(56, 48)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "C"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(200, 320)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(56, 48)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "D"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button5.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(256, 320)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(56, 48)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "E"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button6.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(312, 320)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(56, 48)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "F"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button7.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(368, 320)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(56, 48)
        Me.Button7.TabIndex = 7
        Me.Button7.Text = "G"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button8.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(424, 320)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(56, 48)
        Me.Button8.TabIndex = 8
        Me.Button8.Text = "H"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button9.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(480, 320)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(56, 48)
        Me.Button9.TabIndex = 9
        Me.Button9.Text = "I"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button10.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(536, 320)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(56, 48)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "J"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button11.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.Location = New System.Drawing.Point(592, 320)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(56, 48)
        Me.Button11.TabIndex = 11
        Me.Button11.Text = "K"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button12.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.Location = New System.Drawing.Point(648, 320)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(56, 48)
        Me.Button12.TabIndex = 12
        Me.Button12.Text = "L"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button13.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.Location = New System.Drawing.Point(704, 320)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(56, 48)
        Me.Button13.TabIndex = 13
        Me.Button13.Text = "M"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button14.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Location = New System.Drawing.Point(704, 368)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(56, 48)
        Me.Button14.TabIndex = 26
        Me.Button14.Text = "Z"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button15.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.Location = New System.Drawing.Point(648, 368)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(56, 48)
        Me.Button15.TabIndex = 25
        Me.Button15.Text = "Y"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button16.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.Location = New System.Drawing.Point(592, 368)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(56, 48)
        Me.Button16.TabIndex = 24
        Me.Button16.Text = "X"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button17.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.Location = New System.Drawing.Point(536, 368)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(56, 48)
        Me.Button17.TabIndex = 23
        Me.Button17.Text = "W"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button18.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.Location = New System.Drawing.Point(480, 368)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(56, 48)
        Me.Button18.TabIndex = 22
        Me.Button18.Text = "V"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button19.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.Location = New System.Drawing.Point(424, 368)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(56, 48)
        Me.Button19.TabIndex = 21
        Me.Button19.Text = "U"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button20.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Location = New System.Drawing.Point(368, 368)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(56, 48)
        Me.Button20.TabIndex = 20
        Me.Button20.Text = "T"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button21.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.Location = New System.Drawing.Point(312, 368)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(56, 48)
        Me.Button21.TabIndex = 19
        Me.Button21.Text = "S"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button22.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button22.Location = New System.Drawing.Point(256, 368)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(56, 48)
        Me.Button22.TabIndex = 18
        Me.Button22.Text = "R"
        Me.Button22.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button23.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.Location = New System.Drawing.Point(200, 368)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(56, 48)
        Me.Button23.TabIndex = 17
        Me.Button23.Text = "Q"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button24.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.Location = New System.Drawing.Point(144, 368)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(56, 48)
        Me.Button24.TabIndex = 16
        Me.Button24.Text = "P"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button25.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button25.Location = New System.Drawing.Point(88, 368)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(56, 48)
        Me.Button25.TabIndex = 15
        Me.Button25.Text = "O"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button26.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button26.Location = New System.Drawing.Point(32, 368)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(56, 48)
        Me.Button26.TabIndex = 14
        Me.Button26.Text = "N"
        Me.Button26.UseVisualStyleBackColor = False
        '
        'Button27
        '
        Me.Button27.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button27.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button27.Location = New System.Drawing.Point(32, 416)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(224, 48)
        Me.Button27.TabIndex = 27
        Me.Button27.Text = "CANC"
        Me.Button27.UseVisualStyleBackColor = False
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Button28.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button28.Location = New System.Drawing.Point(256, 416)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(504, 48)
        Me.Button28.TabIndex = 28
        Me.Button28.Text = "SPAZIO"
        Me.Button28.UseVisualStyleBackColor = False
        '
        'lblSep
        '
        Me.lblSep.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSep.Location = New System.Drawing.Point(8, 480)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.Size = New System.Drawing.Size(776, 2)
        Me.lblSep.TabIndex = 50
        '
        'txtFiltro
        '
        Me.txtFiltro.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltro.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiltro.Location = New System.Drawing.Point(464, 8)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(320, 32)
        Me.txtFiltro.TabIndex = 0
        '
        'btnFiltroCognome
        '
        Me.btnFiltroCognome.Location = New System.Drawing.Point(168, 496)
        Me.btnFiltroCognome.Name = "btnFiltroCognome"
        Me.btnFiltroCognome.Size = New System.Drawing.Size(0, 0)
        Me.btnFiltroCognome.TabIndex = 53
        Me.btnFiltroCognome.Text = "Filtro"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(392, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 32)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "Filtro"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Navy
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(376, 32)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Selezione Persona"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dGrid
        '
        Me.dGrid.AllowSorting = False
        Me.dGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dGrid.CaptionVisible = False
        Me.dGrid.DataMember = ""
        Me.dGrid.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dGrid.Location = New System.Drawing.Point(8, 48)
        Me.dGrid.Name = "dGrid"
        Me.dGrid.ReadOnly = True
        Me.dGrid.Size = New System.Drawing.Size(776, 248)
        Me.dGrid.TabIndex = 31
        '
        'frmStrisciataManuale
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 533)
        Me.ControlBox = False
        Me.Controls.Add(Me.dGrid)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnFiltroCognome)
        Me.Controls.Add(Me.txtFiltro)
        Me.Controls.Add(Me.lblSep)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdAvanti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStrisciataManuale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Strisciata Manuale"
        CType(Me.dGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents cmdAvanti As System.Windows.Forms.Button
    Private WithEvents cmdAnnulla As System.Windows.Forms.Button
    Private WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents lblSep As System.Windows.Forms.Label
    Private WithEvents btnFiltroCognome As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents dGrid As System.Windows.Forms.DataGrid
End Class
