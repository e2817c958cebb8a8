<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttesa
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblActionMessage = New System.Windows.Forms.Label()
        Me.PictureBoxAnimation = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxAnimation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblActionMessage
        '
        Me.lblActionMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblActionMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblActionMessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblActionMessage.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActionMessage.Location = New System.Drawing.Point(12, 116)
        Me.lblActionMessage.Name = "lblActionMessage"
        Me.lblActionMessage.Size = New System.Drawing.Size(360, 35)
        Me.lblActionMessage.TabIndex = 6
        Me.lblActionMessage.Text = "prova testo per attesa..."
        Me.lblActionMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBoxAnimation
        '
        Me.PictureBoxAnimation.Location = New System.Drawing.Point(122, 7)
        Me.PictureBoxAnimation.Name = "PictureBoxAnimation"
        Me.PictureBoxAnimation.Size = New System.Drawing.Size(141, 101)
        Me.PictureBoxAnimation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBoxAnimation.TabIndex = 7
        Me.PictureBoxAnimation.TabStop = False
        '
        'frmAttesa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 161)
        Me.Controls.Add(Me.PictureBoxAnimation)
        Me.Controls.Add(Me.lblActionMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAttesa"
        Me.Opacity = 0.85R
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prego Attendere..."
        CType(Me.PictureBoxAnimation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblActionMessage As System.Windows.Forms.Label
    Friend WithEvents PictureBoxAnimation As System.Windows.Forms.PictureBox
End Class
