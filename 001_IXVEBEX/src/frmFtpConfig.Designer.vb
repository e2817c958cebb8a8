Partial Class frmFtpConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Ugrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.Ugrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Ugrid
        '
        Me.Ugrid.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.Ugrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ugrid.Location = New System.Drawing.Point(0, 0)
        Me.Ugrid.Name = "Ugrid"
        Me.Ugrid.Size = New System.Drawing.Size(662, 249)
        Me.Ugrid.TabIndex = 0
        Me.Ugrid.Text = "Ftp Configuration"
        '
        'frmFtpConfig
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(662, 249)
        Me.Controls.Add(Me.Ugrid)
        Me.Name = "frmFtpConfig"
        Me.Text = "frmFtpConfig"
        CType(Me.Ugrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ugrid As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
