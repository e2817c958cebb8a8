Partial Class frmUltraComboSelector
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents UltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents btnConferma As System.Windows.Forms.Button
    Public WithEvents btnAnnulla As System.Windows.Forms.Button
    Public WithEvents LabelUltraCombo As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUltraComboSelector))
        Me.UltraCombo = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.LabelUltraCombo = New System.Windows.Forms.Label
        Me.btnConferma = New System.Windows.Forms.Button
        Me.btnAnnulla = New System.Windows.Forms.Button
        CType(Me.UltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraCombo
        '
        Me.UltraCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraCombo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.UltraCombo.DisplayMember = ""
        Me.UltraCombo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraCombo.Location = New System.Drawing.Point(0, 24)
        Me.UltraCombo.MaxDropDownItems = 20
        Me.UltraCombo.Name = "UltraCombo"
        Me.UltraCombo.Size = New System.Drawing.Size(343, 24)
        Me.UltraCombo.TabIndex = 0
        Me.UltraCombo.ValueMember = ""
        '
        'LabelUltraCombo
        '
        Me.LabelUltraCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelUltraCombo.BackColor = System.Drawing.Color.Black
        Me.LabelUltraCombo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUltraCombo.ForeColor = System.Drawing.Color.White
        Me.LabelUltraCombo.Location = New System.Drawing.Point(0, 0)
        Me.LabelUltraCombo.Name = "LabelUltraCombo"
        Me.LabelUltraCombo.Size = New System.Drawing.Size(341, 23)
        Me.LabelUltraCombo.TabIndex = 1
        Me.LabelUltraCombo.Text = "Scegliete"
        Me.LabelUltraCombo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnConferma
        '
        Me.btnConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnConferma.BackColor = System.Drawing.Color.Silver
        Me.btnConferma.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConferma.Image = CType(resources.GetObject("btnConferma.Image"), System.Drawing.Image)
        Me.btnConferma.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnConferma.Location = New System.Drawing.Point(9, 57)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(123, 38)
        Me.btnConferma.TabIndex = 2
        Me.btnConferma.Text = "Conferma"
        Me.btnConferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.BackColor = System.Drawing.Color.Silver
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(231, 57)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(105, 38)
        Me.btnAnnulla.TabIndex = 3
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmUltraComboSelector
        '
        Me.AcceptButton = Me.btnConferma
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(341, 101)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnConferma)
        Me.Controls.Add(Me.LabelUltraCombo)
        Me.Controls.Add(Me.UltraCombo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUltraComboSelector"
        CType(Me.UltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
