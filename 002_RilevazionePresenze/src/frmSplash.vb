Imports IXVEBEX.ISIRegistry

''' <summary>
''' Splash form that, when loaded, can swap in newer banner and logo images. It shows the
''' executable's file version and last write time, sets the targets of the web and mail links, and
''' labels the build as DEBUG or RELEASE. The click handlers pass each link's stored LinkData to the
''' shell, so they depend on the Links.Add calls made during load.
''' </summary>
Public Class frmSplash
    Dim Avvio As Boolean
    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If g.UsaNuovoLogo Then
            ApplyNuovoLogo()
        End If
        Dim fv As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(g.exeFileName)
        lblVersione.Text = "Versione : " & fv.FileMajorPart.ToString & "." & fv.FileMinorPart.ToString & "." & fv.FileBuildPart.ToString
        ' The executable's last write time is shown as the build date.
        lblDataVersione.Text = "di : " & System.IO.File.GetLastWriteTime(g.exeFileName).ToLongDateString & "  " & System.IO.File.GetLastWriteTime(g.exeFileName).ToShortTimeString
        Dim chiaveISI As String = GetISIKey(Chiavi.Utente, vociReg.chiave_utente)
        ' Characters 0 to 17 of the label text become clickable, and the third argument is stored
        ' as LinkData for the click handler.
        lklWeb.Links.Add(0, 18, "www.studio.example")
        lklMail.Links.Add(0, 19, "mailto:info@studio.example")
        ' Debug builds get red text so they stand out, and release builds get white text.
        If g.DebugCompile Then
            lblNETIDE.ForeColor = Color.Red
            lblNETIDE.Text = "Compilazione DEBUG"
        Else
            lblNETIDE.ForeColor = Color.White
            lblNETIDE.Text = "Compilazione RELEASE"
        End If
    End Sub

    Private Sub lklWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklWeb.LinkClicked
        ' LinkData goes to the shell, so the default browser opens the site and "mailto:" opens
        ' the default mail client.
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub
    Private Sub lklMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklMail.LinkClicked
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub
    Private Sub llblMagic_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub
    ''' <summary>
    ''' The resource images replace the designer-set ones only when Load calls this, so otherwise
    ''' the designer images stay.
    ''' </summary>
    Private Sub ApplyNuovoLogo()
        uLblBanner.Appearance.Image = My.Resources.BannerLoginDRAVOLIX_noLogo_788
        UltraPictureBox1.Image = My.Resources.LogoIxvebex5_224
    End Sub
End Class
