' Shows one attendance reader port as a panel and turns what its serial reader reads into typed
' events. InitLettorePorta picks a Mifare reader or a plain serial reader for the COM port and
' registers this control as the reader's client. The reader then calls DataReceived, which moves
' to the UI thread, records the last device and fields, and passes them to the On... method for
' the badge or barcode type. Each On... method queues its Launch... counterpart on the thread
' pool, so subscribers run off the UI thread. The text, colour and photo properties drive the
' panel's labels, and BlinkPannello flashes the border when asked.
Imports IXVEBEX.ISIBadge.BadgeFields
Imports IXVEBEX.ISIBarcode.BarcodeFields
Imports IXVEBEX.ISIConstants
Imports IXVEBEX.Mifare_1k
Imports IXVEBEX.SerialPortReader
Imports IXVEBEX.SerialPortReaderMifare1k

Namespace Presenze.Rilevazione
Partial Public Class pnlPorta
    Inherits System.Windows.Forms.UserControl
    Implements IISIRS232

    ''' <summary>
    ''' These six events are raised from thread pool threads, not the UI thread, so handlers that
    ''' touch controls must marshal back themselves.
    ''' </summary>
    Public Event BadgeRead(ByVal sender As pnlPorta, ByVal BadgeField As ISIBadge.BadgeFields)
    Public Event BarcodeWebRead(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)
    Public Event BarcodeAppzRead(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)
    Public Event BarcodeXMLRead(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)
    Public Event BarcodeEAN13Read(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)
    Public Event BarcodeTesserinoSanitarioRead(ByVal sender As pnlPorta, ByVal BarcodeField As ISIBarcode.BarcodeFields)

    ''' <summary>
    ''' BadgeReadEvent is the backing delegate VB generates for BadgeRead. When it is Nothing there
    ''' are no subscribers, so no work item is queued. The caller returns as soon as the item is
    ''' queued, without waiting for the handlers.
    ''' </summary>
    Protected Overridable Sub OnBadgeRead(ByVal BadgeField As ISIBadge.BadgeFields)
        Try
            If Not IsNothing(BadgeReadEvent) Then
                ' The fields object travels as the work item's state argument and reaches
                ' LaunchBadgeReadEvent typed as Object.
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf LaunchBadgeReadEvent, BadgeField)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore OnBadgeRead", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a pool thread. Exceptions thrown by subscribers are caught and logged here, so they
    ''' do not escape the pool thread.
    ''' </summary>
    Private Sub LaunchBadgeReadEvent(ByVal BadgeField As Object)
        Try
            ' Thread.Name can be set only once, and pool threads are reused, so the name is
            ' written only when the thread has none. A second assignment would throw.
            If IsNothing(System.Threading.Thread.CurrentThread.Name) Then
                System.Threading.Thread.CurrentThread.Name = "Pooled Thread (this is a WriteOnce Property)"
            End If
            RaiseEvent BadgeRead(Me, BadgeField)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LaunchBadgeReadEvent", ex, False, "", False, True, False)
        End Try
    End Sub



    ''' <summary>
    ''' Same queue-then-raise pattern as OnBadgeRead, for barcodes of type BarcodePortale.
    ''' </summary>
    Protected Overridable Sub OnBarcodeWebRead(ByVal BarcodeField As ISIBarcode.BarcodeFields)
        Try
            If Not IsNothing(BarcodeWebReadEvent) Then
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf LaunchBarcodeWebRead, BarcodeField)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore OnBarcodeWebRead", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Pool-thread side of OnBarcodeWebRead. It names the thread once and raises BarcodeWebRead.
    ''' </summary>
    Private Sub LaunchBarcodeWebRead(ByVal BarcodeField As Object)
        Try
            If IsNothing(System.Threading.Thread.CurrentThread.Name) Then
                System.Threading.Thread.CurrentThread.Name = "Pooled Thread (this is a WriteOnce Property)"
            End If
            RaiseEvent BarcodeWebRead(Me, BarcodeField)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LaunchBarcodeWebRead", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Queues BarcodeAppzRead for barcodes of type BarcodeApplicativo, and only when someone
    ''' subscribes.
    ''' </summary>
    Protected Overridable Sub OnBarcodeAppzRead(ByVal BarcodeField As ISIBarcode.BarcodeFields)
        Try
            If Not IsNothing(BarcodeAppzReadEvent) Then
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf LaunchBarcodeAppzRead, BarcodeField)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore OnBarcodeAppzRead", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Pool-thread side of OnBarcodeAppzRead.
    ''' </summary>
    Private Sub LaunchBarcodeAppzRead(ByVal BarcodeField As Object)
        Try
            If IsNothing(System.Threading.Thread.CurrentThread.Name) Then
                System.Threading.Thread.CurrentThread.Name = "Pooled Thread (this is a WriteOnce Property)"
            End If
            RaiseEvent BarcodeAppzRead(Me, BarcodeField)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LaunchBarcodeAppzRead", ex, False, "", False, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Queues BarcodeXMLRead for barcodes of type BarcodeXML, and only when someone subscribes.
    ''' </summary>
    Protected Overridable Sub OnBarcodeXMLRead(ByVal BarcodeField As ISIBarcode.BarcodeFields)
        Try
            If Not IsNothing(BarcodeXMLReadEvent) Then
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf LaunchBarcodeXMLRead, BarcodeField)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore OnBarcodeXMLRead", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Pool-thread side of OnBarcodeXMLRead.
    ''' </summary>
    Private Sub LaunchBarcodeXMLRead(ByVal BarcodeField As Object)
        Try
            If IsNothing(System.Threading.Thread.CurrentThread.Name) Then
                System.Threading.Thread.CurrentThread.Name = "Pooled Thread (this is a WriteOnce Property)"
            End If
            RaiseEvent BarcodeXMLRead(Me, BarcodeField)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LaunchBarcodeXMLRead", ex, False, "", False, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Queues BarcodeEAN13Read for barcodes of type BarcodeEAN13, and only when someone subscribes.
    ''' </summary>
    Protected Overridable Sub OnBarcodeEAN13Read(ByVal BarcodeField As ISIBarcode.BarcodeFields)
        Try
            If Not IsNothing(BarcodeEAN13ReadEvent) Then
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf LaunchBarcodeEAN13Read, BarcodeField)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore OnBarcodeEAN13Read", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Pool-thread side of OnBarcodeEAN13Read.
    ''' </summary>
    Private Sub LaunchBarcodeEAN13Read(ByVal BarcodeField As Object)
        Try
            If IsNothing(System.Threading.Thread.CurrentThread.Name) Then
                System.Threading.Thread.CurrentThread.Name = "Pooled Thread (this is a WriteOnce Property)"
            End If
            RaiseEvent BarcodeEAN13Read(Me, BarcodeField)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LaunchBarcodeEAN13Read", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Queues BarcodeTesserinoSanitarioRead for barcodes of type BarcodeTesserinoSanitario, and
    ''' only when someone subscribes.
    ''' </summary>
    Protected Overridable Sub OnBarcodeTesserinoSanitarioRead(ByVal BarcodeField As ISIBarcode.BarcodeFields)
        Try
            If Not IsNothing(BarcodeTesserinoSanitarioReadEvent) Then
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf LaunchBarcodeTesserinoSanitarioRead, BarcodeField)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore OnBarcodeTesserinoSanitarioRead", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Pool-thread side of OnBarcodeTesserinoSanitarioRead.
    ''' </summary>
    Private Sub LaunchBarcodeTesserinoSanitarioRead(ByVal BarcodeField As Object)
        Try
            If IsNothing(System.Threading.Thread.CurrentThread.Name) Then
                System.Threading.Thread.CurrentThread.Name = "Pooled Thread (this is a WriteOnce Property)"
            End If
            RaiseEvent BarcodeTesserinoSanitarioRead(Me, BarcodeField)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore LaunchBarcodeTesserinoSanitarioRead", ex, False, "", False, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing until InitLettorePorta runs. IniziaRicezione and FineRicezione depend on it being
    ''' set.
    ''' </summary>
    Private WithEvents LettorePorta As AbstractSerialPortReader
    ''' <summary>
    ''' Incremented by DataReceivedInternal on every call, including reads in an unknown format.
    ''' </summary>
    Public ContatoreLetture As Integer = 0
    ''' <summary>
    ''' These three fields are written on the UI thread by DataReceivedInternal. Only the fields for
    ''' the last device kind are refreshed; the others keep their earlier values.
    ''' </summary>
    Public LastReadedDevice As IISIRS232.enDevices
    Public LastReadedBadgeFields As ISIBadge.BadgeFields
    Public LastReadedBarcodeFields As ISIBarcode.BarcodeFields

    ''' <summary>
    ''' If reading the label fails, the error is logged and the getter falls through, so it returns
    ''' Nothing.
    ''' </summary>
    Public Property Titolo() As String
        Get
            Try
                Return lblTitolo.Text
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property Titolo", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                lblTitolo.Text = Value
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property Titolo", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' On failure the getter logs the error and returns the default Color value.
    ''' </summary>
    Public Property TitoloColore() As Color
        Get
            Try
                Return lblTitolo.ForeColor
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property TitoloColore", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As Color)
            Try
                If IsNothing(Value) Then
                    lblTitolo.ForeColor = Color.Black
                Else
                    lblTitolo.ForeColor = Value
                End If
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property TitoloColore", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    Public Property Descrizione() As String
        Get
            Try
                Return lblDesc.Text
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property Descrizione", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                lblDesc.Text = Value
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property Descrizione", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    Public Property DescrizioneColore() As Color
        Get
            Try
                Return lblDesc.ForeColor
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property DescrizioneColore", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As Color)
            Try
                If IsNothing(Value) Then
                    lblDesc.ForeColor = Color.Black
                Else
                    lblDesc.ForeColor = Value
                End If
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property DescrizioneColore", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Shows the image on the inner panel as its background. The image itself is stored, not a
    ''' copy.
    ''' </summary>
    Public Property ImgSfondo() As Image
        Get
            Try
                Return pnlInterno.BackgroundImage
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property ImgSfondo", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As Image)
            Try
                pnlInterno.BackgroundImage = Value
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property ImgSfondo", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the thumbnail held by pbFoto, not the image that was passed to the
    ''' setter.
    ''' </summary>
    Public Property ImgFoto() As Image
        Get
            Try
                Return pbFoto.Image
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property ImgFoto", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As Image)
            Try
                ' Nothing clears the photo: the current thumbnail is disposed and the photo panel
                ' is hidden.
                If Value Is Nothing Then
                    If Not IsNothing(pbFoto.Image) Then
                        pbFoto.Image.Dispose()
                    End If
                    pnlFoto.Visible = False
                Else
                    Dim ThumbHeight As Integer
                    Dim ThumbWidth As Integer
                    Dim OldFoto As Image = pbFoto.Image
                    ' Scales to fit a 79x85 box, keeping the aspect ratio. Example: 158x85 gives 2
                    ' > 1, so the height becomes 85/2 = 42.5, which rounds to 42, and the
                    ' thumbnail is 79x42. For 79x170, 1 < 2, so the width becomes 79/2 = 39.5,
                    ' which rounds to 40, and the thumbnail is 40x85.
                    If Value.Width / FotoWidth > Value.Height / FotoHeight Then
                        ThumbHeight = Value.Height / (Value.Width / FotoWidth)
                        pbFoto.Image = Value.GetThumbnailImage(79, ThumbHeight, Nothing, Nothing)
                    Else
                        ThumbWidth = Value.Width / (Value.Height / FotoHeight)
                        pbFoto.Image = Value.GetThumbnailImage(ThumbWidth, 85, Nothing, Nothing)
                    End If
                    ' The old thumbnail is disposed only after the new one is assigned, so pbFoto
                    ' never shows a disposed image. The caller's Value is never disposed here and
                    ' stays owned by the caller.
                    If Not IsNothing(OldFoto) AndAlso OldFoto IsNot Value Then
                        OldFoto.Dispose()
                    End If
                    pnlFoto.Visible = True
                End If
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property ImgFoto", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    Public Property Messaggio() As String
        Get
            Try
                Return lblMsg.Text
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property Messaggio", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                lblMsg.Text = Value
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property Messaggio", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    Public Property MessaggioColore() As Color
        Get
            Try
                Return lblMsg.ForeColor
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property MessaggioColore", ex, False, "", True, False, False)
            End Try
        End Get
        Set(ByVal Value As Color)
            Try
                If IsNothing(Value) Then
                    lblMsg.ForeColor = Color.Black
                Else
                    lblMsg.ForeColor = Value
                End If
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property MessaggioColore", ex, False, "", True, False, False)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other properties, these colour properties have no Try block, so errors reach the
    ''' caller.
    ''' </summary>
    Public Property ColoreSfondo() As Color
        Get
            Return pnlInterno.BackColor
        End Get
        Set(ByVal Value As Color)
            If IsNothing(Value) Then
                pnlInterno.BackColor = SystemColors.Control
            Else
                pnlInterno.BackColor = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Matches the fallback colour used by the ColoreSfondo setter.
    ''' </summary>
    Public ReadOnly Property ColoreSfondoPredefinito() As Color
        Get
            Return SystemColors.Control
        End Get
    End Property


    Public Property ColoreBordo() As Color
        Get
            Return pnlEsterno.BackColor
        End Get
        Set(ByVal Value As Color)
            If IsNothing(Value) Then
                pnlEsterno.BackColor = Color.Navy
            Else
                pnlEsterno.BackColor = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Matches the fallback colour used by the ColoreBordo setter.
    ''' </summary>
    Public ReadOnly Property ColoreBordoPredefinito() As Color
        Get
            Return Color.Navy
        End Get
    End Property
    ''' <summary>
    ''' Requires InitLettorePorta first. Without it, LettorePorta is Nothing and the resulting
    ''' exception is only logged.
    ''' </summary>
    Public Sub IniziaRicezione()
        Try
            LettorePorta.IniziaRicezione()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore IniziaRicezione", ex, False, "", True, False, False)
        End Try
    End Sub
    Public Sub FineRicezione()
        Try
            LettorePorta.FineRicezione()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore FineRicezione", ex, False, "", True, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' myRfidBMU01 is refreshed first so that ContainsPort reflects the readers attached now. Ports
    ''' it knows get the Mifare reader built on its RFID manager; any other port gets the plain
    ''' serial reader.
    ''' </summary>
    Public Sub InitLettorePorta(ByVal NumeroPortaCom As Integer)
        Try
            myRfidBMU01.RefreshPoolReadersWriters()
            If myRfidBMU01.ContainsPort(NumeroPortaCom) Then
                LettorePorta = New SerialPortReaderMifare1k(myRfidBMU01.GetRFIDManager(NumeroPortaCom))
            Else
                LettorePorta = New SerialPortReader()
            End If
            ' Client and comPortNumber are set before init(), so the reader knows its port and
            ' whom to call back before it starts.
            LettorePorta.Client = Me
            LettorePorta.comPortNumber = NumeroPortaCom
            LettorePorta.init()
            ' The photo area starts hidden until ImgFoto receives an image.
            pnlFoto.Visible = False
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore InitLettorePorta", ex, False, "", True, False, False)
        End Try
    End Sub

    'serve per spostare il label con il numero di porta a dx
    Public Sub MoveLblNumPortaRight()
        Try
            ' The position is fixed in pixels and assumes the panel's designer layout.
            lblNumero.Location = New Drawing.Point(370, 1)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore ", ex, False, "", True, False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Size of the photo box used by the ImgFoto ratio test. The thumbnail calls use the literal
    ''' values 79 and 85.
    ''' </summary>
    Dim FotoWidth As Integer = 79
    Dim FotoHeight As Integer = 85

    Dim myRfidBMU01 As IXVEBEX.Mifare_1k.clsRFID_Mifare1k_SilabsDriver

    ''' <summary>
    ''' myRfidBMU01 is obtained right after the designer setup, so it exists before any call to
    ''' InitLettorePorta.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        myRfidBMU01 = IXVEBEX.Mifare_1k.clsRFID_Mifare1k_SilabsDriver.GetInstance(False)
    End Sub

    Public Delegate Sub BlinkPannelloCallBack()

    ''' <summary>
    ''' When called from another thread, this invokes itself on the UI thread and blocks until the
    ''' blink is over. On the UI thread, InvokeRequired is False, so the call goes straight to the
    ''' internal routine.
    ''' </summary>
    Public Sub BlinkPannello() Implements IISIRS232.BlinkPannello
        Try
            If Me.InvokeRequired Then
                Dim d As New BlinkPannelloCallBack(AddressOf BlinkPannello)
                Me.Invoke(d)
            Else
                BlinkPannelloInternal()
            End If
        Catch ex As Exception
            IXVEBEX.ReallyCommonCommand.Log(ex, False, "", True, False)
        End Try

    End Sub

    ''' <summary>
    ''' The Static flag persists for this instance across calls. Application.DoEvents pumps
    ''' messages, so a nested BlinkPannello can arrive during the flash; the flag makes it return at
    ''' once instead of starting a second flash.
    ''' </summary>
    Private Sub BlinkPannelloInternal()
        Static TheLastCallIsRunning As Boolean = False

        If TheLastCallIsRunning Then
            IsDebugCompiled()
            Exit Sub
        End If
        TheLastCallIsRunning = True

        Try
            ' Each pass shows yellow for 3×50 ms and then navy for 3×50 ms. Three passes hold the
            ' UI thread for about 900 ms, with DoEvents keeping the window painted.
            For k As Integer = 1 To 3
                pnlEsterno.BackColor = Color.Yellow
                pnlFoto.BackColor = Color.Yellow
                lblNumero.ForeColor = Color.Yellow
                lblNumero.BackColor = Color.Navy
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
                pnlEsterno.BackColor = Color.Navy
                pnlFoto.BackColor = Color.Navy
                lblNumero.ForeColor = Color.Navy
                lblNumero.BackColor = Color.Yellow
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
            Next k
            ' The border and photo panel stay navy afterwards. Only the number label's background
            ' is reset to the inner panel colour.
            lblNumero.BackColor = pnlInterno.BackColor
        Catch ex As Exception
            IXVEBEX.ReallyCommonCommand.Log(ex, False, "", True, False)
        Finally
            ' In Finally, so a failed blink does not leave the flag set and block every later
            ' blink.
            TheLastCallIsRunning = False
        End Try

    End Sub

        Public Delegate Sub DataReceivedCallBack(ByVal tracce As Hashtable, ByVal device As IISIRS232.enDevices)

        ''' <summary>
        ''' Called by the reader through IISIRS232, possibly from its own thread. Invoke is
        ''' synchronous, so the reader waits until the read has been recorded and dispatched on the
        ''' UI thread.
        ''' </summary>
        Public Sub DataReceived(ByVal tracce As Hashtable, ByVal device As IISIRS232.enDevices) Implements IISIRS232.DataReceived
            If Me.InvokeRequired Then
                Dim d As New DataReceivedCallBack(AddressOf DataReceivedInternal)
                Me.Invoke(d, New Object() {tracce, device})
            Else
                DataReceivedInternal(tracce, device)
            End If
        End Sub
        ''' <summary>
        ''' Badge and barcode data are taken from the reader's LastReaded... fields, not from the
        ''' tracce table. Each read yields at most one event, chosen by device and then by barcode
        ''' type.
        ''' </summary>
        Public Sub DataReceivedInternal(ByVal tracce As Hashtable, ByVal device As IISIRS232.enDevices)
            Try
                ContatoreLetture += 1
                Select Case device
                    Case IISIRS232.enDevices.Badge
                    LastReadedDevice = IISIRS232.enDevices.Badge
                    LastReadedBadgeFields = LettorePorta.LastReadedBadgeFields
                    OnBadgeRead(LastReadedBadgeFields)
                Case IISIRS232.enDevices.Barcode
                    LastReadedDevice = IISIRS232.enDevices.Barcode
                    LastReadedBarcodeFields = LettorePorta.LastReadedBarcodeFields
                    'qui è gia stato fatto il Parsing del Barcode nel lettore seriale
                    Select Case LastReadedBarcodeFields.BarcodeType
                            Case ISIBarcode.enTipoBarcode.BarcodeApplicativo
                                OnBarcodeAppzRead(LastReadedBarcodeFields)
                            Case ISIBarcode.enTipoBarcode.BarcodePortale
                                OnBarcodeWebRead(LastReadedBarcodeFields)
                            Case ISIBarcode.enTipoBarcode.BarcodeXML
                                OnBarcodeXMLRead(LastReadedBarcodeFields)
                            Case ISIBarcode.enTipoBarcode.BarcodeEAN13
                                OnBarcodeEAN13Read(LastReadedBarcodeFields)
                            Case ISIBarcode.enTipoBarcode.BarcodeTesserinoSanitario
                                OnBarcodeTesserinoSanitarioRead(LastReadedBarcodeFields)
                        End Select
                ' Any other device value shows the error state through the public properties. Each
                ' of those properties logs its own errors.
                Case Else
                    LastReadedDevice = IISIRS232.enDevices.Unknown

                    ' Clears and hides the previous person's photo so that it does not appear next
                    ' to the error.
                    ImgFoto = Nothing
                    Titolo = "ERRORE NEL FORMATO DEI DATI!"
                    Descrizione = "PRESENZA   NON   REGISTRATA!"
                    DescrizioneColore = Color.White
                    Messaggio = "Formato non riconosciuto"
                    MessaggioColore = Color.Yellow
                    ' A red background and a yellow border mark the unregistered read.
                    ' ColoreSfondoPredefinito and ColoreBordoPredefinito give the normal colours
                    ' to restore afterwards.
                    ColoreSfondo = Color.FromArgb(255, 0, 0)
                    ColoreBordo = Color.FromArgb(255, 255, 0)
            End Select
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore DataReceived", ex, False, "", True, False, False)
            End Try
        End Sub
    End Class
End Namespace
