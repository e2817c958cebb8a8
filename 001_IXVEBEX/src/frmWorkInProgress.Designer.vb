Partial Class frmWorkInProgress
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents statusBarAction As System.Windows.Forms.StatusBar
    Friend WithEvents lblAction As System.Windows.Forms.Label
    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Si possono modificare usando Progettazione Windows Form.  
    'Non modificarli nell'editor del codice.
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkInProgress))
        Me.statusBarAction = New System.Windows.Forms.StatusBar()
        Me.lblAction = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.uBtnStopProcessing = New Infragistics.Win.Misc.UltraButton()
        Me.PictureBoxAnimation = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxAnimation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'statusBarAction
        '
        Me.statusBarAction.Location = New System.Drawing.Point(0, 235)
        Me.statusBarAction.Name = "statusBarAction"
        Me.statusBarAction.ShowPanels = True
        Me.statusBarAction.Size = New System.Drawing.Size(292, 16)
        Me.statusBarAction.SizingGrip = False
        Me.statusBarAction.TabIndex = 0
        '
        'lblAction
        '
        Me.lblAction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAction.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAction.Location = New System.Drawing.Point(8, 4)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(272, 40)
        Me.lblAction.TabIndex = 5
        Me.lblAction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(8, 200)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(272, 32)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "Attendere Prego..."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uBtnStopProcessing
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.Image = My.Resources.Resources.stop_42
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.uBtnStopProcessing.Appearance = Appearance9
        Me.uBtnStopProcessing.ButtonStyle = Infragistics.Win.UIElementButtonStyle.RoundedFlatButtonBorderless
        Me.uBtnStopProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uBtnStopProcessing.ImageSize = New System.Drawing.Size(32, 32)
        Me.uBtnStopProcessing.Location = New System.Drawing.Point(78, 157)
        Me.uBtnStopProcessing.Name = "uBtnStopProcessing"
        Me.uBtnStopProcessing.Size = New System.Drawing.Size(120, 40)
        Me.uBtnStopProcessing.TabIndex = 8
        Me.uBtnStopProcessing.Text = "Arresta Elaborazione"
        Me.uBtnStopProcessing.Visible = False
        '
        'PictureBoxAnimation
        '
        Me.PictureBoxAnimation.Image = CType(resources.GetObject("PictureBoxAnimation.Image"), System.Drawing.Image)
        Me.PictureBoxAnimation.InitialImage = CType(resources.GetObject("PictureBoxAnimation.InitialImage"), System.Drawing.Image)
        Me.PictureBoxAnimation.Location = New System.Drawing.Point(63, 47)
        Me.PictureBoxAnimation.Name = "PictureBoxAnimation"
        Me.PictureBoxAnimation.Size = New System.Drawing.Size(150, 150)
        Me.PictureBoxAnimation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxAnimation.TabIndex = 9
        Me.PictureBoxAnimation.TabStop = False
        '
        'frmWorkInProgress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 251)
        Me.Controls.Add(Me.uBtnStopProcessing)
        Me.Controls.Add(Me.PictureBoxAnimation)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblAction)
        Me.Controls.Add(Me.statusBarAction)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWorkInProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Elaborazione in corso..."
        CType(Me.PictureBoxAnimation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uBtnStopProcessing As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PictureBoxAnimation As PictureBox
End Class
