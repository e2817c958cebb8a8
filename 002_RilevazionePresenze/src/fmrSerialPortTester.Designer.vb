<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmrSerialPortTester
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPorta = New System.Windows.Forms.Label()
        Me.cmbPorta = New System.Windows.Forms.ComboBox()
        Me.btnAvvia = New System.Windows.Forms.Button()
        Me.btnFerma = New System.Windows.Forms.Button()
        Me.txtLetture = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblPorta
        '
        Me.lblPorta.AutoSize = True
        Me.lblPorta.Location = New System.Drawing.Point(12, 15)
        Me.lblPorta.Name = "lblPorta"
        Me.lblPorta.Size = New System.Drawing.Size(59, 13)
        Me.lblPorta.TabIndex = 0
        Me.lblPorta.Text = "Porta COM"
        '
        'cmbPorta
        '
        Me.cmbPorta.Location = New System.Drawing.Point(77, 12)
        Me.cmbPorta.Name = "cmbPorta"
        Me.cmbPorta.Size = New System.Drawing.Size(80, 21)
        Me.cmbPorta.TabIndex = 1
        '
        'btnAvvia
        '
        Me.btnAvvia.Location = New System.Drawing.Point(172, 10)
        Me.btnAvvia.Name = "btnAvvia"
        Me.btnAvvia.Size = New System.Drawing.Size(100, 23)
        Me.btnAvvia.TabIndex = 2
        Me.btnAvvia.Text = "Avvia lettura"
        '
        'btnFerma
        '
        Me.btnFerma.Enabled = False
        Me.btnFerma.Location = New System.Drawing.Point(278, 10)
        Me.btnFerma.Name = "btnFerma"
        Me.btnFerma.Size = New System.Drawing.Size(100, 23)
        Me.btnFerma.TabIndex = 3
        Me.btnFerma.Text = "Ferma"
        '
        'txtLetture
        '
        Me.txtLetture.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLetture.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLetture.Location = New System.Drawing.Point(12, 42)
        Me.txtLetture.Multiline = True
        Me.txtLetture.Name = "txtLetture"
        Me.txtLetture.ReadOnly = True
        Me.txtLetture.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLetture.Size = New System.Drawing.Size(560, 400)
        Me.txtLetture.TabIndex = 4
        '
        'fmrSerialPortTester
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 454)
        Me.Controls.Add(Me.txtLetture)
        Me.Controls.Add(Me.btnFerma)
        Me.Controls.Add(Me.btnAvvia)
        Me.Controls.Add(Me.cmbPorta)
        Me.Controls.Add(Me.lblPorta)
        Me.Name = "fmrSerialPortTester"
        Me.Text = "Test Lettori"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPorta As System.Windows.Forms.Label
    Friend WithEvents cmbPorta As System.Windows.Forms.ComboBox
    Friend WithEvents btnAvvia As System.Windows.Forms.Button
    Friend WithEvents btnFerma As System.Windows.Forms.Button
    Friend WithEvents txtLetture As System.Windows.Forms.TextBox
End Class
