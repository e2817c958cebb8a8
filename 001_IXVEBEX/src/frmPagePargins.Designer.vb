<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPagePargins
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
    Private WithEvents txtTop As System.Windows.Forms.TextBox
    Private WithEvents lblTop As System.Windows.Forms.Label
    Private WithEvents lblBottom As System.Windows.Forms.Label
    Private WithEvents txtBottom As System.Windows.Forms.TextBox
    Private WithEvents txtRight As System.Windows.Forms.TextBox
    Private WithEvents lblRight As System.Windows.Forms.Label
    Private WithEvents lblLeft As System.Windows.Forms.Label
    Private WithEvents txtLeft As System.Windows.Forms.TextBox
    Private WithEvents lblSep As System.Windows.Forms.Label
    Friend WithEvents cmdAnnulla As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents cmdApplica As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtTop = New System.Windows.Forms.TextBox
        Me.lblTop = New System.Windows.Forms.Label
        Me.lblBottom = New System.Windows.Forms.Label
        Me.txtBottom = New System.Windows.Forms.TextBox
        Me.txtRight = New System.Windows.Forms.TextBox
        Me.lblRight = New System.Windows.Forms.Label
        Me.lblLeft = New System.Windows.Forms.Label
        Me.txtLeft = New System.Windows.Forms.TextBox
        Me.lblSep = New System.Windows.Forms.Label
        Me.cmdAnnulla = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdApplica = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtTop
        '
        Me.txtTop.Location = New System.Drawing.Point(88, 16)
        Me.txtTop.Name = "txtTop"
        Me.txtTop.Size = New System.Drawing.Size(60, 20)
        Me.txtTop.TabIndex = 0
        Me.txtTop.Text = ""
        '
        'lblTop
        '
        Me.lblTop.Location = New System.Drawing.Point(16, 18)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(56, 16)
        Me.lblTop.TabIndex = 1
        Me.lblTop.Text = "Superiore"
        '
        'lblBottom
        '
        Me.lblBottom.Location = New System.Drawing.Point(16, 50)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(48, 16)
        Me.lblBottom.TabIndex = 2
        Me.lblBottom.Text = "Inferiore"
        '
        'txtBottom
        '
        Me.txtBottom.Location = New System.Drawing.Point(88, 48)
        Me.txtBottom.Name = "txtBottom"
        Me.txtBottom.Size = New System.Drawing.Size(60, 20)
        Me.txtBottom.TabIndex = 3
        Me.txtBottom.Text = ""
        '
        'txtRight
        '
        Me.txtRight.Location = New System.Drawing.Point(88, 112)
        Me.txtRight.Name = "txtRight"
        Me.txtRight.Size = New System.Drawing.Size(60, 20)
        Me.txtRight.TabIndex = 7
        Me.txtRight.Text = ""
        '
        'lblRight
        '
        Me.lblRight.Location = New System.Drawing.Point(16, 114)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(40, 16)
        Me.lblRight.TabIndex = 6
        Me.lblRight.Text = "Destro"
        '
        'lblLeft
        '
        Me.lblLeft.Location = New System.Drawing.Point(16, 82)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(48, 16)
        Me.lblLeft.TabIndex = 5
        Me.lblLeft.Text = "Sinistro"
        '
        'txtLeft
        '
        Me.txtLeft.Location = New System.Drawing.Point(88, 80)
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.Size = New System.Drawing.Size(60, 20)
        Me.txtLeft.TabIndex = 4
        Me.txtLeft.Text = ""
        '
        'lblSep
        '
        Me.lblSep.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSep.Location = New System.Drawing.Point(8, 148)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.Size = New System.Drawing.Size(276, 2)
        Me.lblSep.TabIndex = 8
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulla.Location = New System.Drawing.Point(128, 160)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.TabIndex = 10
        Me.cmdAnnulla.Text = "Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(48, 160)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.TabIndex = 9
        Me.cmdOk.Text = "Ok"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(152, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "mm"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(152, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "mm"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(152, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "mm"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(152, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "mm"
        '
        'cmdApplica
        '
        Me.cmdApplica.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApplica.Location = New System.Drawing.Point(208, 160)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.TabIndex = 15
        Me.cmdApplica.Text = "Applica"
        '
        'frmPagePargins
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdAnnulla
        Me.ClientSize = New System.Drawing.Size(292, 189)
        Me.Controls.Add(Me.cmdApplica)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblSep)
        Me.Controls.Add(Me.txtRight)
        Me.Controls.Add(Me.lblRight)
        Me.Controls.Add(Me.lblLeft)
        Me.Controls.Add(Me.txtLeft)
        Me.Controls.Add(Me.txtBottom)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.txtTop)
        Me.Name = "frmPagePargins"
        Me.Text = "Impostazione margini "
        Me.ResumeLayout(False)

    End Sub

End Class
