''' <summary>
''' Reads a serial port on a background thread one character at a time, splits the stream into
''' numbered tracks at each CR or LF, and treats a 250 ms read timeout as the end of a scan. The
''' collected tracks are then stripped of card-reader framing when track 1 starts with STX, cut to
''' three, classified as badge, barcode or unknown, and passed to the client on that thread. Callers
''' set the properties, then call init, OpenPort and IniziaRicezione. FineRicezione raises a stop
''' flag, waits up to 600 ms, aborts the thread if needed and closes the port.
''' </summary>
Public Class ISIRS232SingolaTraccia

    Private m_TipoBarcode As ISIBarcode.enTipoBarcode
    ''' <summary>
    ''' Receives every completed scan through DataReceived; while it is Nothing, EventRising
    ''' discards scans without classifying them.
    ''' </summary>
    Private m_Client As IISIRS232

    Private m_CarattereFineTraccia As Char
    Private m_NumTracce As Integer = 2
    ''' <summary>
    ''' Must be set before init, which copies it into the Rs232 port; it is also used in the thread
    ''' name and the log context.
    ''' </summary>
    Private m_COMPort As Integer

    ''' <summary>
    ''' Written on the reception thread when a scan is classified and read by callers on other
    ''' threads; each field keeps its value until the next scan of the same kind.
    ''' </summary>
    Private m_LastReadedBadgeFields As ISIBadge.BadgeFields
    Private m_LastReadedBarcodeFields As ISIBarcode.BarcodeFields

    Public WriteOnly Property TipoBarcode() As ISIBarcode.enTipoBarcode
        Set(ByVal Value As ISIBarcode.enTipoBarcode)
            m_TipoBarcode = Value
        End Set
    End Property

    Public WriteOnly Property Client() As IISIRS232
        Set(ByVal Value As IISIRS232)
            m_Client = Value
        End Set
    End Property

    Public WriteOnly Property CarattereFineTraccia() As Char
        Set(ByVal Value As Char)
            m_CarattereFineTraccia = Value
        End Set
    End Property

    Public WriteOnly Property NumTracce() As Integer
        Set(ByVal Value As Integer)
            m_NumTracce = Value
        End Set
    End Property

    Public WriteOnly Property COMPort() As Integer
        Set(ByVal Value As Integer)
            m_COMPort = Value
        End Set
    End Property

    Public ReadOnly Property LastReadedBadgeFields() As ISIBadge.BadgeFields
        Get
            LastReadedBadgeFields = m_LastReadedBadgeFields
        End Get
    End Property

    ''' <summary>
    ''' Returns a copy of the structure, so the caller's value doesn't change when a later scan
    ''' arrives.
    ''' </summary>
    Public ReadOnly Property LastReadedBarcodeFields() As ISIBarcode.BarcodeFields
        Get
            LastReadedBarcodeFields = m_LastReadedBarcodeFields
        End Get
    End Property

    ''' <summary>
    ''' Created by init; OpenPort, IniziaRicezione, FineRicezione and ClosePort all depend on it, so
    ''' calling them before init fails inside their own Try and is only logged.
    ''' </summary>
    Public WithEvents moRS232 As Rs232

    Public Event DataReceived(ByVal sender As Object, ByVal succeded As Boolean)

    Dim oISIBadge As ISIBadge
    Dim oISIBarcode As ISIBarcode

    Dim RxThread As System.Threading.Thread
    ''' <summary>
    ''' Stop flag: 0 lets _R keep reading and 1 asks it to finish. FineRicezione sets it with
    ''' Interlocked.Exchange, and _R checks it between single-character reads and after each
    ''' exception.
    ''' </summary>
    Dim TerminaThread As Integer = 0

    ''' <summary>
    ''' Settings are fixed at 9600 baud, 8 data bits, 1 stop bit and no parity; the Timeout of -1
    ''' set here is replaced by 250 in IniziaRicezione before reading begins.
    ''' </summary>
    Public Sub init()
        Try
            oISIBadge = New ISIBadge
            oISIBarcode = New ISIBarcode

            moRS232 = New Rs232
            With moRS232
                .Port = m_COMPort
                .BaudRate = 9600
                .DataBit = 8
                .StopBit = Rs232.DataStopBit.StopBit_1
                .Parity = Rs232.DataParity.Parity_None
                .Timeout = -1
            End With
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia Init Error", ex, False, "COM=" & m_COMPort.ToString, True, True, False)
        End Try
    End Sub

    Public Function OpenPort() As Boolean
        Try
            moRS232.Open()
            ' DTR and RTS are raised only after a successful Open; any failure is logged and
            ' reported as False.
            moRS232.Dtr = True
            moRS232.Rts = True
            OpenPort = True
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia OpenPort Error", ex, False, "COM=" & m_COMPort.ToString, True, True, False)
            OpenPort = False
        End Try
    End Function

    Public Sub ClosePort()
        Try
            moRS232.Close()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia Close Error", ex, False, "COM=" & m_COMPort.ToString, True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' The 250 ms timeout marks the end of a scan: _R hands tracks on only when a read times out,
    ''' so a scan is delivered about a quarter second after its last character.
    ''' </summary>
    Public Sub IniziaRicezione()
        Try
            TerminaThread = 0
            moRS232.Timeout = 250  '250 ms
            RxThread = New System.Threading.Thread(AddressOf _R)
            RxThread.Name = "Thread di ricezione dati sulla COM" & m_COMPort.ToString
            RxThread.Start()
            ' Yields briefly so the new thread can get started before the caller continues.
            System.Threading.Thread.Sleep(1)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia IniziaRicezione Error", ex, False, "COM=" & m_COMPort.ToString, True, True, False)
        End Try
    End Sub

    Public Sub FineRicezione()
        Try
            ' Atomic write of the flag that _R reads on the other thread.
            Threading.Interlocked.Exchange(TerminaThread, 1)

            'Provo ad aspettare la terminazione del thread
            Dim TimeOutThrad As Integer = 0
            ' Allows at most 12 waits of 50 ms, about 600 ms. A thread blocked in a 250 ms read
            ' plus the 100 ms pause that follows fits within that, but a slow client callback may
            ' not.
            While RxThread.IsAlive And TimeOutThrad < 12 '3 secondi
                System.Threading.Thread.Sleep(50)
                TimeOutThrad = TimeOutThrad + 1
            End While

            'Se è ancora in vita lo killo
            If TimeOutThrad >= 12 Then
                ' Only a thread still alive after the full wait is aborted.
                If RxThread.IsAlive Then RxThread.Abort()
            End If

            ' Pending reads are aborted and the receive buffer is cleared before FineRicezione
            ' closes the port itself, so ClosePort is not needed afterwards.
            moRS232.PurgeBuffer(Rs232.PurgeBuffers.RXAbort)
            moRS232.PurgeBuffer(Rs232.PurgeBuffers.RXClear)
            moRS232.Close()
            RxThread = Nothing
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia FineRicezione Error", ex, False, "COM=" & m_COMPort.ToString, True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' The inner loop reads one character per call and leaves only through an exception, normally
    ''' the read timeout, or through the stop flag. The outer catch then decides whether a scan is
    ''' complete.
    ''' </summary>
    Private Sub _R()
        Try
            Dim readValue As String
            Dim strTratta As String
            ' Despite its prefix this is a Boolean. It becomes True only after a non-timeout read
            ' error other than "Read pending error.", and that ends the thread.
            Dim intFineStringhe As Boolean = False
            ' Tracks are keyed 1, 2, 3 in arrival order, and the table lives across outer
            ' iterations until a scan is delivered.
            Dim tracce As New Hashtable

            Dim currentTraccia As Integer

            Do
                Try

                    readValue = ""
                    ' Text not yet ended by CR or LF when a timeout interrupted the previous pass
                    ' is dropped here.
                    strTratta = ""
                    currentTraccia = tracce.Count + 1
                    Do While 1 And Not intFineStringhe And TerminaThread = 0
                        moRS232.Read(1)
                        readValue = moRS232.InputStreamString

                        ' CR and LF each end a track and blank ones are skipped, so a CRLF pair
                        ' yields a single track. For example, "ABC" CR LF "DEF" CR gives track 1 =
                        ' "ABC" and track 2 = "DEF".
                        If readValue = vbCr OrElse readValue = vbLf Then
                            If strTratta.Trim <> "" Then
                                tracce.Add(currentTraccia, strTratta)
                                currentTraccia += 1
                            End If
                            strTratta = ""
                        ElseIf readValue = vbNullChar Then
                            'Ho letto il terminatore della riga
                            '--> lo salto
                        Else
                            strTratta = strTratta & readValue
                        End If
                    Loop
                Catch ex As Exception
                    'Rx interrotto per timeout di lettura
                    'Provo a riorganizzare e notificare le x tracce se posso farlo
                    'lo faccio solo se TerminaThread=0
                    '  cioè il thread non e` stato fermato dal metodo FineRicezione che chiude la porta
                    If ex.Message = "Read Timeout." AndAlso TerminaThread = 0 Then
                        ' The timeout is recognised by its exact message text; with no tracks
                        ' collected it is just an idle wait, and the loop reads again.
                        If tracce.Count <> 0 AndAlso TerminaThread = 0 Then
                            'Porto tutto alla stringa base senza ID (rimuovo dati laterali di contorno)
                            If tracce.Item(1).ToString.StartsWith(ChrW(2)) Then

                                'Se la prima traccia inizia con lo STX (Tipico del badge) ripulisco le tracce.

                                If tracce.Count >= 1 Then
                                    ' Track 1 = STX & "%ABC123?" becomes "ABC123": the STX, one
                                    ' leading %, ; or + sentinel, surrounding blanks and one
                                    ' trailing ? are removed.
                                    Dim t As String = tracce.Item(1).ToString
                                    t = t.Substring(1) 'Elimino il primo \x2
                                    If t.StartsWith("%") OrElse t.StartsWith(";") OrElse t.StartsWith("+") Then
                                        t = t.Substring(1)
                                    End If
                                    t = t.Trim
                                    If t.EndsWith("?") Then
                                        t = t.Substring(0, t.Length - 1)
                                    End If
                                    tracce.Item(1) = t
                                End If
                                ' Tracks 2 and 3 get the same cleanup except the STX removal,
                                ' which applies only to track 1.
                                If tracce.Count >= 2 Then
                                    Dim t As String = tracce.Item(2).ToString
                                    If t.StartsWith("%") OrElse t.StartsWith(";") OrElse t.StartsWith("+") Then
                                        t = t.Substring(1)
                                    End If
                                    t = t.Trim
                                    If t.EndsWith("?") Then
                                        t = t.Substring(0, t.Length - 1)
                                    End If
                                    tracce.Item(2) = t
                                End If
                                If tracce.Count >= 3 Then
                                    Dim t As String = tracce.Item(3).ToString
                                    If t.StartsWith("%") OrElse t.StartsWith(";") OrElse t.StartsWith("+") Then
                                        t = t.Substring(1)
                                    End If
                                    t = t.Trim
                                    If t.EndsWith("?") Then
                                        t = t.Substring(0, t.Length - 1)
                                    End If
                                    tracce.Item(3) = t
                                End If

                            End If

                            'Stampo la Traccia Letta se sto eseguendo in modalita debug
                            Try
                                If IXVEBEX.ISIConstants.IsDebugCompiled = True Then
                                    'Serve per debug e controllare il valore letto.
                                    Dim DebugTracceLette As String = "Stampo i dati letti direttamente dal thread di lettura dalla seriale"
                                    For Each LenumeratorDebugTracce As Integer In tracce.Keys
                                        DebugTracceLette = DebugTracceLette & vbCrLf & "Lettura Traccia raw " & LenumeratorDebugTracce & " = " & tracce.Item(LenumeratorDebugTracce).ToString
                                        If LenumeratorDebugTracce > 3 Then
                                            DebugTracceLette = DebugTracceLette & " (QUESTA TRACCIA VERRA ELIMINATA ED IGNORATA, considero solo le prime tre tracce)"
                                        End If
                                    Next
                                    IXVEBEX.ErrorLog.Log(DebugTracceLette, Nothing, False, "", True, True, False)
                                End If
                            Catch
                            End Try

                            ' Only the first three tracks are kept; removal runs from the highest
                            ' key down, so 5 tracks lose key 5 and then key 4.
                            If tracce.Count >= 4 Then
                                For c As Integer = tracce.Count To 4 Step -1
                                    tracce.Remove(c)
                                Next c
                            End If

                            ' Runs synchronously on this thread, so reading resumes only after the
                            ' client's DataReceived returns.
                            EventRising(tracce)
                            ' A new table is created rather than cleared, so the table just given
                            ' to the client isn't emptied by the next scan.
                            tracce = New Hashtable
                            ' Drops bytes that arrived while the scan was being processed.
                            moRS232.ClearInputBuffer()
                        End If
                    ElseIf TerminaThread = 0 Then
                        ' Non-timeout errors raised before a stop request are logged, and the loop
                        ' continues only for "Read pending error."; after a stop request they are
                        ' ignored.
                        Console.WriteLine("Reading exception (not timeout). Message = " & ex.Message)
                        IXVEBEX.ErrorLog.Log("Reading exception (not timeout) on COM" & m_COMPort, ex, False, "", True, False, False)
                        moRS232.ClearInputBuffer()
                        If ex.Message <> "Read pending error." Then
                            intFineStringhe = True
                        End If
                    End If

                    ' Pauses after every interruption, so an idle port cycles through a 250 ms
                    ' read timeout and a 100 ms wait.
                    System.Threading.Thread.Sleep(100)
                End Try
            Loop While intFineStringhe = False And TerminaThread = 0
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia _R Error", ex, False, "COM=" & m_COMPort.ToString, True, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Classification, copying of the last fields and notification happen only when a client is
    ''' set. The client gets the table and the detected kind through the interface method, not
    ''' through the declared DataReceived event.
    ''' </summary>
    Private Sub EventRising(ByVal tracce As Hashtable)
        Try
            If Not m_Client Is Nothing Then
                Dim tipo As IISIRS232.enDevices = getDeviceReaded(tracce)
                Select Case tipo
                    Case IISIRS232.enDevices.Badge
                        m_LastReadedBadgeFields = oISIBadge.LastReadedFields
                    Case IISIRS232.enDevices.Barcode
                        m_LastReadedBarcodeFields = oISIBarcode.LastReadedFields
                End Select
                m_Client.DataReceived(tracce, tipo)
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia EventRising Error", ex, False, "COM=" & m_COMPort.ToString, True, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Badge parsing gets all tracks first, and only when it fails is track 1 alone tried as a
    ''' barcode, so input both parsers would accept counts as a badge. A rejected barcode attempt
    ''' also writes its own error log.
    ''' </summary>
    Private Function getDeviceReaded(ByVal tracce As Hashtable) As IISIRS232.enDevices
        Try
            If oISIBadge.riconosciFormato(tracce) Then
                getDeviceReaded = IISIRS232.enDevices.Badge
            ElseIf tracce.ContainsKey(1) AndAlso oISIBarcode.riconosciFormato(tracce.Item(1).ToString) Then
                getDeviceReaded = IISIRS232.enDevices.Barcode
            Else
                getDeviceReaded = IISIRS232.enDevices.Unknown
            End If
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia getDeviceReaded Error", ex, False, "COM=" & m_COMPort.ToString, True, False, False)
            getDeviceReaded = IISIRS232.enDevices.Unknown
        End Try
    End Function

End Class
