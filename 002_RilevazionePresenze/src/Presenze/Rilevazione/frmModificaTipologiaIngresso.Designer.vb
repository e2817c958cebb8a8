Namespace Presenze.Rilevazione
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModificaTipologiaIngresso
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        Catch ex As Exception
            Call IXVEBEX.ErrorLog.Log("Errore Dispose frmModificatipologiaIngresso", ex, False, "", True, True, False)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents uGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Protected WithEvents btnAnulla As System.Windows.Forms.Button
    Protected WithEvents btnConferma As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModificaTipologiaIngresso))
        Me.btnAnulla = New System.Windows.Forms.Button()
        Me.uGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnConferma = New System.Windows.Forms.Button()
        CType(Me.uGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAnulla
        '
        Me.btnAnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnulla.Font = New System.Drawing.Font("Arial", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnulla.ForeColor = System.Drawing.Color.DimGray
        Me.btnAnulla.Image = CType(resources.GetObject("btnAnulla.Image"), System.Drawing.Image)
        Me.btnAnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnulla.Location = New System.Drawing.Point(28, 396)
        Me.btnAnulla.Name = "btnAnulla"
        Me.btnAnulla.Size = New System.Drawing.Size(256, 64)
        Me.btnAnulla.TabIndex = 102
        Me.btnAnulla.Text = " Annulla"
        '
        'uGrid
        '
        Me.uGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uGrid.Location = New System.Drawing.Point(4, 0)
        Me.uGrid.Name = "uGrid"
        Me.uGrid.Size = New System.Drawing.Size(739, 376)
        Me.uGrid.TabIndex = 122
        Me.uGrid.Text = "Lezioni Abilitate per la Rilevazione delle Presenze"
        Me.uGrid.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.uGrid.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnConferma
        '
        Me.btnConferma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConferma.Font = New System.Drawing.Font("Arial", 24.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConferma.ForeColor = System.Drawing.Color.DarkGreen
        Me.btnConferma.Image = CType(resources.GetObject("btnConferma.Image"), System.Drawing.Image)
        Me.btnConferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConferma.Location = New System.Drawing.Point(452, 396)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(256, 64)
        Me.btnConferma.TabIndex = 123
        Me.btnConferma.Text = "  Conferma"
        '
        'frmModificaTipologiaIngresso
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 472)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnConferma)
        Me.Controls.Add(Me.uGrid)
        Me.Controls.Add(Me.btnAnulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmModificaTipologiaIngresso"
        Me.Text = "Impostazione delle tipologie di ingresso abilitate"
        CType(Me.uGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
