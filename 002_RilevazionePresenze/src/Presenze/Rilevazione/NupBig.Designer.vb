Namespace Presenze.Rilevazione
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NupBig
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Private WithEvents cmdPIU As System.Windows.Forms.Button
    Private WithEvents cmdMENO As System.Windows.Forms.Button
    Private WithEvents txtValore As System.Windows.Forms.TextBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(NupBig))
        Me.cmdPIU = New System.Windows.Forms.Button()
        Me.cmdMENO = New System.Windows.Forms.Button()
        Me.txtValore = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdPIU
        '
        Me.cmdPIU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPIU.Image = CType(resources.GetObject("cmdPIU.Image"), System.Drawing.Image)
        Me.cmdPIU.Location = New System.Drawing.Point(126, 0)
        Me.cmdPIU.Name = "cmdPIU"
        Me.cmdPIU.Size = New System.Drawing.Size(38, 22)
        Me.cmdPIU.TabIndex = 0
        '
        'cmdMENO
        '
        Me.cmdMENO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMENO.Image = CType(resources.GetObject("cmdMENO.Image"), System.Drawing.Image)
        Me.cmdMENO.Location = New System.Drawing.Point(0, 0)
        Me.cmdMENO.Name = "cmdMENO"
        Me.cmdMENO.Size = New System.Drawing.Size(38, 22)
        Me.cmdMENO.TabIndex = 1
        '
        'txtValore
        '
        Me.txtValore.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValore.Location = New System.Drawing.Point(38, 0)
        Me.txtValore.Multiline = True
        Me.txtValore.Name = "txtValore"
        Me.txtValore.Size = New System.Drawing.Size(88, 22)
        Me.txtValore.TabIndex = 2
        Me.txtValore.Text = "0"
        Me.txtValore.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NupBig
        '
        Me.Controls.Add(Me.txtValore)
        Me.Controls.Add(Me.cmdMENO)
        Me.Controls.Add(Me.cmdPIU)
        Me.Name = "NupBig"
        Me.Size = New System.Drawing.Size(164, 22)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
