' Shows a "work in progress" window on its own background thread through one shared instance.
' InstanceWaitScreen starts a thread that builds the form, forces its window handle, signals
' formReady and then runs the form's message loop, while the caller blocks until that signal.
' CloseForm marshals the close onto the form's thread with Invoke, and CloseFormInternal clears
' the shared reference so a later InstanceWaitScreen can create a fresh form. The form pulls
' itself back to the front whenever it loses activation or focus. An optional stop button raises
' StopProcessing to subscribers, and the call is logged when none are attached.
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Misc

Public Class frmWorkInProgress
    ''' <summary>
    ''' Owns the form and its message loop, and is replaced each time a new wait form is started.
    ''' </summary>
    Private Shared myTrhead As System.Threading.Thread
    ''' <summary>
    ''' Starts unsignalled, is reset before each new thread and is set by ShowForm once the handle
    ''' exists.
    ''' </summary>
    Private Shared formReady As New System.Threading.ManualResetEvent(False)
    ''' <summary>
    ''' Nothing means no wait form is open; ShowForm sets it on the worker thread and
    ''' CloseFormInternal clears it.
    ''' </summary>
    Public Shared waitForm As frmWorkInProgress

    ''' <summary>
    ''' The constructors pass their own literal text to Init rather than reading these fields.
    ''' </summary>
    Private p_defaultCaption As String = "Elaborazione in corso..."
    Private p_defaultMessage As String = "Elaborazione in corso..."

    Public Property defaultCaption As String
        Get
            Return p_defaultCaption
        End Get
        Set(value As String)
            p_defaultCaption = value
        End Set
    End Property
    Public Property defaultMessage As String
        Get
            Return p_defaultMessage
        End Get
        Set(value As String)
            p_defaultMessage = value
        End Set
    End Property

    Public Sub New()
        ' Chiamata necessaria a Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere las istruzioni di inizializzazione dopo la chiamata a InitializeComponent
        Init("Elaborazione in corso...", "Elaborazione in corso...")
    End Sub
    ''' <summary>
    ''' The caption falls back to the fixed text, and the stop button stays hidden unless requested.
    ''' </summary>
    Public Sub New(ByVal strMessage As String, Optional ByVal pShowStopProcessingButton As Boolean = False)
        ' Chiamata necessaria a Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere las istruzioni di inizializzazione dopo la chiamata a InitializeComponent
        Init("Elaborazione in corso...", strMessage)
        uBtnStopProcessing.Visible = pShowStopProcessingButton
    End Sub
    Public Sub New(ByVal strCaption As String, ByVal strMessage As String, Optional ByVal pShowStopProcessingButton As Boolean = False)
        ' Chiamata necessaria a Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere las istruzioni di inizializzazione dopo la chiamata a InitializeComponent
        Init(strCaption, strMessage)
        uBtnStopProcessing.Visible = pShowStopProcessingButton
    End Sub

    Private Sub Init(ByVal strCaption As String, ByVal strMessage As String, Optional ByVal MakeMeUdeselectable As Boolean = True)
        Me.Text = strCaption
        Me.lblAction.Text = strMessage
    End Sub


    Private Sub frmWorkInProgress_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate
        Form_Deactivate_Leave_LostFocus_Handler(sender, e)
    End Sub
    Private Sub frmWorkInProgress_Leave(sender As Object, e As System.EventArgs) Handles Me.Leave
        Form_Deactivate_Leave_LostFocus_Handler(sender, e)
    End Sub
    Private Sub frmWorkInProgress_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus
        Form_Deactivate_Leave_LostFocus_Handler(sender, e)
    End Sub
    ''' <summary>
    ''' Focus and then Activate bring the form back to the front whenever it is deactivated, left or
    ''' loses focus.
    ''' </summary>
    Private Sub Form_Deactivate_Leave_LostFocus_Handler(sender As Object, e As System.EventArgs)
        Me.Focus()
        Activate()
    End Sub

    ''' <summary>
    ''' Nothing is passed as the exception because the click is a user request, not a failure.
    ''' </summary>
    Private Sub uBtnStopProcessing_Click(sender As System.Object, e As System.EventArgs) Handles uBtnStopProcessing.Click
        Call OnStopProcessing(Me, Nothing)
    End Sub

    ''' <summary>
    ''' When a form is already open, this does nothing, so that form's message and button are left
    ''' unchanged.
    ''' </summary>
    Public Shared Sub InstanceWaitScreen(Optional ByVal parStrMessage As String = "", Optional parBtnStopProcessingVisible As Boolean = False)
        If IsNothing(waitForm) Then
            formReady.Reset()
            myTrhead = New System.Threading.Thread(Sub() ShowForm(parStrMessage, parBtnStopProcessingVisible))
            ' A background thread does not keep the process alive if the application exits while
            ' the form is open.
            myTrhead.IsBackground = True
            myTrhead.Start()
            ' Waits until the form and its window handle exist, so later calls see waitForm.
            formReady.WaitOne()
        End If
    End Sub

    ''' <summary>
    ''' Invoke runs the close synchronously on the form's own thread; with no form open, nothing
    ''' happens.
    ''' </summary>
    Public Shared Sub CloseForm()
        If Not IsNothing(waitForm) Then
            waitForm.Invoke(New CloseDelegate(AddressOf CloseFormInternal))
        End If
    End Sub

    ''' <summary>
    ''' Acts on the shared waitForm rather than Me, so a wait form must already be open.
    ''' </summary>
    Public Sub SetuBtnStopProcessingVisible(pVisible As Boolean)
        waitForm.uBtnStopProcessing.Visible = pVisible
    End Sub

    Private Shared Sub ShowForm(parStrMessage As String, parBtnStopProcessingVisible As Boolean)
        waitForm = Nothing
        waitForm = New frmWorkInProgress
        waitForm.lblAction.Text = parStrMessage
        waitForm.uBtnStopProcessing.Visible = parBtnStopProcessingVisible
        ' Creates the window handle on this thread so Invoke can reach the form.
        Dim h As IntPtr = waitForm.Handle
        ' The signal comes only after the handle exists, releasing the caller blocked in
        ' InstanceWaitScreen.
        formReady.Set()
        ' Blocks this thread in the form's message loop until the form is closed.
        Application.Run(waitForm)
    End Sub

    Private Shared Sub CloseFormInternal()
        If Not IsNothing(waitForm) Then
            waitForm.Close()
            ' Clearing the reference lets the next InstanceWaitScreen create a new form.
            waitForm = Nothing
        End If
    End Sub

    Private Delegate Sub CloseDelegate()
    Public Event StopProcessing(ByVal sender As frmWorkInProgress, LastException As System.Exception)
    ''' <summary>
    ''' StopProcessingEvent is the backing field VB generates for the event, and Me is always sent
    ''' as the sender. Exceptions thrown by handlers are caught and logged rather than passed on.
    ''' </summary>
    Protected Overridable Sub OnStopProcessing(ByVal sender As frmWorkInProgress, LastException As System.Exception)
        Try
            If Not IsNothing(StopProcessingEvent) Then
                RaiseEvent StopProcessing(Me, LastException)
            Else
                ErrorLog.Log("OnStopProcessing: Errore! Non è stato associato nessun handler all'evento StopProcessing.", Nothing, False, "", True, False, False)
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore OnStopProcessing", ex, False, "", False, True, False)
        End Try
    End Sub
End Class
