Imports RilevazionePresenze.Database
Imports IXVEBEX
Imports ISIADOLibs.Strings
Imports System.Threading
Imports RilevazionePresenze.cLeggiGiorni
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms.Screen
Imports RilevazionePresenze.DBMSLayer
Imports System.Data.SqlClient
Imports Infragistics.Win

Namespace Presenze.Rilevazione
Partial Public Class frmRilevatore
    Inherits System.Windows.Forms.Form

    ' Required by the Windows Form Designer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRilevatore))
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnEsci = New System.Windows.Forms.Button()
        Me.cmdAggiungiPartecipante = New System.Windows.Forms.Button()
        Me.TimerQueueLoop = New System.Windows.Forms.Timer(Me.components)
        Me.ErasePrecence = New System.Windows.Forms.Button()
        Me.cmdModificaTipiIngresso = New System.Windows.Forms.Button()
        Me.TimerAggiornaConteggioIngressi = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRiselezionatore = New System.Windows.Forms.Timer(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.gridContaPosti = New System.Windows.Forms.DataGrid()
        Me.btnListaIngressi = New System.Windows.Forms.Button()
        Me.btnFermaLettori = New System.Windows.Forms.Button()
        Me.BtnRiattivaLettoridebug = New System.Windows.Forms.Button()
        Me.BtnRiattivaLettori = New System.Windows.Forms.Button()
        Me.pnlManuale = New RilevazionePresenze.Presenze.Rilevazione.pnlPorta()
        Me.PnlPorta3 = New RilevazionePresenze.Presenze.Rilevazione.pnlPorta()
        Me.PnlPorta4 = New RilevazionePresenze.Presenze.Rilevazione.pnlPorta()
        Me.PnlPorta2 = New RilevazionePresenze.Presenze.Rilevazione.pnlPorta()
        Me.PnlPorta1 = New RilevazionePresenze.Presenze.Rilevazione.pnlPorta()
        CType(Me.gridContaPosti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.txtLog.BackColor = System.Drawing.SystemColors.Control
        Me.txtLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.Location = New System.Drawing.Point(3, 352)
        Me.txtLog.MaxLength = 3276700
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(419, 124)
        Me.txtLog.TabIndex = 81
        '
        'btnEsci
        '
        Me.btnEsci.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnEsci.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEsci.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEsci.Image = CType(resources.GetObject("btnEsci.Image"), System.Drawing.Image)
        Me.btnEsci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEsci.Location = New System.Drawing.Point(820, 534)
        Me.btnEsci.Name = "btnEsci"
        Me.btnEsci.Size = New System.Drawing.Size(60, 46)
        Me.btnEsci.TabIndex = 80
        Me.btnEsci.Text = "Esci"
        Me.btnEsci.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAggiungiPartecipante
        '
        Me.cmdAggiungiPartecipante.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAggiungiPartecipante.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAggiungiPartecipante.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAggiungiPartecipante.Image = CType(resources.GetObject("cmdAggiungiPartecipante.Image"), System.Drawing.Image)
        Me.cmdAggiungiPartecipante.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAggiungiPartecipante.Location = New System.Drawing.Point(648, 535)
        Me.cmdAggiungiPartecipante.Name = "cmdAggiungiPartecipante"
        Me.cmdAggiungiPartecipante.Size = New System.Drawing.Size(103, 45)
        Me.cmdAggiungiPartecipante.TabIndex = 76
        Me.cmdAggiungiPartecipante.Text = "Strisciata" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Manuale"
        Me.cmdAggiungiPartecipante.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TimerQueueLoop
        '
        Me.TimerQueueLoop.Enabled = True
        Me.TimerQueueLoop.Interval = 30
        '
        'ErasePrecence
        '
        Me.ErasePrecence.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.ErasePrecence.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErasePrecence.Location = New System.Drawing.Point(316, 4)
        Me.ErasePrecence.Name = "ErasePrecence"
        Me.ErasePrecence.Size = New System.Drawing.Size(164, 20)
        Me.ErasePrecence.TabIndex = 82
        Me.ErasePrecence.Text = "Elimina TUTTE le presenze"
        Me.ErasePrecence.UseVisualStyleBackColor = False
        Me.ErasePrecence.Visible = False
        '
        'cmdModificaTipiIngresso
        '
        Me.cmdModificaTipiIngresso.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdModificaTipiIngresso.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModificaTipiIngresso.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModificaTipiIngresso.Image = CType(resources.GetObject("cmdModificaTipiIngresso.Image"), System.Drawing.Image)
        Me.cmdModificaTipiIngresso.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdModificaTipiIngresso.Location = New System.Drawing.Point(424, 535)
        Me.cmdModificaTipiIngresso.Name = "cmdModificaTipiIngresso"
        Me.cmdModificaTipiIngresso.Size = New System.Drawing.Size(122, 45)
        Me.cmdModificaTipiIngresso.TabIndex = 83
        Me.cmdModificaTipiIngresso.Text = "Partecipanti Ammessi"
        Me.cmdModificaTipiIngresso.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TimerAggiornaConteggioIngressi
        '
        Me.TimerAggiornaConteggioIngressi.Interval = 3000
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(168, 8)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(128, 23)
        Me.Button2.TabIndex = 85
        Me.Button2.Text = "Set 800x600 Layout"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button3.Location = New System.Drawing.Point(168, 32)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(128, 23)
        Me.Button3.TabIndex = 86
        Me.Button3.Text = " Set 1024x768 Layout"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button4.Location = New System.Drawing.Point(32, 8)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(128, 23)
        Me.Button4.TabIndex = 87
        Me.Button4.Text = "GoTo FullScreen"
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button4.Visible = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button5.Location = New System.Drawing.Point(32, 32)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(128, 23)
        Me.Button5.TabIndex = 88
        Me.Button5.Text = "Set FullScreen=False"
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button5.Visible = False
        '
        'gridContaPosti
        '
        Me.gridContaPosti.AlternatingBackColor = System.Drawing.Color.Gainsboro
        Me.gridContaPosti.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.gridContaPosti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridContaPosti.CaptionFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridContaPosti.CaptionVisible = False
        Me.gridContaPosti.DataMember = ""
        Me.gridContaPosti.FlatMode = True
        Me.gridContaPosti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridContaPosti.HeaderFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridContaPosti.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.gridContaPosti.Location = New System.Drawing.Point(3, 476)
        Me.gridContaPosti.Name = "gridContaPosti"
        Me.gridContaPosti.ReadOnly = True
        Me.gridContaPosti.RowHeadersVisible = False
        Me.gridContaPosti.Size = New System.Drawing.Size(419, 104)
        Me.gridContaPosti.TabIndex = 89
        '
        'btnListaIngressi
        '
        Me.btnListaIngressi.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnListaIngressi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnListaIngressi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnListaIngressi.Image = CType(resources.GetObject("btnListaIngressi.Image"), System.Drawing.Image)
        Me.btnListaIngressi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnListaIngressi.Location = New System.Drawing.Point(550, 535)
        Me.btnListaIngressi.Name = "btnListaIngressi"
        Me.btnListaIngressi.Size = New System.Drawing.Size(94, 45)
        Me.btnListaIngressi.TabIndex = 90
        Me.btnListaIngressi.Text = "Lista" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ingressi"
        Me.btnListaIngressi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnFermaLettori
        '
        Me.btnFermaLettori.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnFermaLettori.Location = New System.Drawing.Point(512, 8)
        Me.btnFermaLettori.Name = "btnFermaLettori"
        Me.btnFermaLettori.Size = New System.Drawing.Size(128, 23)
        Me.btnFermaLettori.TabIndex = 91
        Me.btnFermaLettori.Text = "Ferma lettori"
        Me.btnFermaLettori.UseVisualStyleBackColor = False
        Me.btnFermaLettori.Visible = False
        '
        'BtnRiattivaLettoridebug
        '
        Me.BtnRiattivaLettoridebug.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnRiattivaLettoridebug.Location = New System.Drawing.Point(512, 32)
        Me.BtnRiattivaLettoridebug.Name = "BtnRiattivaLettoridebug"
        Me.BtnRiattivaLettoridebug.Size = New System.Drawing.Size(128, 23)
        Me.BtnRiattivaLettoridebug.TabIndex = 92
        Me.BtnRiattivaLettoridebug.Text = "Riattiva lettori"
        Me.BtnRiattivaLettoridebug.UseVisualStyleBackColor = False
        Me.BtnRiattivaLettoridebug.Visible = False
        '
        'BtnRiattivaLettori
        '
        Me.BtnRiattivaLettori.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnRiattivaLettori.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRiattivaLettori.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRiattivaLettori.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRiattivaLettori.Location = New System.Drawing.Point(757, 535)
        Me.BtnRiattivaLettori.Name = "BtnRiattivaLettori"
        Me.BtnRiattivaLettori.Size = New System.Drawing.Size(58, 45)
        Me.BtnRiattivaLettori.TabIndex = 93
        Me.BtnRiattivaLettori.Text = "Riattiva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lettori"
        '
        'pnlManuale
        '
        Me.pnlManuale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlManuale.ColoreBordo = System.Drawing.Color.Navy
        Me.pnlManuale.ColoreSfondo = System.Drawing.SystemColors.Control
        Me.pnlManuale.Descrizione = ""
        Me.pnlManuale.DescrizioneColore = System.Drawing.Color.Black
        Me.pnlManuale.ImgFoto = CType(resources.GetObject("pnlManuale.ImgFoto"), System.Drawing.Image)
        Me.pnlManuale.ImgSfondo = Nothing
        Me.pnlManuale.Location = New System.Drawing.Point(422, 352)
        Me.pnlManuale.Messaggio = ""
        Me.pnlManuale.MessaggioColore = System.Drawing.Color.Black
        Me.pnlManuale.Name = "pnlManuale"
        Me.pnlManuale.Size = New System.Drawing.Size(461, 176)
        Me.pnlManuale.TabIndex = 78
        Me.pnlManuale.Titolo = ""
        Me.pnlManuale.TitoloColore = System.Drawing.Color.Black
        '
        'PnlPorta3
        '
        Me.PnlPorta3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PnlPorta3.ColoreBordo = System.Drawing.Color.Navy
        Me.PnlPorta3.ColoreSfondo = System.Drawing.SystemColors.Control
        Me.PnlPorta3.Descrizione = ""
        Me.PnlPorta3.DescrizioneColore = System.Drawing.Color.Black
        Me.PnlPorta3.ImgFoto = CType(resources.GetObject("PnlPorta3.ImgFoto"), System.Drawing.Image)
        Me.PnlPorta3.ImgSfondo = Nothing
        Me.PnlPorta3.Location = New System.Drawing.Point(3, 176)
        Me.PnlPorta3.Messaggio = ""
        Me.PnlPorta3.MessaggioColore = System.Drawing.Color.Black
        Me.PnlPorta3.Name = "PnlPorta3"
        Me.PnlPorta3.Size = New System.Drawing.Size(419, 176)
        Me.PnlPorta3.TabIndex = 75
        Me.PnlPorta3.Titolo = ""
        Me.PnlPorta3.TitoloColore = System.Drawing.Color.Black
        '
        'PnlPorta4
        '
        Me.PnlPorta4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PnlPorta4.ColoreBordo = System.Drawing.Color.Navy
        Me.PnlPorta4.ColoreSfondo = System.Drawing.SystemColors.Control
        Me.PnlPorta4.Descrizione = ""
        Me.PnlPorta4.DescrizioneColore = System.Drawing.Color.Black
        Me.PnlPorta4.ImgFoto = CType(resources.GetObject("PnlPorta4.ImgFoto"), System.Drawing.Image)
        Me.PnlPorta4.ImgSfondo = Nothing
        Me.PnlPorta4.Location = New System.Drawing.Point(422, 176)
        Me.PnlPorta4.Messaggio = ""
        Me.PnlPorta4.MessaggioColore = System.Drawing.Color.Black
        Me.PnlPorta4.Name = "PnlPorta4"
        Me.PnlPorta4.Size = New System.Drawing.Size(461, 176)
        Me.PnlPorta4.TabIndex = 74
        Me.PnlPorta4.Titolo = ""
        Me.PnlPorta4.TitoloColore = System.Drawing.Color.Black
        '
        'PnlPorta2
        '
        Me.PnlPorta2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PnlPorta2.ColoreBordo = System.Drawing.Color.Navy
        Me.PnlPorta2.ColoreSfondo = System.Drawing.SystemColors.Control
        Me.PnlPorta2.Descrizione = ""
        Me.PnlPorta2.DescrizioneColore = System.Drawing.Color.Black
        Me.PnlPorta2.ImgFoto = CType(resources.GetObject("PnlPorta2.ImgFoto"), System.Drawing.Image)
        Me.PnlPorta2.ImgSfondo = Nothing
        Me.PnlPorta2.Location = New System.Drawing.Point(422, 0)
        Me.PnlPorta2.Messaggio = ""
        Me.PnlPorta2.MessaggioColore = System.Drawing.Color.Black
        Me.PnlPorta2.Name = "PnlPorta2"
        Me.PnlPorta2.Size = New System.Drawing.Size(461, 176)
        Me.PnlPorta2.TabIndex = 73
        Me.PnlPorta2.Titolo = ""
        Me.PnlPorta2.TitoloColore = System.Drawing.Color.Black
        '
        'PnlPorta1
        '
        Me.PnlPorta1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PnlPorta1.ColoreBordo = System.Drawing.Color.Navy
        Me.PnlPorta1.ColoreSfondo = System.Drawing.SystemColors.Control
        Me.PnlPorta1.Descrizione = ""
        Me.PnlPorta1.DescrizioneColore = System.Drawing.Color.Black
        Me.PnlPorta1.ImgFoto = CType(resources.GetObject("PnlPorta1.ImgFoto"), System.Drawing.Image)
        Me.PnlPorta1.ImgSfondo = Nothing
        Me.PnlPorta1.Location = New System.Drawing.Point(3, 0)
        Me.PnlPorta1.Messaggio = ""
        Me.PnlPorta1.MessaggioColore = System.Drawing.Color.Black
        Me.PnlPorta1.Name = "PnlPorta1"
        Me.PnlPorta1.Size = New System.Drawing.Size(419, 176)
        Me.PnlPorta1.TabIndex = 72
        Me.PnlPorta1.Titolo = ""
        Me.PnlPorta1.TitoloColore = System.Drawing.Color.Black
        '
        'frmRilevatore
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(884, 592)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnRiattivaLettori)
        Me.Controls.Add(Me.BtnRiattivaLettoridebug)
        Me.Controls.Add(Me.btnFermaLettori)
        Me.Controls.Add(Me.btnListaIngressi)
        Me.Controls.Add(Me.gridContaPosti)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmdModificaTipiIngresso)
        Me.Controls.Add(Me.ErasePrecence)
        Me.Controls.Add(Me.btnEsci)
        Me.Controls.Add(Me.cmdAggiungiPartecipante)
        Me.Controls.Add(Me.pnlManuale)
        Me.Controls.Add(Me.PnlPorta3)
        Me.Controls.Add(Me.PnlPorta4)
        Me.Controls.Add(Me.PnlPorta2)
        Me.Controls.Add(Me.PnlPorta1)
        Me.Controls.Add(Me.txtLog)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmRilevatore"
        Me.Text = "Rilevazione Presenze"
        CType(Me.gridContaPosti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' This returns the internal array itself, so callers can change its elements. ReadOnly only
    ''' stops them from replacing the array.
    ''' </summary>
    Public ReadOnly Property LezioniAbilitate() As EdizLez()
        Get
            Return m_LezioniAbilitate
        End Get
    End Property
    Public Property TolleranzaRilevazionePresenze() As Integer
        Get
            Return m_TolleranzaRilevazionePresenze
        End Get
        Set(value As Integer)
            m_TolleranzaRilevazionePresenze = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the lookup tables into memory, builds the seat-count query and its grid style, then
    ''' fills the first four pnls slots. Any exception skips every later step and is only logged, so
    ''' the caller never learns that setup stopped part way. InitPannelli reads pnls(0) to pnls(3),
    ''' so init has to have run first.
    ''' </summary>
    Protected Sub init()
        Try
            ' The erase-all button is visible and enabled only when g.DebugCompile is true.
            If Not (g.DebugCompile) Then
                Me.ErasePrecence.Enabled = False
                Me.ErasePrecence.Visible = False
            Else
                Me.ErasePrecence.Enabled = True
                Me.ErasePrecence.Visible = True
            End If

            ' Every fill runs under a lock on the shared connection object, so other code that
            ' locks it cannot interleave commands. cmdContaPersone reuses this same connection.
            SyncLock Principale.PresenzeDbISIConn.getConnection
                'Popola le table in RAM
                '--------------------------------------------------------------------------------------------
                'Tabella badge
                TableBadges = New DataTable
                ' SqlTmp is reused for each query. Every table is a New DataTable, so running init
                ' again replaces the rows instead of appending to them.
                Dim SqlTmp As String = "SELECT * FROM Badges"
                Principale.PresenzeDbISIConn.CreateISIDataAdapter(TableBadges, SqlTmp, False).Fill(Nothing)

                ' Maps a badge number to its cd_matr and IDPersona. If one cd_matr matches several
                ' persons, that badge appears in several rows.
                TableCdMatrIDpersona = New DataTable
                ' The inner join drops badges whose cd_matr matches no person.
                SqlTmp = "SELECT Badges.numero, Badges.cd_matr, Persone.IDPersona FROM Badges INNER JOIN Persone ON Badges.cd_matr = Persone.cd_matr"
                Principale.PresenzeDbISIConn.CreateISIDataAdapter(TableCdMatrIDpersona, SqlTmp, False).Fill(Nothing)

                'Tabella tb_clienti
                TableTbClienti = New DataTable
                SqlTmp = "SELECT * FROM tb_clienti"
                Principale.PresenzeDbISIConn.CreateISIDataAdapter(TableTbClienti, SqlTmp, False).Fill(Nothing)

                'Tabella Persone
                TablePersone = New DataTable
                ' Both LEFT JOINs keep every person, even one with no delivered badge or no status
                ' row. The DISTINCT subquery holds only rows with fl_consegnato = True, so it
                ' gives at most one row per person and does not multiply persons. Example: an
                ' internal person with no delivered badge gets BadgeConsegnato False (the IIf
                ' turns NULL into False) and InternoSenzaBadgeStampato True. A person with no
                ' Q_CodStatoPersona row has a NULL flgInterno, so that expression is NULL rather
                ' than False.
                SqlTmp = _
"SELECT Persone.IDPersona                  " & _
",        Nome                               " & _
",        Cognome                            " & _
",        CodiceFiscale                      " & _
",        CodiceTessera                      " & _
",        Q_CodStatoPersona.flgInterno       " & _
",        Q_CodStatoPersona.CodStatoPersona  " & _
",        IIf(BadgesConsegnati.fl_consegnato IS NULL , False , BadgesConsegnati.fl_consegnato) AS BadgeConsegnato" & _
",        Q_CodStatoPersona.flgInterno = TRUE AND IIf(BadgesConsegnati.fl_consegnato IS NULL , False , BadgesConsegnati.fl_consegnato) = FALSE AS InternoSenzaBadgeStampato " & _
"FROM   (Persone " & _
"       LEFT JOIN " & _
"              (SELECT DISTINCT IDPersona, " & _
"                               fl_consegnato " & _
"              FROM             Badges " & _
"              WHERE            fl_consegnato = True " & _
"              ) AS BadgesConsegnati " & _
"       ON     Persone.IDPersona = BadgesConsegnati.IDPersona) " & _
"       LEFT JOIN Q_CodStatoPersona " & _
"       ON     Persone.IDPersona = Q_CodStatoPersona.IDPersona"

                Principale.PresenzeDbISIConn.CreateISIDataAdapter(TablePersone, SqlTmp, False).Fill(Nothing)
                '--------------------------------------------------------------------------------------------

                ' creo la tabella
                tbContaPersone = New DataTable
                ' creo un comando
                cmdContaPersone = New OleDb.OleDbCommand()
                ' imposto il tipo
                cmdContaPersone.CommandType = CommandType.Text
                ' copio il testo nella query
                cmdContaPersone.CommandText = getSqlContaPersone("-1")

                ' assegnamo la connessione al db
                cmdContaPersone.Connection = Principale.PresenzeDbISIConn.getConnection

                ' creo l'adapter
                daContaPersone = New OleDb.OleDbDataAdapter()

                ' associo il comando select all'adapter
                daContaPersone.SelectCommand = cmdContaPersone

                'rendo la datatable in sola lettura
                tbContaPersone.DefaultView.AllowNew = False
                ' These flags act on DefaultView, which the grid uses when bound to the table.
                ' Grid users therefore cannot add, edit or delete rows, but code can still change
                ' tbContaPersone directly.
                tbContaPersone.DefaultView.AllowEdit = False
                tbContaPersone.DefaultView.AllowDelete = False

                ' popolo la datatable
                UpdateConteggioIngressiTHbis()

                ' assegno la tabella al controllo grid
                Dim tabStyle As DataGridTableStyle = New DataGridTableStyle()
                ' SetDataBinding and every TableStyles lookup below use this same MappingName. If
                ' one of them is changed without the others, the style no longer matches the table
                ' and the lookups fail.
                tabStyle.MappingName = ""
                tabStyle.AllowSorting = False
                tabStyle.RowHeaderWidth = 0
                tabStyle.RowHeadersVisible = False
                tabStyle.HeaderBackColor = Color.FromArgb(19, 0, 175)
                tabStyle.HeaderForeColor = Color.FromArgb(255, 255, 255)
                tabStyle.HeaderFont = New Font("Arial", 9, FontStyle.Bold)
                tabStyle.AlternatingBackColor = Color.FromArgb(220, 220, 220)
                tabStyle.GridLineColor = Color.FromArgb(64, 64, 64)
                ' Sorting is turned off on both the grid and the style, so the rows keep the order
                ' the count query returns.
                gridContaPosti.AllowSorting = False
                gridContaPosti.TableStyles.Add(tabStyle)
                ' Binding a style that has no column styles makes the grid generate one per column
                ' of tbContaPersone. That is why the width settings come after the fill and the
                ' binding.
                gridContaPosti.SetDataBinding(tbContaPersone, "")
                '------------COLUMN WIDTH-------------
                gridContaPosti.TableStyles("").GridColumnStyles("IDLezione").Width = 0
                ' A width of 0 hides the ID columns while their values stay in the table. If a
                ' named column is missing, the lookup returns Nothing and the line throws, which
                ' skips the pnls assignments.
                gridContaPosti.TableStyles("").GridColumnStyles("IDEdizione").Width = 0
                gridContaPosti.TableStyles("").GridColumnStyles("NumPersoneDentroBis").Width = 60
                gridContaPosti.TableStyles("").GridColumnStyles("NumPersoneDentroBis").HeaderText = "Ingressi"
                gridContaPosti.TableStyles("").GridColumnStyles("NumPersoneDentroBis").Alignment = HorizontalAlignment.Center
                gridContaPosti.TableStyles("").GridColumnStyles("NumPosti").Width = 60
                gridContaPosti.TableStyles("").GridColumnStyles("NumPosti").HeaderText = "Posti"
                gridContaPosti.TableStyles("").GridColumnStyles("NumPosti").Alignment = HorizontalAlignment.Center
                ' The visible widths add up to 60 + 60 + 260 = 380, which fits inside the grid's
                ' 419-pixel width.
                gridContaPosti.TableStyles("").GridColumnStyles("SuntoTitolo").Width = 260
                gridContaPosti.TableStyles("").GridColumnStyles("SuntoTitolo").HeaderText = "Titolo"

                ' pnls must already hold at least four slots. These assignments run only if every
                ' step above succeeded, so an earlier exception leaves the slots empty and
                ' InitPannelli then fails on the first one.
                pnls(0) = Me.PnlPorta1
                pnls(1) = Me.PnlPorta2
                pnls(2) = Me.PnlPorta3
                pnls(3) = Me.PnlPorta4
            End SyncLock
        Catch ex As Exception
            ' After this log the form keeps whatever state it had reached when the exception was
            ' raised.
            ErrorLog.Log("Errore INIT", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' FormClosed runs after FormClosing, so by now the readers have already been stopped.
    ''' </summary>
    Private Sub frmRilevatore_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' This blocks the UI thread for about 3 s: five 600 ms pauses around two full
            ' collections. GetTotalMemory(True) also waits for the collection to settle.
            Thread.Sleep(600)
            GC.Collect(GC.MaxGeneration)
            Thread.Sleep(600)
            GC.GetTotalMemory(True)
            Thread.Sleep(600)
            GC.Collect(GC.MaxGeneration)
            Thread.Sleep(600)
            GC.GetTotalMemory(True)
            Thread.Sleep(600)
        Catch ex As Exception
            ' A failure during the wait is only logged and has no effect on the close.
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' e.Cancel is never set here, so this handler cannot stop the form from closing.
    ''' </summary>
    Private Sub frmRilevatore_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The readers are stopped while the form still exists. A failure is only logged and
            ' the close goes on.
            FermaRilevazione()
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' The panels are set up first, and only then is the strip-simulation hotkey activated.
    ''' </summary>
    Private Sub frmRilevatore_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        InitPannelli()
        AttivaHotKeySimulazioneStrisciate_SeEsisteFileConCF()
    End Sub

    Private Sub InitPannelli()
        ' A VB Static local in an instance method lives once per form instance. It keeps a second
        ' Shown from opening the readers again and adding duplicate handlers. The flag is set
        ' before the Try, so a failed setup is never retried.
        Static ImAlreadyCalled As Boolean = False
        If Not ImAlreadyCalled Then
            ImAlreadyCalled = True
            ' uLi counts the active panels and later sets the size of pnlsDisponibili.
            Dim uLi As Integer = 0
            Try
                For i As Integer = 0 To 3
                    ' Panels are numbered 1 to 4 on screen whether they are active or not.
                    Me.pnls(i).lblNumero.Text = (i + 1).ToString
                    ' PannelliAttivi and PannelliCOMport are read by index 0 to 3 and must line up
                    ' with pnls.
                    If PannelliAttivi(i) Then
                        uLi += 1
                        ' Each active panel opens its reader on the COM port stored at the same
                        ' index in PannelliCOMport.
                        Me.pnls(i).InitLettorePorta(PannelliCOMport(i))
                        ' Handlers are attached before IniziaRicezione so that no read raised
                        ' right after reception starts goes unheard.
                        AddHandler pnls(i).BadgeRead, AddressOf Me.BadgeReadHandler
                        ' Each kind of read event goes to one form handler that is shared by every
                        ' active panel.
                        AddHandler pnls(i).BarcodeAppzRead, AddressOf Me.BarcodeAppzReadHandler
                        AddHandler pnls(i).BarcodeWebRead, AddressOf Me.BarcodeWebReadHandler
                        AddHandler pnls(i).BarcodeXMLRead, AddressOf Me.BarcodeXMLreadHandler
                        AddHandler pnls(i).BarcodeEAN13Read, AddressOf Me.BarcodeEAN13ReadHandler
                        AddHandler pnls(i).BarcodeTesserinoSanitarioRead, AddressOf Me.BarcodeTesserinoSanitarioReadHandler
                        pnls(i).IniziaRicezione()
                        ' The not-active label is hidden only after reception has started. If
                        ' InitLettorePorta or IniziaRicezione throws, the label stays visible, the
                        ' remaining panels are skipped, pnlsDisponibili is not rebuilt and the
                        ' count timer is never enabled.
                        Me.pnls(i).lblPannelloNonAttivo.Visible = False
                    Else
                        ' An inactive panel stays visible but disabled, and its not-active label
                        ' is left showing.
                        Me.pnls(i).Enabled = False
                    End If
                Next
                ' With no active panel this is ReDim(-1), which gives an empty array. If
                ' PannelliAttivi(0) and (2) are true, uLi is 2 and the array becomes {PnlPorta1,
                ' PnlPorta3}, in panel order.
                ReDim pnlsDisponibili(uLi - 1)
                ' Both loops test the same PannelliAttivi entries, so ipd ends equal to uLi as
                ' long as PannelliAttivi does not change between the loops.
                Dim ipd As Integer = 0
                For i As Integer = 0 To 3
                    If PannelliAttivi(i) Then
                        pnlsDisponibili(ipd) = pnls(i)
                        ipd += 1
                    End If
                Next
                ' The manual panel is shown as active with no number and no reader attached.
                Me.pnlManuale.lblPannelloNonAttivo.Visible = False
                Me.pnlManuale.lblNumero.Text = ""
                ' The count refresh (3000 ms interval) starts only after the panels are set up.
                TimerAggiornaConteggioIngressi.Enabled = True
                ' TopMost is set only when the whole setup succeeded, which keeps the form above
                ' other windows.
                Me.TopMost = True
            Catch ex As Exception
                ' On failure the form stays open and the flag is already set, so the same instance
                ' never repeats this setup.
                ErrorLog.Log("Errore Activation", ex, False, "", True, True, False)
            End Try
        End If
    End Sub


End Class
End Namespace
