<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpzioni
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Protected WithEvents btnAnnulla As System.Windows.Forms.Button
    Protected WithEvents btnSalvaConfigurazione As System.Windows.Forms.Button
    Friend WithEvents uosIsFullScreen As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uosAutoLockScreen As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents clbCOMIgnorate As System.Windows.Forms.CheckedListBox
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DecSecTimeOut As Presenze.Rilevazione.NupBig
    Friend WithEvents SecAP As Presenze.Rilevazione.NupBig
    Friend WithEvents NupBigYearFromLoadEditionEvents As Presenze.Rilevazione.NupBig
    Friend WithEvents uLblYearFromLoadEditionEvents As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.uosIsFullScreen = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnSalvaConfigurazione = New System.Windows.Forms.Button()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.uosAutoLockScreen = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.clbCOMIgnorate = New System.Windows.Forms.CheckedListBox()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.DecSecTimeOut = New RilevazionePresenze.Presenze.Rilevazione.NupBig()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.SecAP = New RilevazionePresenze.Presenze.Rilevazione.NupBig()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.NupBigYearFromLoadEditionEvents = New RilevazionePresenze.Presenze.Rilevazione.NupBig()
        Me.uLblYearFromLoadEditionEvents = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.uosIsFullScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosAutoLockScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uosIsFullScreen
        '
        Me.uosIsFullScreen.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.uosIsFullScreen.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.FontData.Name = "Arial"
        Appearance1.FontData.SizeInPoints = 20.0!
        Me.uosIsFullScreen.ItemAppearance = Appearance1
        Me.uosIsFullScreen.ItemOrigin = New System.Drawing.Point(15, 0)
        ValueListItem1.DataValue = CType(False, Object)
        ValueListItem1.DisplayText = "Window Mode"
        ValueListItem2.DataValue = CType(True, Object)
        ValueListItem2.DisplayText = "FullScreen Mode"
        Me.uosIsFullScreen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosIsFullScreen.ItemSpacingVertical = 5
        Me.uosIsFullScreen.Location = New System.Drawing.Point(4, 28)
        Me.uosIsFullScreen.Name = "uosIsFullScreen"
        Me.uosIsFullScreen.Size = New System.Drawing.Size(276, 84)
        Me.uosIsFullScreen.TabIndex = 1
        Me.uosIsFullScreen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraLabel2
        '
        Appearance2.BackColor = System.Drawing.Color.Black
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.FontData.ItalicAsString = "True"
        Appearance2.FontData.Name = "Arial"
        Appearance2.FontData.SizeInPoints = 15.0!
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.TextHAlignAsString = "Center"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.Location = New System.Drawing.Point(4, 4)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(276, 24)
        Me.UltraLabel2.TabIndex = 3
        Me.UltraLabel2.Text = "Finestra Rilevazione"
        Me.UltraLabel2.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnulla.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.Image = CType(ComponentResourceManager.GetObject("btnAnnulla.Image"), System.Drawing.Image)
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(4, 381)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(276, 39)
        Me.btnAnnulla.TabIndex = 126
        Me.btnAnnulla.Text = "         Annulla"
        '
        'btnSalvaConfigurazione
        '
        Me.btnSalvaConfigurazione.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalvaConfigurazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvaConfigurazione.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvaConfigurazione.Image = CType(ComponentResourceManager.GetObject("btnSalvaConfigurazione.Image"), System.Drawing.Image)
        Me.btnSalvaConfigurazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvaConfigurazione.Location = New System.Drawing.Point(308, 381)
        Me.btnSalvaConfigurazione.Name = "btnSalvaConfigurazione"
        Me.btnSalvaConfigurazione.Size = New System.Drawing.Size(356, 39)
        Me.btnSalvaConfigurazione.TabIndex = 125
        Me.btnSalvaConfigurazione.Text = "         Salva Configurazione"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.Color.Black
        Appearance9.FontData.BoldAsString = "True"
        Appearance9.FontData.ItalicAsString = "True"
        Appearance9.FontData.Name = "Arial"
        Appearance9.FontData.SizeInPoints = 15.0!
        Appearance9.ForeColor = System.Drawing.Color.White
        Appearance9.TextHAlignAsString = "Center"
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance9
        Me.UltraLabel3.Location = New System.Drawing.Point(4, 193)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(276, 24)
        Me.UltraLabel3.TabIndex = 128
        Me.UltraLabel3.Text = "Blocco Automatico"
        Me.UltraLabel3.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uosAutoLockScreen
        '
        Me.uosAutoLockScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.FontData.SizeInPoints = 10.0!
        Me.uosAutoLockScreen.Appearance = Appearance3
        Me.uosAutoLockScreen.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.uosAutoLockScreen.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.FontData.Name = "Arial"
        Appearance5.FontData.SizeInPoints = 18.0!
        Me.uosAutoLockScreen.ItemAppearance = Appearance5
        Me.uosAutoLockScreen.ItemOrigin = New System.Drawing.Point(15, 0)
        ValueListItem3.DataValue = CType(False, Object)
        ValueListItem3.DisplayText = "Disattivato"
        ValueListItem4.DataValue = CType(True, Object)
        ValueListItem4.DisplayText = "Attivato"
        Me.uosAutoLockScreen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.uosAutoLockScreen.ItemSpacingVertical = 5
        Me.uosAutoLockScreen.Location = New System.Drawing.Point(4, 217)
        Me.uosAutoLockScreen.Name = "uosAutoLockScreen"
        Me.uosAutoLockScreen.Size = New System.Drawing.Size(168, 84)
        Me.uosAutoLockScreen.TabIndex = 127
        Me.uosAutoLockScreen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'clbCOMIgnorate
        '
        Me.clbCOMIgnorate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbCOMIgnorate.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.clbCOMIgnorate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.clbCOMIgnorate.ColumnWidth = 110
        Me.clbCOMIgnorate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbCOMIgnorate.IntegralHeight = False
        Me.clbCOMIgnorate.Items.AddRange(New Object() {"COM 1", "COM 2", "COM 3", "COM 4", "COM 5", "COM 6", "COM 7", "COM 8", "COM 9", "COM 10", "COM 11", "COM 12", "COM 13", "COM 14", "COM 15", "COM 16", "COM 17", "COM 18", "COM 19", "COM 20", "COM 21", "COM 22", "COM 23", "COM 24", "COM 25", "COM 26", "COM 27", "COM 28", "COM 29", "COM 30", "COM 31", "COM 32", "COM 33", "COM 34", "COM 35", "COM 36", "COM 37", "COM 38", "COM 39", "COM 40", "COM 41", "COM 42", "COM 43", "COM 44", "COM 45", "COM 46", "COM 47", "COM 48", "COM 49", "COM 50", "COM 51", "COM 52", "COM 53", "COM 54", "COM 55", "COM 56", "COM 57", "COM 58", "COM 59", "COM 60", "COM 61", "COM 62", "COM 63", "COM 64", "COM 65", "COM 66", "COM 67", "COM 68", "COM 69", "COM 70"})
        Me.clbCOMIgnorate.Location = New System.Drawing.Point(302, 28)
        Me.clbCOMIgnorate.MultiColumn = True
        Me.clbCOMIgnorate.Name = "clbCOMIgnorate"
        Me.clbCOMIgnorate.ScrollAlwaysVisible = True
        Me.clbCOMIgnorate.Size = New System.Drawing.Size(356, 273)
        Me.clbCOMIgnorate.TabIndex = 129
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.Black
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.FontData.ItalicAsString = "True"
        Appearance4.FontData.Name = "Arial"
        Appearance4.FontData.SizeInPoints = 15.0!
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance4
        Me.UltraLabel4.Location = New System.Drawing.Point(302, 4)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(356, 24)
        Me.UltraLabel4.TabIndex = 130
        Me.UltraLabel4.Text = "Porte Seriali Ignorate"
        Me.UltraLabel4.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'DecSecTimeOut
        '
        Me.DecSecTimeOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DecSecTimeOut.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DecSecTimeOut.Location = New System.Drawing.Point(171, 277)
        Me.DecSecTimeOut.Name = "DecSecTimeOut"
        Me.DecSecTimeOut.Size = New System.Drawing.Size(109, 24)
        Me.DecSecTimeOut.TabIndex = 131
        Me.DecSecTimeOut.ValoreNumerico = 6
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.Silver
        Appearance6.BorderColor = System.Drawing.Color.Black
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.FontData.ItalicAsString = "True"
        Appearance6.FontData.Name = "Arial"
        Appearance6.FontData.SizeInPoints = 9.0!
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance6
        Me.UltraLabel5.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraLabel5.Location = New System.Drawing.Point(171, 217)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(109, 61)
        Me.UltraLabel5.TabIndex = 132
        Me.UltraLabel5.Text = "Timeout (Decine di secondi)"
        Me.UltraLabel5.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'SecAP
        '
        Me.SecAP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecAP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecAP.Location = New System.Drawing.Point(116, 164)
        Me.SecAP.Name = "SecAP"
        Me.SecAP.Size = New System.Drawing.Size(164, 24)
        Me.SecAP.TabIndex = 133
        Me.SecAP.ValoreNumerico = 0
        '
        'UltraLabel6
        '
        Appearance7.BackColor = System.Drawing.Color.Black
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.FontData.ItalicAsString = "True"
        Appearance7.FontData.Name = "Arial"
        Appearance7.FontData.SizeInPoints = 14.0!
        Appearance7.ForeColor = System.Drawing.Color.White
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Top"
        Me.UltraLabel6.Appearance = Appearance7
        Me.UltraLabel6.Location = New System.Drawing.Point(4, 116)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Padding = New System.Drawing.Size(2, 3)
        Me.UltraLabel6.Size = New System.Drawing.Size(276, 72)
        Me.UltraLabel6.TabIndex = 134
        Me.UltraLabel6.Text = "Tempo di Anticipo-Posticipo di Apertura-Chiusura delle Lezioni"
        Me.UltraLabel6.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'NupBigYearFromLoadEditionEvents
        '
        Me.NupBigYearFromLoadEditionEvents.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NupBigYearFromLoadEditionEvents.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NupBigYearFromLoadEditionEvents.Location = New System.Drawing.Point(145, 335)
        Me.NupBigYearFromLoadEditionEvents.Name = "NupBigYearFromLoadEditionEvents"
        Me.NupBigYearFromLoadEditionEvents.Size = New System.Drawing.Size(135, 24)
        Me.NupBigYearFromLoadEditionEvents.TabIndex = 135
        Me.NupBigYearFromLoadEditionEvents.ValoreNumerico = 2022
        '
        'uLblYearFromLoadEditionEvents
        '
        Me.uLblYearFromLoadEditionEvents.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.BackColor = System.Drawing.Color.Black
        Appearance8.FontData.BoldAsString = "True"
        Appearance8.FontData.ItalicAsString = "True"
        Appearance8.FontData.Name = "Arial"
        Appearance8.FontData.SizeInPoints = 15.0!
        Appearance8.ForeColor = System.Drawing.Color.White
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.uLblYearFromLoadEditionEvents.Appearance = Appearance8
        Me.uLblYearFromLoadEditionEvents.Location = New System.Drawing.Point(4, 307)
        Me.uLblYearFromLoadEditionEvents.Name = "uLblYearFromLoadEditionEvents"
        Me.uLblYearFromLoadEditionEvents.Size = New System.Drawing.Size(276, 52)
        Me.uLblYearFromLoadEditionEvents.TabIndex = 136
        Me.uLblYearFromLoadEditionEvents.Text = "Importazione eventi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dal"
        Me.uLblYearFromLoadEditionEvents.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmOpzioni
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(670, 422)
        Me.ControlBox = False
        Me.Controls.Add(Me.NupBigYearFromLoadEditionEvents)
        Me.Controls.Add(Me.SecAP)
        Me.Controls.Add(Me.DecSecTimeOut)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.clbCOMIgnorate)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.uosAutoLockScreen)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnSalvaConfigurazione)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.uosIsFullScreen)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.UltraLabel6)
        Me.Controls.Add(Me.uLblYearFromLoadEditionEvents)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpzioni"
        Me.Text = "Configurazione"
        CType(Me.uosIsFullScreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosAutoLockScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
