Public Class frmAttesa

#Region "Singleton Block"
    '****************************************************************
    '* SINGLETON: permette l'istanziamento univoco della classe
    '****************************************************************
    ' La variabile p_frmAttesa contiene l'oggetto che deve essere utilizzato e continuamente aggiornato. 
    'Questo oggetto è l'unico oggetto che deve essere creato
    '(caso singleton) che sarà utilizzato dalla applicazione.
    'Nel nostro caso la creazione inizia poche righe successive e specificatamente al momento in cui
    'si richiede l'attivazione della form che avviene tramite la chiamata del metodo Shared(statico),
    'che rappresenta l'unico accesso consentito a questa classe.


    '****************************************************************
    '* SINGLETON: variabili privare che vengono utilizzate dall'oggetto
    '****************************************************************
    '****************************************************************
    '* SINGLETON: oggetto che verrà utilizzato dalla classe
    '****************************************************************
    Private Shared p_frmAttesa As frmAttesa
    'End Variabili

    ''' <summary>
    ''' SINGLETON: Metodo Shared per restituire le istanze il quale consente di creare un'unica istanza e restituisce costantemente lo stesso oggetto/istanza
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Instance(Optional ByVal parWaitMessage As String = "")
        'NB:  PRIMA PREGO ATTENDERE ! SE non settata da codice la picturebox di attesa rimane bianca perchè non trova la immagine di caricamento
        If Not IsNothing(p_frmAttesa) Then Exit Sub
        If IsNothing(p_frmAttesa) Then p_frmAttesa = New frmAttesa
        myTrhead = New System.Threading.Thread(New System.Threading.ThreadStart(Sub() ShowFormAttesa(parWaitMessage)))
        myTrhead.IsBackground = True
        myTrhead.Start()
    End Sub

    Private Shared myTrhead As System.Threading.Thread
    Public Shared Sub CloseFormAttesa()
        Dim f As frmAttesa = p_frmAttesa
        If Not IsNothing(f) Then
            Do While Not f.IsHandleCreated AndAlso myTrhead IsNot Nothing AndAlso myTrhead.IsAlive
                System.Threading.Thread.Sleep(10)
            Loop
            If f.IsHandleCreated Then f.Invoke(New CloseDelegate(AddressOf CloseFormInternal))
        End If
    End Sub

    Private Shared Sub ShowFormAttesa(ByVal parWaitMessage As String)
        p_frmAttesa.lblActionMessage.Text = String.Empty

        p_frmAttesa.lblActionMessage.Text = parWaitMessage
        p_frmAttesa.PictureBoxAnimation.WaitOnLoad = False
        p_frmAttesa.PictureBoxAnimation.Image = My.Resources._64x64  'caricamento immagine di attesa

        Application.Run(p_frmAttesa)
    End Sub
    ''' <summary>
    ''' controlla per ogni evenienza che il form esista, nel qual caso lo chiude e lo rimuove dalla memoria
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub CloseFormInternal()

        If Not IsNothing(p_frmAttesa) Then
            p_frmAttesa.Close()
            p_frmAttesa = Nothing
            GC.Collect()
        End If
    End Sub
#End Region
    '------------------------------------------------------------------------------------------------------------------------------
    'END

    Private Sub frmAttesa_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        p_frmAttesa = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' private .... gestito dal SINGLETON!!!!!!!!!!!!!!!!!!!!!!!!!!!
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        MyBase.New()
        'Let's call the InitializeComponent to initialize the component in the form.
        InitializeComponent()

        Init()

    End Sub
    Private Sub Init()

    End Sub

    Private Delegate Sub CloseDelegate()

End Class
