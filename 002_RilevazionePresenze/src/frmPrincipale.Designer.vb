Partial Class frmPrincipale
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ulb31 As Infragistics.Win.UltraWinListBar.UltraListBar
    Friend WithEvents AutoLockTimer As System.Windows.Forms.Timer
    Friend WithEvents AccrocchioTimerForDelayedCommandExecution As System.Windows.Forms.Timer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Group1 As Infragistics.Win.UltraWinListBar.Group = New Infragistics.Win.UltraWinListBar.Group(True)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item1 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item2 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item3 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item4 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item5 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item6 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipale))
        Dim item7 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Group2 As Infragistics.Win.UltraWinListBar.Group = New Infragistics.Win.UltraWinListBar.Group()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item8 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item9 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item10 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item11 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item12 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item13 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item14 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item15 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item16 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item17 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Group3 As Infragistics.Win.UltraWinListBar.Group = New Infragistics.Win.UltraWinListBar.Group()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim item18 As Infragistics.Win.UltraWinListBar.Item = New Infragistics.Win.UltraWinListBar.Item()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ulb31 = New Infragistics.Win.UltraWinListBar.UltraListBar()
        Me.AutoLockTimer = New System.Windows.Forms.Timer(Me.components)
        Me.AccrocchioTimerForDelayedCommandExecution = New System.Windows.Forms.Timer(Me.components)
        CType(Me.ulb31, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ulb31
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(56, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance1.BorderColor = System.Drawing.SystemColors.Info
        Appearance1.ForeColor = System.Drawing.SystemColors.Info
        Me.ulb31.Appearance = Appearance1
        Me.ulb31.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.ulb31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulb31.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance2.BorderColor = System.Drawing.Color.White
        Group1.Appearance = Appearance2
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(93, Byte), Integer))
        Appearance3.BorderColor = System.Drawing.Color.White
        Appearance3.FontData.BoldAsString = "True"
        Group1.HeaderAppearance = Appearance3
        Appearance4.BorderColor = System.Drawing.Color.White
        Group1.ItemAppearance = Appearance4
        Appearance25.Image = Global.RilevazionePresenze.My.Resources.Resources.Import_0641
        item1.Appearance = Appearance25
        item1.Key = "ImportazioneDati"
        item1.Tag = "ImportazioneDati"
        item1.Text = "Importazione Dati"
        Appearance26.Image = Global.RilevazionePresenze.My.Resources.Resources.RilevPresMenu_036
        item2.Appearance = Appearance26
        item2.Key = "Rilevazione"
        item2.Tag = "Rilevazione"
        item2.Text = "Rilevazione Presenze"
        Appearance27.Image = Global.RilevazionePresenze.My.Resources.Resources.Tesserion0_64
        item3.Appearance = Appearance27
        item3.Key = "PresenzeRilevate"
        item3.Tag = "PresenzeRilevate"
        item3.Text = "Presenze Effettuate"
        Appearance28.Image = Global.RilevazionePresenze.My.Resources.Resources.Export_064
        item4.Appearance = Appearance28
        item4.Key = "Esportazione"
        item4.Tag = "Esportazione"
        item4.Text = "Esportazione Dati"
        Appearance7.Image = Global.RilevazionePresenze.My.Resources.Resources.RilevPresMulti_043
        item5.Appearance = Appearance7
        item5.Key = "RilevazioneMulti"
        item5.Tag = "RilevazioneMulti"
        item5.Text = "Rilev. Multilezione"
        Appearance8.Image = CType(Resources.GetObject("Appearance10.Image"), Object)
        item6.Appearance = Appearance8
        item6.Key = "Blocca Programma"
        item6.Tag = "Blocca Programma"
        item6.Text = "Blocca Programma"
        Appearance9.Image = CType(Resources.GetObject("Appearance11.Image"), Object)
        item7.Appearance = Appearance9
        item7.Key = "DEBUGTEST"
        item7.Tag = "DEBUGTEST"
        item7.Text = "DebugTest"
        Group1.Items.Add(item1)
        Group1.Items.Add(item2)
        Group1.Items.Add(item3)
        Group1.Items.Add(item4)
        Group1.Items.Add(item5)
        Group1.Items.Add(item6)
        Group1.Items.Add(item7)
        Group1.Key = "Presenze"
        Group1.Tag = "Presenze"
        Group1.Text = "Presenze"
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(93, Byte), Integer))
        Appearance10.FontData.BoldAsString = "True"
        Group2.HeaderAppearance = Appearance10
        Appearance11.Image = CType(Resources.GetObject("Appearance13.Image"), Object)
        item8.Appearance = Appearance11
        item8.Key = "InfoVersione"
        item8.Tag = "InfoVersione"
        item8.Text = "Info su Rilevazione Presenze"
        Appearance12.Image = CType(Resources.GetObject("Appearance14.Image"), Object)
        item9.Appearance = Appearance12
        item9.Key = "Teleassistenza"
        item9.Tag = "Teleassistenza"
        item9.Text = "Teleassistenza VELVOVO"
        Appearance13.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance13.Image = Global.RilevazionePresenze.My.Resources.Resources.CheckPort
        item10.Appearance = Appearance13
        item10.Key = "TestSeriali"
        item10.Tag = "TestSeriali"
        item10.Text = "Test Lettori"
        Appearance14.Image = CType(Resources.GetObject("Appearance16.Image"), Object)
        item11.Appearance = Appearance14
        item11.Key = "DbRemotoPath"
        item11.Tag = "DbRemotoPath"
        item11.Text = "Percorso Database Remoto"
        Appearance15.Image = CType(Resources.GetObject("Appearance17.Image"), Object)
        item12.Appearance = Appearance15
        item12.Key = "DbLocalePath"
        item12.Tag = "DbLocalePath"
        item12.Text = "Percorso Database Locale"
        Appearance16.Image = CType(Resources.GetObject("Appearance18.Image"), Object)
        item13.Appearance = Appearance16
        item13.Key = "Password"
        item13.Tag = "Password"
        item13.Text = "Password"
        Appearance17.Image = CType(Resources.GetObject("Appearance19.Image"), Object)
        item14.Appearance = Appearance17
        item14.Key = "Configurazione"
        item14.Tag = "Configurazione"
        item14.Text = "Configura"
        Appearance18.Image = CType(Resources.GetObject("Appearance20.Image"), Object)
        item15.Appearance = Appearance18
        item15.Key = "Config Debug"
        item15.Tag = "Config Debug"
        item15.Text = "Config Debug."
        Appearance19.Image = CType(Resources.GetObject("Appearance21.Image"), Object)
        item16.Appearance = Appearance19
        item16.Key = "NascondiLezioni"
        item16.Tag = "NascondiLezioni"
        item16.Text = "Nascondi Lezioni Vecchie"
        Appearance20.Image = Global.RilevazionePresenze.My.Resources.Resources.Export_064
        item17.Appearance = Appearance20
        item17.Key = "TrasferisciPresenzeExtra"
        item17.Tag = "TrasferisciPresenzeExtra"
        item17.Text = "Sposta presenze"
        Group2.Items.Add(item8)
        Group2.Items.Add(item9)
        Group2.Items.Add(item10)
        Group2.Items.Add(item11)
        Group2.Items.Add(item12)
        Group2.Items.Add(item13)
        Group2.Items.Add(item14)
        Group2.Items.Add(item15)
        Group2.Items.Add(item16)
        Group2.Items.Add(item17)
        Group2.Key = "Utilità"
        Group2.Tag = "Utilita"
        Group2.Text = "Utilità"
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(93, Byte), Integer))
        Appearance21.FontData.BoldAsString = "True"
        Group3.HeaderAppearance = Appearance21
        Appearance22.Image = CType(Resources.GetObject("Appearance24.Image"), Object)
        item18.Appearance = Appearance22
        item18.Key = "Esci"
        item18.Tag = "Esci"
        item18.Text = "Esci"
        Group3.Items.Add(item18)
        Group3.Key = "Uscita"
        Group3.Tag = "Uscita"
        Group3.Text = "Uscita"
        Me.ulb31.Groups.Add(Group1)
        Me.ulb31.Groups.Add(Group2)
        Me.ulb31.Groups.Add(Group3)
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ulb31.HeaderAppearance = Appearance23
        Me.ulb31.Location = New System.Drawing.Point(0, 0)
        Me.ulb31.Name = "ulb31"
        Me.ulb31.ShowContextMenus = False
        Me.ulb31.Size = New System.Drawing.Size(98, 542)
        Me.ulb31.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'AutoLockTimer
        '
        Me.AutoLockTimer.Interval = 45000
        '
        'AccrocchioTimerForDelayedCommandExecution
        '
        Me.AccrocchioTimerForDelayedCommandExecution.Interval = 10
        '
        'frmPrincipale
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(98, 542)
        Me.Controls.Add(Me.ulb31)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(Resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrincipale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "RP 3.0"
        CType(Me.ulb31, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
