<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMostraPresenzeRilevate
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
    Friend WithEvents ugPresenze As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Esci As System.Windows.Forms.Button
    Friend WithEvents btnExportExcel As System.Windows.Forms.Button
    Public WithEvents ScegliLezione As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMostraPresenzeRilevate))
        Me.ugPresenze = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.ScegliLezione = New System.Windows.Forms.Button()
        Me.Esci = New System.Windows.Forms.Button()
        CType(Me.ugPresenze, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ugPresenze
        '
        Me.ugPresenze.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugPresenze.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ugPresenze.DisplayLayout.MaxColScrollRegions = 1
        Me.ugPresenze.DisplayLayout.MaxRowScrollRegions = 1
        Me.ugPresenze.Location = New System.Drawing.Point(0, 0)
        Me.ugPresenze.Name = "ugPresenze"
        Me.ugPresenze.Size = New System.Drawing.Size(558, 485)
        Me.ugPresenze.TabIndex = 0
        Me.ugPresenze.Text = "TITOLO LEZIONE"
        Me.ugPresenze.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportExcel.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportExcel.Image = CType(resources.GetObject("btnExportExcel.Image"), System.Drawing.Image)
        Me.btnExportExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportExcel.Location = New System.Drawing.Point(344, 486)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(110, 46)
        Me.btnExportExcel.TabIndex = 4
        Me.btnExportExcel.Text = "Esporta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in Excel"
        Me.btnExportExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ScegliLezione
        '
        Me.ScegliLezione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScegliLezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ScegliLezione.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScegliLezione.Image = CType(resources.GetObject("ScegliLezione.Image"), System.Drawing.Image)
        Me.ScegliLezione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ScegliLezione.Location = New System.Drawing.Point(0, 486)
        Me.ScegliLezione.Name = "ScegliLezione"
        Me.ScegliLezione.Size = New System.Drawing.Size(294, 45)
        Me.ScegliLezione.TabIndex = 3
        Me.ScegliLezione.Text = "Scegli quale lezione visualizzare"
        Me.ScegliLezione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Esci
        '
        Me.Esci.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Esci.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Esci.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Esci.Image = CType(resources.GetObject("Esci.Image"), System.Drawing.Image)
        Me.Esci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Esci.Location = New System.Drawing.Point(460, 486)
        Me.Esci.Name = "Esci"
        Me.Esci.Size = New System.Drawing.Size(98, 46)
        Me.Esci.TabIndex = 2
        Me.Esci.Text = "Esci"
        Me.Esci.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMostraPresenzeRilevate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(558, 535)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExportExcel)
        Me.Controls.Add(Me.ScegliLezione)
        Me.Controls.Add(Me.Esci)
        Me.Controls.Add(Me.ugPresenze)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMostraPresenzeRilevate"
        Me.Text = "Presenze Rilevate"
        Me.TopMost = True
        CType(Me.ugPresenze, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
