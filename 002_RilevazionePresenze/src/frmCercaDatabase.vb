''' <summary>
''' Lets the user choose the file of one of two Access databases and saves the choice. The DbType
''' given to the constructor picks the pair: value 0 uses the Albo registry keys and g fields, and
''' any other value uses the Presenze ones. Init loads the stored path into the text box and the
''' file dialog. Browsing changes only the in-memory path and title. OK writes them to the registry
''' and to g, then closes. Annulla closes without saving.
''' </summary>
Public Class frmCercaDatabase

    Private dbPath As String
    Private dbFileTitle As String
    Private dbFileName As String
    Private DbType As g.enDbTypes
    ''' <summary>
    ''' Set only when a file is confirmed through the browse dialog, so pressing OK on the loaded
    ''' path shows no restart notice.
    ''' </summary>
    Private dbCambiato As Boolean = False

    Public Sub New(ByVal DbType As g.enDbTypes)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.DbType = DbType
        ' Init must run after InitializeComponent, since it writes into lbl, txtPath and dlg, and
        ' after DbType is set, since it branches on it.
        Init()
    End Sub

    Private Sub Init()
        dbPath = ""
        dbFileTitle = ""
        If DbType = 0 Then
            dbPath = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.AlboDatabasePath)
            dbFileTitle = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.AlboDatabaseFileTitle)
            Me.Text = "Impostazione percorso database remoto"
            lbl.Text = "Percorso al database remoto"
        Else
            dbPath = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.PresenzeDatabasePath)
            dbFileTitle = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.PresenzeDatabaseFileTitle)
            Me.Text = "Impostazione percorso database locale"
            lbl.Text = "Percorso al database locale"
        End If
        dbFileName = dbPath & dbFileTitle

        dlg.InitialDirectory = dbPath
        ' Path and title are joined with no separator between them, which matches the trailing
        ' backslash that cmdBrowse_Click appends.
        txtPath.Text = dbPath & dbFileTitle
        dlg.FileName = dbFileTitle
        dlg.Filter = "Access *.mdb|*.mdb"
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        If dlg.ShowDialog = DialogResult.OK Then
            txtPath.Text = dlg.FileName
            dbFileTitle = System.IO.Path.GetFileName(dlg.FileName)
            ' GetDirectoryName drops the trailing separator, so one is added back;
            ' C:\Dati\pres.mdb splits into C:\Dati\ and pres.mdb, which rejoin to the same name.
            dbPath = System.IO.Path.GetDirectoryName(dlg.FileName) & "\"
            dbCambiato = True
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Both stores are written: the registry keeps the choice across runs, and g exposes it to
        ' code running now.
        If DbType = 0 Then
            IXVEBEX.ISIRegistry.SetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.AlboDatabasePath, dbPath)
            IXVEBEX.ISIRegistry.SetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.AlboDatabaseFileTitle, dbFileTitle)
            g.AlboDbPath = dbPath
            g.AlboDbFileTitle = dbFileTitle
            g.AlboDbFileName = dbPath & dbFileTitle
        Else
            IXVEBEX.ISIRegistry.SetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.PresenzeDatabasePath, dbPath)
            IXVEBEX.ISIRegistry.SetISIKey(IXVEBEX.ISIRegistry.Chiavi.Rilevazione_Presenze, IXVEBEX.ISIRegistry.vociReg.PresenzeDatabaseFileTitle, dbFileTitle)
            g.PresenzeDbPath = dbPath
            g.PresenzeDbFileTitle = dbFileTitle
            g.PresenzeDbFileName = dbPath & dbFileTitle
        End If
        Me.Close()
        ' The notice comes after Close and appears only if a file was picked by browsing.
        If dbCambiato = True Then
            MsgBox("E' necessario chiudere e riavviare il programma di rilevazione delle presenze.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub
End Class
