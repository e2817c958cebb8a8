<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAskUserEdition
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents btnConferma As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAskUserEdition))
        Me.img = New System.Windows.Forms.PictureBox
        Me.lst = New System.Windows.Forms.ListBox
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnAnnulla = New System.Windows.Forms.Button
        Me.btnConferma = New System.Windows.Forms.Button
        Me.lblFix1 = New System.Windows.Forms.Label
        Me.lblNomePersona = New System.Windows.Forms.Label
        Me.lblFix2 = New System.Windows.Forms.Label
        Me.TimerCambiaSfondo = New System.Windows.Forms.Timer(Me.components)
        CType(Me.img, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'img
        '
        Me.img.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.img.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img.Location = New System.Drawing.Point(0, 32)
        Me.img.Name = "img"
        Me.img.Size = New System.Drawing.Size(164, 182)
        Me.img.TabIndex = 0
        Me.img.TabStop = False
        '
        'lst
        '
        Me.lst.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst.Font = New System.Drawing.Font("Arial Black", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst.HorizontalScrollbar = True
        Me.lst.ItemHeight = 38
        Me.lst.Items.AddRange(New Object() {"Prova 1 abc ABC qQgGpP", "Prova 2 abc ABC qQgGpP", "Prova 3 abc ABC qQgGpP"})
        Me.lst.Location = New System.Drawing.Point(164, 60)
        Me.lst.Name = "lst"
        Me.lst.Size = New System.Drawing.Size(352, 154)
        Me.lst.TabIndex = 1
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.Color.Silver
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(516, 60)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(72, 68)
        Me.btnUp.TabIndex = 2
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.Color.Silver
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(516, 146)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(72, 68)
        Me.btnDown.TabIndex = 3
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(172, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(416, 152)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Label1"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.BackColor = System.Drawing.Color.Silver
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnulla.Font = New System.Drawing.Font("Arial Black", 21.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.ForeColor = System.Drawing.Color.Maroon
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(26, 236)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(234, 98)
        Me.btnAnnulla.TabIndex = 8
        Me.btnAnnulla.Text = "Annulla" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Strisciata"
        Me.btnAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnnulla.UseVisualStyleBackColor = False
        '
        'btnConferma
        '
        Me.btnConferma.BackColor = System.Drawing.Color.Silver
        Me.btnConferma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConferma.Font = New System.Drawing.Font("Arial Black", 21.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConferma.ForeColor = System.Drawing.Color.Green
        Me.btnConferma.Image = CType(resources.GetObject("btnConferma.Image"), System.Drawing.Image)
        Me.btnConferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConferma.Location = New System.Drawing.Point(328, 236)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(233, 98)
        Me.btnConferma.TabIndex = 9
        Me.btnConferma.Text = "Conferma" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Strisciata"
        Me.btnConferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConferma.UseVisualStyleBackColor = False
        '
        'lblFix1
        '
        Me.lblFix1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblFix1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFix1.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFix1.ForeColor = System.Drawing.Color.White
        Me.lblFix1.Location = New System.Drawing.Point(0, 0)
        Me.lblFix1.Name = "lblFix1"
        Me.lblFix1.Size = New System.Drawing.Size(164, 28)
        Me.lblFix1.TabIndex = 10
        Me.lblFix1.Text = "Utente"
        Me.lblFix1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNomePersona
        '
        Me.lblNomePersona.BackColor = System.Drawing.Color.Navy
        Me.lblNomePersona.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNomePersona.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomePersona.ForeColor = System.Drawing.Color.White
        Me.lblNomePersona.Location = New System.Drawing.Point(164, 0)
        Me.lblNomePersona.Name = "lblNomePersona"
        Me.lblNomePersona.Size = New System.Drawing.Size(424, 28)
        Me.lblNomePersona.TabIndex = 11
        Me.lblNomePersona.Text = "...nome..."
        Me.lblNomePersona.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFix2
        '
        Me.lblFix2.BackColor = System.Drawing.Color.Black
        Me.lblFix2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFix2.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFix2.ForeColor = System.Drawing.Color.White
        Me.lblFix2.Location = New System.Drawing.Point(164, 32)
        Me.lblFix2.Name = "lblFix2"
        Me.lblFix2.Size = New System.Drawing.Size(424, 28)
        Me.lblFix2.TabIndex = 12
        Me.lblFix2.Text = "Selezionare La Lezione"
        Me.lblFix2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimerCambiaSfondo
        '
        Me.TimerCambiaSfondo.Enabled = True
        Me.TimerCambiaSfondo.Interval = 30
        '
        'frmAskUserEdition
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Yellow
        Me.ClientSize = New System.Drawing.Size(590, 346)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblFix2)
        Me.Controls.Add(Me.lblNomePersona)
        Me.Controls.Add(Me.lblFix1)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.lst)
        Me.Controls.Add(Me.btnConferma)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.img)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAskUserEdition"
        Me.Text = "Lista Lezioni - Scegliere la lezione in cui si stà entrando/uscendo"
        CType(Me.img, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents img As System.Windows.Forms.PictureBox
    Friend WithEvents lst As System.Windows.Forms.ListBox
    Friend WithEvents TimerCambiaSfondo As System.Windows.Forms.Timer
    Friend WithEvents lblFix1 As System.Windows.Forms.Label
    Friend WithEvents lblNomePersona As System.Windows.Forms.Label
    Friend WithEvents lblFix2 As System.Windows.Forms.Label
End Class
