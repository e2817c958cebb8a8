<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStampeViewer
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

    <System.CLSCompliant(False)> _
    Public WithEvents crv As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Public WithEvents btnStampa As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStampeViewer))
        Me.crv = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.btnStampa = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'crv
        '
        Me.crv.ActiveViewIndex = -1
        Me.crv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.crv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crv.Cursor = System.Windows.Forms.Cursors.Default
        Me.crv.Location = New System.Drawing.Point(0, 0)
        Me.crv.Name = "crv"
        Me.crv.Size = New System.Drawing.Size(805, 432)
        Me.crv.TabIndex = 0
        Me.crv.TabStop = False
        '
        'btnStampa
        '
        Me.btnStampa.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnStampa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStampa.Image = CType(resources.GetObject("btnStampa.Image"), System.Drawing.Image)
        Me.btnStampa.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnStampa.Location = New System.Drawing.Point(478, 4)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.Size = New System.Drawing.Size(136, 25)
        Me.btnStampa.TabIndex = 1
        Me.btnStampa.Text = "Stampa documento"
        Me.btnStampa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStampa.Visible = False
        '
        'frmStampeViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(805, 429)
        Me.Controls.Add(Me.btnStampa)
        Me.Controls.Add(Me.crv)
        Me.KeyPreview = True
        Me.Name = "frmStampeViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stampa"
        Me.ResumeLayout(False)

    End Sub

End Class
