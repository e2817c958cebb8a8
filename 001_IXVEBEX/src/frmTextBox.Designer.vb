<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextBox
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
    'Si può modificare usando Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbRtfTextBox = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'tbRtfTextBox
        '
        Me.tbRtfTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbRtfTextBox.Location = New System.Drawing.Point(0, 0)
        Me.tbRtfTextBox.Name = "tbRtfTextBox"
        Me.tbRtfTextBox.Size = New System.Drawing.Size(629, 603)
        Me.tbRtfTextBox.TabIndex = 0
        Me.tbRtfTextBox.Text = ""
        Me.tbRtfTextBox.WordWrap = False
        '
        'frmTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 603)
        Me.Controls.Add(Me.tbRtfTextBox)
        Me.Name = "frmTextBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTextBox"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tbRtfTextBox As System.Windows.Forms.RichTextBox
End Class
