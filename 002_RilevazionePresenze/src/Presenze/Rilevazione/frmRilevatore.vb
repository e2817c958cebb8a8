Imports System.Threading

Imports ISI.Win.ISIScripting
Imports ISI.Data
Imports ISI.Win.ISIDialogs
Imports ISI.Win.Utility
Imports RilevazionePresenze.Presenze.Rilevazione.frmRilevatore
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Soap
Imports Infragistics.Win.UltraWinGrid


Namespace Presenze.Rilevazione
    Partial Public Class frmRilevatore
        Inherits System.Windows.Forms.Form


#Region "Dichiarazioni"
        ''' <summary>
        ''' Both arrays are declared with upper bound 3, so each holds four entries, indices 0 to 3,
        ''' one per reader port.
        ''' </summary>
        Public PannelliAttivi(3) As Boolean
        Public PannelliCOMport(3) As Integer

        ''' <summary>
        ''' Same bound as the arrays above: four slots, 0 to 3.
        ''' </summary>
        Protected pnls(3) As pnlPorta
        Protected pnlsDisponibili() As pnlPorta

        Protected TableBadges As DataTable
        Protected TableCdMatrIDpersona As DataTable
        Protected TableTbClienti As DataTable
        Protected TableIscritti As DataTable
        Protected TablePersone As DataTable
        Dim tbContaPersone As DataTable
        Private daContaPersone As OleDb.OleDbDataAdapter
        Private cmdContaPersone As OleDb.OleDbCommand

        Private mCfKeyShortcut As New Dictionary(Of Keys, String)
        ''' <summary>Inserisce gli ingressi nella coda UIQueue</summary>
        Private UIQueueNotMultiThread As New Queue
        ''' <summary>La coda in cui vengono caricati gli ingressi sono thread-safe grazie a Queue.Sincronized</summary>
        Public UIQueue As Queue = Queue.Synchronized(UIQueueNotMultiThread)
        ''' <summary>coda unica per richiesta interventi operatore, perchè le caselle devono essere una alla volta</summary>
        Private UIQueueAskUSer As New Queue

        ''' <summary>array dei id della lezioni attive in una particolare scheda</summary>
        Private m_LezioniAbilitate As EdizLez()

        ' punta alla variabile di sistema col valore nella tabella Impostazioni del db
        Private m_TolleranzaRilevazionePresenze As Integer

#End Region

#Region "variabili gestione form modale"
        Const MaxOpenForm As Integer = 2
        Private openForm As Integer = 0 'contatore di form aperte (se è 1 nascondere o disattivare tutti gli altri form)
        Private LayourResStatusIs1024x768 As Boolean = True
#End Region

#Region " Windows Form Designer generated code "

        ''' <summary>
        ''' init() must come after InitializeComponent, because only then do the designer controls
        ''' exist.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            init()
        End Sub

        'Form overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The component list is released only on an explicit Dispose. When disposing is False,
            ' only the base class cleanup runs.
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Friend WithEvents txtLog As System.Windows.Forms.TextBox
        Protected WithEvents btnEsci As System.Windows.Forms.Button
        Friend WithEvents cmdAggiungiPartecipante As System.Windows.Forms.Button
        Friend WithEvents pnlManuale As pnlPorta
        Friend WithEvents PnlPorta3 As pnlPorta
        Friend WithEvents PnlPorta4 As pnlPorta
        Friend WithEvents PnlPorta2 As pnlPorta
        Friend WithEvents PnlPorta1 As pnlPorta
        ''' <summary>
        ''' Windows Forms timers raise Tick on the UI thread, so their handlers run one at a time
        ''' and can update controls without Invoke.
        ''' </summary>
        Friend WithEvents TimerQueueLoop As System.Windows.Forms.Timer
        Friend WithEvents cmdModificaTipiIngresso As System.Windows.Forms.Button
        Friend WithEvents TimerAggiornaConteggioIngressi As System.Windows.Forms.Timer
        Friend WithEvents TimerRiselezionatore As System.Windows.Forms.Timer
        Friend WithEvents Button2 As System.Windows.Forms.Button
        Friend WithEvents Button3 As System.Windows.Forms.Button
        Friend WithEvents Button4 As System.Windows.Forms.Button
        Friend WithEvents Button5 As System.Windows.Forms.Button
        Friend WithEvents ErasePrecence As System.Windows.Forms.Button
        Friend WithEvents gridContaPosti As System.Windows.Forms.DataGrid
        Friend WithEvents btnFermaLettori As System.Windows.Forms.Button
        Friend WithEvents BtnRiattivaLettoridebug As System.Windows.Forms.Button
#End Region

#Region "variabili campi"
        Friend WithEvents BtnRiattivaLettori As System.Windows.Forms.Button

#End Region
        Friend WithEvents btnListaIngressi As System.Windows.Forms.Button
    End Class

End Namespace
