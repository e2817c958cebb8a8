<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarginiDiStampa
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

    Private WithEvents cmdAnnulla As System.Windows.Forms.Button
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mUp As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents mDown As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents mRight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents mLeft As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents btnImpostaValoriPredefiniti As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarginiDiStampa))
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.mUp = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mDown = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.mRight = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mLeft = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.btnImpostaValoriPredefiniti = New System.Windows.Forms.Button()
        CType(Me.mUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(12, 186)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(116, 54)
        Me.cmdAnnulla.TabIndex = 5
        Me.cmdAnnulla.TabStop = False
        Me.cmdAnnulla.Text = "        Annulla"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(135, 186)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(119, 54)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.TabStop = False
        Me.cmdOk.Text = "Continua >>"
        '
        'mUp
        '
        Me.mUp.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.mUp.FormatString = ""
        Me.mUp.Location = New System.Drawing.Point(134, 9)
        Me.mUp.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mUp.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mUp.MaxValue = 15
        Me.mUp.MinValue = 0
        Me.mUp.Name = "mUp"
        Me.mUp.Nullable = True
        Me.mUp.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.mUp.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mUp.Size = New System.Drawing.Size(100, 19)
        Me.mUp.TabIndex = 0
        Me.mUp.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.mUp.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.mUp.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(23, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 19)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Alto        (cm)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(23, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 19)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Basso    (cm)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mDown
        '
        Me.mDown.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.mDown.FormatString = ""
        Me.mDown.Location = New System.Drawing.Point(134, 40)
        Me.mDown.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mDown.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mDown.MaxValue = 15
        Me.mDown.MinValue = 0
        Me.mDown.Name = "mDown"
        Me.mDown.Nullable = True
        Me.mDown.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.mDown.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mDown.Size = New System.Drawing.Size(100, 19)
        Me.mDown.TabIndex = 1
        Me.mDown.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.mDown.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.mDown.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Black
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(23, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 19)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Destro   (cm)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mRight
        '
        Me.mRight.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.mRight.FormatString = ""
        Me.mRight.Location = New System.Drawing.Point(134, 69)
        Me.mRight.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mRight.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mRight.MaxValue = 5
        Me.mRight.MinValue = 0
        Me.mRight.Name = "mRight"
        Me.mRight.Nullable = True
        Me.mRight.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.mRight.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mRight.Size = New System.Drawing.Size(100, 19)
        Me.mRight.TabIndex = 2
        Me.mRight.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.mRight.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.mRight.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Black
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(23, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 19)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Sinistro (cm)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mLeft
        '
        Me.mLeft.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.mLeft.FormatString = ""
        Me.mLeft.Location = New System.Drawing.Point(134, 98)
        Me.mLeft.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mLeft.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.mLeft.MaxValue = 5
        Me.mLeft.MinValue = 0
        Me.mLeft.Name = "mLeft"
        Me.mLeft.Nullable = True
        Me.mLeft.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.mLeft.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mLeft.Size = New System.Drawing.Size(100, 19)
        Me.mLeft.TabIndex = 3
        Me.mLeft.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.mLeft.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.mLeft.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnImpostaValoriPredefiniti
        '
        Me.btnImpostaValoriPredefiniti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImpostaValoriPredefiniti.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImpostaValoriPredefiniti.Location = New System.Drawing.Point(23, 137)
        Me.btnImpostaValoriPredefiniti.Name = "btnImpostaValoriPredefiniti"
        Me.btnImpostaValoriPredefiniti.Size = New System.Drawing.Size(210, 27)
        Me.btnImpostaValoriPredefiniti.TabIndex = 21
        Me.btnImpostaValoriPredefiniti.Text = "Reimposta Valori Predefiniti"
        '
        'frmMarginiDiStampa
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdAnnulla
        Me.ClientSize = New System.Drawing.Size(266, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnImpostaValoriPredefiniti)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.mLeft)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.mRight)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.mDown)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.mUp)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMarginiDiStampa"
        Me.Text = "Margini di Stampa"
        CType(Me.mUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
