<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportOption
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButtonNotOverwrite = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButtonOverwrite = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(302, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Attenzione, questo evento è gia stato importato in precedenza!"
        '
        'RadioButtonNotOverwrite
        '
        Me.RadioButtonNotOverwrite.AutoSize = True
        Me.RadioButtonNotOverwrite.Checked = True
        Me.RadioButtonNotOverwrite.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonNotOverwrite.Name = "RadioButtonNotOverwrite"
        Me.RadioButtonNotOverwrite.Size = New System.Drawing.Size(223, 17)
        Me.RadioButtonNotOverwrite.TabIndex = 2
        Me.RadioButtonNotOverwrite.TabStop = True
        Me.RadioButtonNotOverwrite.Text = "Procedere SENZA eliminare i dati esistenti"
        Me.RadioButtonNotOverwrite.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButtonOverwrite)
        Me.Panel1.Controls.Add(Me.RadioButtonNotOverwrite)
        Me.Panel1.Location = New System.Drawing.Point(15, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(469, 49)
        Me.Panel1.TabIndex = 3
        '
        'RadioButtonOverwrite
        '
        Me.RadioButtonOverwrite.AutoSize = True
        Me.RadioButtonOverwrite.Location = New System.Drawing.Point(3, 26)
        Me.RadioButtonOverwrite.Name = "RadioButtonOverwrite"
        Me.RadioButtonOverwrite.Size = New System.Drawing.Size(210, 17)
        Me.RadioButtonOverwrite.TabIndex = 3
        Me.RadioButtonOverwrite.TabStop = True
        Me.RadioButtonOverwrite.Text = "Procedere ELIMINANDO i dati esistenti"
        Me.RadioButtonOverwrite.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(328, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Procedere"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(409, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Annullare"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmImportOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 110)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportOption"
        Me.ShowIcon = False
        Me.Text = "Opzioni di importazione per evento già importato"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonNotOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
