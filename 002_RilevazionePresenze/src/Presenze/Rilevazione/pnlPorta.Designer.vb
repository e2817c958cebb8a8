Namespace Presenze.Rilevazione
Partial Class pnlPorta
#Region " Windows Form Designer generated code "

    Public WithEvents lblNumero As System.Windows.Forms.Label
    Private WithEvents pnlEsterno As System.Windows.Forms.Panel
    Private WithEvents pnlInterno As System.Windows.Forms.Panel
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents lstNoImage As System.Windows.Forms.ImageList

    Private WithEvents pbFoto As System.Windows.Forms.PictureBox
    Public WithEvents pnlFoto As System.Windows.Forms.Panel
    Public WithEvents lblDesc As System.Windows.Forms.Label
    Public WithEvents lblTitolo As System.Windows.Forms.Label
    Public WithEvents lblMsg As System.Windows.Forms.Label
    Public WithEvents lblPannelloNonAttivo As Infragistics.Win.Misc.UltraLabel

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlPorta))
        Me.pnlEsterno = New System.Windows.Forms.Panel()
        Me.pnlInterno = New System.Windows.Forms.Panel()
        Me.lblPannelloNonAttivo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.pnlFoto = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbFoto = New System.Windows.Forms.PictureBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.lstNoImage = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlEsterno.SuspendLayout()
        Me.pnlInterno.SuspendLayout()
        Me.pnlFoto.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pbFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlEsterno
        '
        Me.pnlEsterno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlEsterno.BackColor = System.Drawing.Color.Navy
        Me.pnlEsterno.Controls.Add(Me.pnlInterno)
        Me.pnlEsterno.Location = New System.Drawing.Point(0, 0)
        Me.pnlEsterno.Name = "pnlEsterno"
        Me.pnlEsterno.Size = New System.Drawing.Size(396, 176)
        Me.pnlEsterno.TabIndex = 0
        '
        'pnlInterno
        '
        Me.pnlInterno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlInterno.BackColor = System.Drawing.SystemColors.Control
        Me.pnlInterno.Controls.Add(Me.lblPannelloNonAttivo)
        Me.pnlInterno.Controls.Add(Me.lblMsg)
        Me.pnlInterno.Controls.Add(Me.pnlFoto)
        Me.pnlInterno.Controls.Add(Me.lblDesc)
        Me.pnlInterno.Controls.Add(Me.lblTitolo)
        Me.pnlInterno.Controls.Add(Me.lblNumero)
        Me.pnlInterno.Location = New System.Drawing.Point(2, 2)
        Me.pnlInterno.Name = "pnlInterno"
        Me.pnlInterno.Size = New System.Drawing.Size(392, 172)
        Me.pnlInterno.TabIndex = 0
        '
        'lblPannelloNonAttivo
        '
        Appearance1.ForeColor = System.Drawing.Color.Gray
        Me.lblPannelloNonAttivo.Appearance = Appearance1
        Me.lblPannelloNonAttivo.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPannelloNonAttivo.Location = New System.Drawing.Point(18, 2)
        Me.lblPannelloNonAttivo.Name = "lblPannelloNonAttivo"
        Me.lblPannelloNonAttivo.Size = New System.Drawing.Size(168, 23)
        Me.lblPannelloNonAttivo.TabIndex = 22
        Me.lblPannelloNonAttivo.Text = "(Pannello non attivo)"
        '
        'lblMsg
        '
        Me.lblMsg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.Black
        Me.lblMsg.Location = New System.Drawing.Point(0, 152)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(390, 20)
        Me.lblMsg.TabIndex = 21
        '
        'pnlFoto
        '
        Me.pnlFoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFoto.BackColor = System.Drawing.Color.Navy
        Me.pnlFoto.Controls.Add(Me.Panel1)
        Me.pnlFoto.Location = New System.Drawing.Point(307, 49)
        Me.pnlFoto.Name = "pnlFoto"
        Me.pnlFoto.Size = New System.Drawing.Size(81, 87)
        Me.pnlFoto.TabIndex = 20
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.pbFoto)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(79, 85)
        Me.Panel1.TabIndex = 0
        '
        'pbFoto
        '
        Me.pbFoto.Image = CType(resources.GetObject("pbFoto.Image"), System.Drawing.Image)
        Me.pbFoto.Location = New System.Drawing.Point(1, 1)
        Me.pbFoto.Name = "pbFoto"
        Me.pbFoto.Size = New System.Drawing.Size(79, 85)
        Me.pbFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbFoto.TabIndex = 0
        Me.pbFoto.TabStop = False
        '
        'lblDesc
        '
        Me.lblDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.ForeColor = System.Drawing.Color.Black
        Me.lblDesc.Location = New System.Drawing.Point(0, 49)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(296, 104)
        Me.lblDesc.TabIndex = 17
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitolo
        '
        Me.lblTitolo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo.Location = New System.Drawing.Point(31, 0)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(359, 42)
        Me.lblTitolo.TabIndex = 18
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumero
        '
        Me.lblNumero.BackColor = System.Drawing.Color.Transparent
        Me.lblNumero.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumero.ForeColor = System.Drawing.Color.Navy
        Me.lblNumero.Location = New System.Drawing.Point(-1, 0)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(21, 23)
        Me.lblNumero.TabIndex = 15
        Me.lblNumero.Text = "1"
        '
        'lstNoImage
        '
        Me.lstNoImage.ImageStream = CType(resources.GetObject("lstNoImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.lstNoImage.TransparentColor = System.Drawing.Color.Transparent
        Me.lstNoImage.Images.SetKeyName(0, "")
        '
        'pnlPorta
        '
        Me.Controls.Add(Me.pnlEsterno)
        Me.Name = "pnlPorta"
        Me.Size = New System.Drawing.Size(396, 176)
        Me.pnlEsterno.ResumeLayout(False)
        Me.pnlInterno.ResumeLayout(False)
        Me.pnlFoto.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
