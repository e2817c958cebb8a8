Partial Class ISIKeyboardLittle
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Dispose", ex, False, "", True, True, False)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Private WithEvents cmdB As System.Windows.Forms.Button
    Private WithEvents cmdD As System.Windows.Forms.Button
    Private WithEvents cmdC As System.Windows.Forms.Button
    Private WithEvents cmdH As System.Windows.Forms.Button
    Private WithEvents cmdG As System.Windows.Forms.Button
    Private WithEvents cmdF As System.Windows.Forms.Button
    Private WithEvents cmdE As System.Windows.Forms.Button
    Private WithEvents cmdP As System.Windows.Forms.Button
    Private WithEvents cmdO As System.Windows.Forms.Button
    Private WithEvents cmdM As System.Windows.Forms.Button
    Private WithEvents cmdL As System.Windows.Forms.Button
    Private WithEvents cmdK As System.Windows.Forms.Button
    Private WithEvents cmdJ As System.Windows.Forms.Button
    Private WithEvents cmdI As System.Windows.Forms.Button
    Private WithEvents cmdX As System.Windows.Forms.Button
    Private WithEvents cmdV As System.Windows.Forms.Button
    Private WithEvents cmdW As System.Windows.Forms.Button
    Private WithEvents cmdU As System.Windows.Forms.Button
    Private WithEvents cmdT As System.Windows.Forms.Button
    Private WithEvents cmdS As System.Windows.Forms.Button
    Private WithEvents cmdR As System.Windows.Forms.Button
    Private WithEvents cmdQ As System.Windows.Forms.Button
    Private WithEvents cmdY As System.Windows.Forms.Button
    Private WithEvents cmdZ As System.Windows.Forms.Button
    Private WithEvents cmdCanc As System.Windows.Forms.Button
    Private WithEvents cmdAnnulla As System.Windows.Forms.Button
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents lblSep As System.Windows.Forms.Label
    Private WithEvents cmdSpazio As System.Windows.Forms.Button
    Private WithEvents cmdA As System.Windows.Forms.Button
    Private WithEvents cmdN As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ISIKeyboardLittle))
        Me.cmdA = New System.Windows.Forms.Button()
        Me.cmdB = New System.Windows.Forms.Button()
        Me.cmdD = New System.Windows.Forms.Button()
        Me.cmdC = New System.Windows.Forms.Button()
        Me.cmdH = New System.Windows.Forms.Button()
        Me.cmdG = New System.Windows.Forms.Button()
        Me.cmdF = New System.Windows.Forms.Button()
        Me.cmdE = New System.Windows.Forms.Button()
        Me.cmdP = New System.Windows.Forms.Button()
        Me.cmdN = New System.Windows.Forms.Button()
        Me.cmdO = New System.Windows.Forms.Button()
        Me.cmdM = New System.Windows.Forms.Button()
        Me.cmdL = New System.Windows.Forms.Button()
        Me.cmdK = New System.Windows.Forms.Button()
        Me.cmdJ = New System.Windows.Forms.Button()
        Me.cmdI = New System.Windows.Forms.Button()
        Me.cmdX = New System.Windows.Forms.Button()
        Me.cmdV = New System.Windows.Forms.Button()
        Me.cmdW = New System.Windows.Forms.Button()
        Me.cmdU = New System.Windows.Forms.Button()
        Me.cmdT = New System.Windows.Forms.Button()
        Me.cmdS = New System.Windows.Forms.Button()
        Me.cmdR = New System.Windows.Forms.Button()
        Me.cmdQ = New System.Windows.Forms.Button()
        Me.cmdY = New System.Windows.Forms.Button()
        Me.cmdZ = New System.Windows.Forms.Button()
        Me.cmdCanc = New System.Windows.Forms.Button()
        Me.cmdSpazio = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblSep = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdA
        '
        Me.cmdA.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdA.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdA.Location = New System.Drawing.Point(0, 0)
        Me.cmdA.Name = "cmdA"
        Me.cmdA.Size = New System.Drawing.Size(48, 48)
        Me.cmdA.TabIndex = 0
        Me.cmdA.Text = "A"
        '
        'cmdB
        '
        Me.cmdB.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdB.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdB.Location = New System.Drawing.Point(48, 0)
        Me.cmdB.Name = "cmdB"
        Me.cmdB.Size = New System.Drawing.Size(48, 48)
        Me.cmdB.TabIndex = 1
        Me.cmdB.Text = "B"
        '
        'cmdD
        '
        Me.cmdD.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdD.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdD.Location = New System.Drawing.Point(140, 0)
        Me.cmdD.Name = "cmdD"
        Me.cmdD.Size = New System.Drawing.Size(52, 48)
        Me.cmdD.TabIndex = 3
        Me.cmdD.Text = "D"
        '
        'cmdC
        '
        Me.cmdC.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdC.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdC.Location = New System.Drawing.Point(96, 0)
        Me.cmdC.Name = "cmdC"
        Me.cmdC.Size = New System.Drawing.Size(44, 48)
        Me.cmdC.TabIndex = 2
        Me.cmdC.Text = "C"
        '
        'cmdH
        '
        Me.cmdH.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdH.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdH.Location = New System.Drawing.Point(332, 0)
        Me.cmdH.Name = "cmdH"
        Me.cmdH.Size = New System.Drawing.Size(44, 48)
        Me.cmdH.TabIndex = 7
        Me.cmdH.Text = "H"
        '
        'cmdG
        '
        Me.cmdG.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdG.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdG.Location = New System.Drawing.Point(288, 0)
        Me.cmdG.Name = "cmdG"
        Me.cmdG.Size = New System.Drawing.Size(44, 48)
        Me.cmdG.TabIndex = 6
        Me.cmdG.Text = "G"
        '
        'cmdF
        '
        Me.cmdF.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdF.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdF.Location = New System.Drawing.Point(240, 0)
        Me.cmdF.Name = "cmdF"
        Me.cmdF.Size = New System.Drawing.Size(48, 48)
        Me.cmdF.TabIndex = 5
        Me.cmdF.Text = "F"
        '
        'cmdE
        '
        Me.cmdE.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdE.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdE.Location = New System.Drawing.Point(192, 0)
        Me.cmdE.Name = "cmdE"
        Me.cmdE.Size = New System.Drawing.Size(48, 48)
        Me.cmdE.TabIndex = 4
        Me.cmdE.Text = "E"
        '
        'cmdP
        '
        Me.cmdP.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdP.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdP.Location = New System.Drawing.Point(96, 48)
        Me.cmdP.Name = "cmdP"
        Me.cmdP.Size = New System.Drawing.Size(44, 48)
        Me.cmdP.TabIndex = 15
        Me.cmdP.Text = "P"
        '
        'cmdN
        '
        Me.cmdN.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdN.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdN.Location = New System.Drawing.Point(0, 48)
        Me.cmdN.Name = "cmdN"
        Me.cmdN.Size = New System.Drawing.Size(48, 48)
        Me.cmdN.TabIndex = 14
        Me.cmdN.Text = "N"
        '
        'cmdO
        '
        Me.cmdO.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdO.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdO.Location = New System.Drawing.Point(48, 48)
        Me.cmdO.Name = "cmdO"
        Me.cmdO.Size = New System.Drawing.Size(48, 48)
        Me.cmdO.TabIndex = 13
        Me.cmdO.Text = "O"
        '
        'cmdM
        '
        Me.cmdM.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdM.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdM.Location = New System.Drawing.Point(564, 0)
        Me.cmdM.Name = "cmdM"
        Me.cmdM.Size = New System.Drawing.Size(48, 48)
        Me.cmdM.TabIndex = 12
        Me.cmdM.Text = "M"
        '
        'cmdL
        '
        Me.cmdL.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdL.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdL.Location = New System.Drawing.Point(516, 0)
        Me.cmdL.Name = "cmdL"
        Me.cmdL.Size = New System.Drawing.Size(48, 48)
        Me.cmdL.TabIndex = 11
        Me.cmdL.Text = "L"
        '
        'cmdK
        '
        Me.cmdK.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdK.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdK.Location = New System.Drawing.Point(472, 0)
        Me.cmdK.Name = "cmdK"
        Me.cmdK.Size = New System.Drawing.Size(44, 48)
        Me.cmdK.TabIndex = 10
        Me.cmdK.Text = "K"
        '
        'cmdJ
        '
        Me.cmdJ.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdJ.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJ.Location = New System.Drawing.Point(424, 0)
        Me.cmdJ.Name = "cmdJ"
        Me.cmdJ.Size = New System.Drawing.Size(48, 48)
        Me.cmdJ.TabIndex = 9
        Me.cmdJ.Text = "J"
        '
        'cmdI
        '
        Me.cmdI.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdI.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdI.Location = New System.Drawing.Point(376, 0)
        Me.cmdI.Name = "cmdI"
        Me.cmdI.Size = New System.Drawing.Size(48, 48)
        Me.cmdI.TabIndex = 8
        Me.cmdI.Text = "I"
        '
        'cmdX
        '
        Me.cmdX.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdX.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdX.Location = New System.Drawing.Point(472, 48)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(44, 48)
        Me.cmdX.TabIndex = 23
        Me.cmdX.Text = "X"
        '
        'cmdV
        '
        Me.cmdV.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdV.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdV.Location = New System.Drawing.Point(376, 48)
        Me.cmdV.Name = "cmdV"
        Me.cmdV.Size = New System.Drawing.Size(48, 48)
        Me.cmdV.TabIndex = 22
        Me.cmdV.Text = "V"
        '
        'cmdW
        '
        Me.cmdW.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdW.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdW.Location = New System.Drawing.Point(424, 48)
        Me.cmdW.Name = "cmdW"
        Me.cmdW.Size = New System.Drawing.Size(48, 48)
        Me.cmdW.TabIndex = 21
        Me.cmdW.Text = "W"
        '
        'cmdU
        '
        Me.cmdU.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdU.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdU.Location = New System.Drawing.Point(332, 48)
        Me.cmdU.Name = "cmdU"
        Me.cmdU.Size = New System.Drawing.Size(44, 48)
        Me.cmdU.TabIndex = 20
        Me.cmdU.Text = "U"
        '
        'cmdT
        '
        Me.cmdT.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdT.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdT.Location = New System.Drawing.Point(288, 48)
        Me.cmdT.Name = "cmdT"
        Me.cmdT.Size = New System.Drawing.Size(44, 48)
        Me.cmdT.TabIndex = 19
        Me.cmdT.Text = "T"
        '
        'cmdS
        '
        Me.cmdS.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdS.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdS.Location = New System.Drawing.Point(240, 48)
        Me.cmdS.Name = "cmdS"
        Me.cmdS.Size = New System.Drawing.Size(48, 48)
        Me.cmdS.TabIndex = 18
        Me.cmdS.Text = "S"
        '
        'cmdR
        '
        Me.cmdR.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdR.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdR.Location = New System.Drawing.Point(192, 48)
        Me.cmdR.Name = "cmdR"
        Me.cmdR.Size = New System.Drawing.Size(48, 48)
        Me.cmdR.TabIndex = 17
        Me.cmdR.Text = "R"
        '
        'cmdQ
        '
        Me.cmdQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdQ.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQ.Location = New System.Drawing.Point(140, 48)
        Me.cmdQ.Name = "cmdQ"
        Me.cmdQ.Size = New System.Drawing.Size(52, 48)
        Me.cmdQ.TabIndex = 16
        Me.cmdQ.Text = "Q"
        '
        'cmdY
        '
        Me.cmdY.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdY.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdY.Location = New System.Drawing.Point(516, 48)
        Me.cmdY.Name = "cmdY"
        Me.cmdY.Size = New System.Drawing.Size(48, 48)
        Me.cmdY.TabIndex = 24
        Me.cmdY.Text = "Y"
        '
        'cmdZ
        '
        Me.cmdZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdZ.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZ.Location = New System.Drawing.Point(564, 48)
        Me.cmdZ.Name = "cmdZ"
        Me.cmdZ.Size = New System.Drawing.Size(48, 48)
        Me.cmdZ.TabIndex = 25
        Me.cmdZ.Text = "Z"
        '
        'cmdCanc
        '
        Me.cmdCanc.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdCanc.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCanc.Location = New System.Drawing.Point(0, 96)
        Me.cmdCanc.Name = "cmdCanc"
        Me.cmdCanc.Size = New System.Drawing.Size(112, 32)
        Me.cmdCanc.TabIndex = 26
        Me.cmdCanc.Text = "CANC"
        '
        'cmdSpazio
        '
        Me.cmdSpazio.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdSpazio.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpazio.Location = New System.Drawing.Point(112, 96)
        Me.cmdSpazio.Name = "cmdSpazio"
        Me.cmdSpazio.Size = New System.Drawing.Size(152, 32)
        Me.cmdSpazio.TabIndex = 27
        Me.cmdSpazio.Text = "SPAZIO"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdAnnulla.Font = New System.Drawing.Font("Arial", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulla.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(74, 164)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(152, 44)
        Me.cmdAnnulla.TabIndex = 29
        Me.cmdAnnulla.Text = "Annulla"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.Color.Green
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(380, 164)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(160, 44)
        Me.cmdOk.TabIndex = 28
        Me.cmdOk.Text = "OK"
        '
        'lblSep
        '
        Me.lblSep.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSep.Location = New System.Drawing.Point(40, 147)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.Size = New System.Drawing.Size(544, 3)
        Me.lblSep.TabIndex = 30
        '
        'ISIKeyboardLittle
        '
        Me.Controls.Add(Me.lblSep)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdSpazio)
        Me.Controls.Add(Me.cmdCanc)
        Me.Controls.Add(Me.cmdZ)
        Me.Controls.Add(Me.cmdY)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.cmdV)
        Me.Controls.Add(Me.cmdW)
        Me.Controls.Add(Me.cmdU)
        Me.Controls.Add(Me.cmdT)
        Me.Controls.Add(Me.cmdS)
        Me.Controls.Add(Me.cmdR)
        Me.Controls.Add(Me.cmdQ)
        Me.Controls.Add(Me.cmdP)
        Me.Controls.Add(Me.cmdN)
        Me.Controls.Add(Me.cmdO)
        Me.Controls.Add(Me.cmdM)
        Me.Controls.Add(Me.cmdL)
        Me.Controls.Add(Me.cmdK)
        Me.Controls.Add(Me.cmdJ)
        Me.Controls.Add(Me.cmdI)
        Me.Controls.Add(Me.cmdH)
        Me.Controls.Add(Me.cmdG)
        Me.Controls.Add(Me.cmdF)
        Me.Controls.Add(Me.cmdE)
        Me.Controls.Add(Me.cmdD)
        Me.Controls.Add(Me.cmdC)
        Me.Controls.Add(Me.cmdB)
        Me.Controls.Add(Me.cmdA)
        Me.Name = "ISIKeyboardLittle"
        Me.Size = New System.Drawing.Size(612, 208)
        Me.ResumeLayout(False)

    End Sub

End Class
