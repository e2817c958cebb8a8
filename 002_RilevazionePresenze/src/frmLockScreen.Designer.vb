Partial Class frmLockScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TimerRiselezionatore As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RilevPres As System.Windows.Forms.Button
    Friend WithEvents Sblocco As System.Windows.Forms.Button
    Friend WithEvents Uscita As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLockScreen))
        Me.TimerRiselezionatore = New System.Windows.Forms.Timer(Me.components)
        Me.RilevPres = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Sblocco = New System.Windows.Forms.Button()
        Me.Uscita = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RilevPres
        '
        Me.RilevPres.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RilevPres.Font = New System.Drawing.Font("Arial", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RilevPres.Image = CType(resources.GetObject("RilevPres.Image"), System.Drawing.Image)
        Me.RilevPres.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RilevPres.Location = New System.Drawing.Point(222, 24)
        Me.RilevPres.Name = "RilevPres"
        Me.RilevPres.Size = New System.Drawing.Size(356, 48)
        Me.RilevPres.TabIndex = 0
        Me.RilevPres.Text = "    Rilevazione Presenze"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(800, 600)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Sblocco
        '
        Me.Sblocco.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Sblocco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Sblocco.Font = New System.Drawing.Font("Arial", 17.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sblocco.Image = CType(resources.GetObject("Sblocco.Image"), System.Drawing.Image)
        Me.Sblocco.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Sblocco.Location = New System.Drawing.Point(20, 536)
        Me.Sblocco.Name = "Sblocco"
        Me.Sblocco.Size = New System.Drawing.Size(240, 44)
        Me.Sblocco.TabIndex = 2
        Me.Sblocco.Text = "     Menu Principale"
        '
        'Uscita
        '
        Me.Uscita.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Uscita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Uscita.Font = New System.Drawing.Font("Arial", 17.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Uscita.Image = CType(resources.GetObject("Uscita.Image"), System.Drawing.Image)
        Me.Uscita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Uscita.Location = New System.Drawing.Point(540, 536)
        Me.Uscita.Name = "Uscita"
        Me.Uscita.Size = New System.Drawing.Size(240, 44)
        Me.Uscita.TabIndex = 3
        Me.Uscita.Text = "    Uscita"
        '
        'frmLockScreen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.Uscita)
        Me.Controls.Add(Me.Sblocco)
        Me.Controls.Add(Me.RilevPres)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLockScreen"
        Me.Text = "frmLockScreen"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
