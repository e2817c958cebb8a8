' Polls a Mifare 1k card reader on a serial COM port from a background thread and turns each
' non-empty 16-byte block it reads into a client DataReceived event. IniziaRicezione connects the
' device and starts the loop, and FineRicezione raises the shared stop flag, waits for the thread,
' then disconnects. Each block read goes through SerialDataReceived, which queues UseReadData on
' the thread pool. UseReadData puts the text in a Hashtable under key 0 and passes it to
' EventRising, which classifies it with getDeviceReaded before notifying the client.
Imports IXVEBEX
Imports IXVEBEX.Mifare_1k
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading


Partial Public Class SerialPortReaderMifare1k
    Inherits AbstractSerialPortReader


    ''' <summary>
    ''' Device wrapper used by the connect call, the polling thread and the disconnect, all through
    ''' the same instance and its icDev handle.
    ''' </summary>
    Private myBMU01 As BMU01
    ''' <summary>
    ''' Polling thread created by IniziaRicezione and joined by FineRicezione.
    ''' </summary>
    Private trdMifare1k As Thread
    ''' <summary>
    ''' Shared by all instances. A stop on any reader ends every running loop, and each start clears
    ''' it for all of them.
    ''' </summary>
    Private Shared pStopPresenceDetection As Boolean

    ''' <summary>
    ''' Only stores the device; the port is not opened until IniziaRicezione.
    ''' </summary>
    Sub New(ByVal parBMU01 As BMU01)
        Try
            Me.myBMU01 = parBMU01
        Catch ex As Exception
            ReallyCommonCommand.Log(ex)
        End Try
    End Sub

    Public Shared Property StopPresenceDetection() As Boolean
        Get
            Return pStopPresenceDetection
        End Get
        Set(ByVal value As Boolean)
            pStopPresenceDetection = value
        End Set
    End Property

    ''' <summary>
    ''' Starts polling only when ISIBadge.ReadMifare1k(False) is true and ConnectPortAndDevice
    ''' returns 0; a nonzero result is logged and no thread is started.
    ''' </summary>
    Public Overrides Sub IniziaRicezione()
        Try
            If ISIBadge.ReadMifare1k(False) Then
                If myBMU01.ConnectPortAndDevice(Me.comPortNumber, 9600) = 0 Then

                    ' Cleared before the thread starts so a stop from an earlier session does not end
                    ' this loop at once.
                    pStopPresenceDetection = False
                    trdMifare1k = New Thread(AddressOf ThreadMifare1kTask)
                    ' A background thread does not keep the process alive if FineRicezione is
                    ' never called.
                    trdMifare1k.IsBackground = True
                    trdMifare1k.Start()
                Else
                    IXVEBEX.ReallyCommonCommand.Log(New Exception("Connessione Mifare1k con porta COM" & Me.comPortNumber.ToString & " fallita"), False, "Connessione Mifare1k con porta COM" & Me.comPortNumber.ToString & " fallita", True, False)
                End If
            End If
        Catch ex As Exception
            IXVEBEX.ReallyCommonCommand.Log(ex, , "COM=" & Me.comPortNumber.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no device was given, so the flag is left untouched in that case.
    ''' </summary>
    Public Overrides Sub FineRicezione()
        Try
            If Not IsNothing(myBMU01) Then
                ' The flag is raised first, and the reading thread is waited for before the port
                ' is closed.
                pStopPresenceDetection = True
                ' Join blocks until the loop sees the flag, ends its current pass and finishes the
                ' 45 ms sleep after the loop.
                If Not IsNothing(trdMifare1k) Then trdMifare1k.Join()
                myBMU01.DisconnectPortAndDevice()
            End If
        Catch ex As Exception
            IXVEBEX.ReallyCommonCommand.Log(ex, , "COM=" & Me.comPortNumber.ToString())
        End Try
    End Sub

    Public Sub SerialDataReceived(ByVal parComMifare1kDataReceived As String)
        ' A Static local in an instance method is kept per instance. The guard only covers
        ' queueing the work items, which returns at once, so readings are not dropped while
        ' earlier ones are still being processed.
        Static IsWorking As Boolean = False
        If IsWorking Then
            If ISIConstants.IsDebugCompiled Then
                '''Nothing to do
            End If
            Exit Sub
        End If

        IsWorking = True
        Try
            ' BlinkPanel and UseReadData run on pool threads, so their order is not fixed and
            ' neither holds up the polling loop.
            ThreadPool.QueueUserWorkItem(AddressOf BlinkPanel, Nothing)
            Dim lLocalDelegate As String
            lLocalDelegate = parComMifare1kDataReceived
            ThreadPool.QueueUserWorkItem(AddressOf Me.UseReadData, lLocalDelegate)
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, , "COM=" & Me.comPortNumber.ToString(), False, False)
        Finally
            IsWorking = False
        End Try
    End Sub

    ''' <summary>
    ''' Elabora i dati grezzi appena letti e passa il risultato all'oggetto client associato in modo da generare l'evento associato.
    ''' </summary>
    Public Sub UseReadData(ByVal pReadDataString As Object)
        Try
            Dim sParsedData As New Hashtable

            Dim lSingleBadgeStringRead As String
            ' Surrounding whitespace is trimmed before the value is stored and classified.
            lSingleBadgeStringRead = pReadDataString.ToString.Trim
            ' The reading is always stored under key 0, in a table of its own for each reading.
            If Not sParsedData.ContainsValue(lSingleBadgeStringRead) Then sParsedData.Add(0, lSingleBadgeStringRead)

            ' Debug logging failures are swallowed so they can never stop the event from being
            ' raised.
            Try
                If ISIConstants.IsDebugCompiled Then
                    Dim lStringToWrite As String
                    lStringToWrite = "Stampo i dati letti direttamente dal thread di lettura dalla seriale" & vbNewLine
                    lStringToWrite &= "Dati grezzi: '" & lSingleBadgeStringRead & "'"
                    For Each keyNum As Integer In sParsedData.Keys
                        lStringToWrite &= vbNewLine & "Lettura Traccia " & keyNum & " = " & sParsedData.Item(keyNum).ToString
                    Next
                    ErrorLog.Log(lStringToWrite, Nothing, False, "", True, True, False)
                End If
            Catch ex As Exception
            End Try

            ' Runs on the pool thread, so the client's DataReceived is called off the polling
            ' thread.
            EventRising(sParsedData)


            ' Emptied only after EventRising returns, so the client must copy any entries it wants
            ' to keep beyond that call.
            sParsedData.Clear()

        Catch ex As Exception
            ReallyCommonCommand.Log(ex, , "COM=" & Me.comPortNumber.ToString(), False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Each pass requests a card, authenticates with key type &amp;H60, reads one block and signals
    ''' the result on the device. Any nonzero status makes the next pass try the other sector and
    ''' block.
    ''' </summary>
    Private Sub ThreadMifare1kTask()
        Dim p As IntPtr
        Dim pRead As IntPtr
        Dim vAuthenticationKey() As Byte
        Dim vData() As Byte

        Dim sector As Byte = &H60  'Key A=60h Key B=61h

        myBMU01.BMU01LedLight(myBMU01.icDev, 3)

        Dim blk_sector_curr As Byte
        Dim blk_addr_curr As Byte
        Dim DeviceAddress As Byte
        Dim blk_sector_prec As Byte
        Dim blk_addr_prec As Byte
        Dim intStatus As Integer = 0
        ' The first pass reads sector 0, block 1, which is absolute block 1.
        blk_sector_curr = 0
        blk_addr_curr = 1

        While (Not pStopPresenceDetection And (Not IsNothing(myBMU01)))
            Try
                ' Flips both indexes from the previous pass after any failure, including -1 for an
                ' all-zero block. For example, a failure at sector 0 block 1 moves the next try to
                ' sector 1 block 0, which is absolute block 4. A failure there returns to block 1.
                If Not intStatus = 0 Then
                    If blk_sector_prec = 0 Then
                        blk_sector_curr = 1
                    Else
                        blk_sector_curr = 0
                    End If
                    If blk_addr_prec = 0 Then
                        blk_addr_curr = 1
                    Else
                        blk_addr_curr = 0
                    End If
                End If
                ' Cleared on every pass so authentication and reading run only if this pass's
                ' request leaves it True.
                myBMU01.RequestPhasePassed = False

                ' The flag is checked again here so a stop raised since the loop test skips the
                ' device request.
                If (Not pStopPresenceDetection And (Not IsNothing(myBMU01))) Then
                    intStatus = myBMU01.RequestPhase_MifareOneS50(myBMU01.icDev)

                    If intStatus <> 0 Then
                        If ISIConstants.IsDebugCompiled Then
                            ReallyCommonCommand.Log(Nothing, False, "Fase di request fallita sulla porta COM" & Me.comPortNumber.ToString, False, False)
                        End If
                        myBMU01.BMU01LedLight(myBMU01.icDev, 1)
                    End If
                Else
                    Exit While
                End If

                If myBMU01.RequestPhasePassed Then
                    p = AllocHGlobal(256)
                    ' The key digits are copied byte by byte into an unmanaged buffer for the
                    ' native call, which is freed right after authentication.
                    vAuthenticationKey = BMU01.ToDigitsBytes(myBMU01.authenticationKey)

                    '''Questa istruzione trasferisce il contenuto di un array managed in un buffer unmanaged.
                    For i As Integer = 0 To vAuthenticationKey.Length - 1
                        WriteByte(p, i * SizeOf(GetType(Byte)), vAuthenticationKey(i))
                    Next

                    ' Authenticates against the first block of the current sector, since a Mifare
                    ' 1k sector has 4 blocks.
                    intStatus = myBMU01.Authentication_MifareOneS50(myBMU01.icDev, sector, blk_sector_curr * 4, p)
                    FreeHGlobal(p)

                    '''Instruction execution failure
                    If intStatus <> 0 Then
                        If ISIConstants.IsDebugCompiled Then
                            ReallyCommonCommand.Log(Nothing, False, "Fase di request fallita sulla porta COM" & Me.comPortNumber.ToString, False, False)
                        End If
                        myBMU01.OperationKO(myBMU01.icDev)
                    Else
                        pRead = AllocHGlobal(256)
                        Try
                            DeviceAddress = 0

                            ' The absolute block is sector × 4 + block; for example, sector 1
                            ' block 0 gives 4.
                            intStatus = myBMU01.Read_MifareOneS50(myBMU01.icDev, (blk_sector_curr * 4) + blk_addr_curr, pRead, DeviceAddress)
                            If intStatus <> 0 Then
                                myBMU01.OperationKO(myBMU01.icDev)
                                ' Leaving here skips OperationOK, but the Finally still frees the
                                ' read buffer.
                                Exit Try
                            End If
                            ' 16 bytes, one Mifare block, are copied out of the 256-byte buffer.
                            vData = System.Array.CreateInstance(GetType(Byte), 4 * 4)
                            For i As Integer = 0 To vData.Length - 1
                                vData(i) = System.Runtime.InteropServices.Marshal.ReadByte(pRead, i)
                            Next

                            ' A block of all zero bytes is treated as no data: nothing is sent,
                            ' and -1 makes the next pass switch block.
                            If BMU01.ToHexString(vData).Equals("00000000000000000000000000000000") Then
                                intStatus = -1
                            Else
                                ReallyCommonCommand.Log(Nothing, False, "Dati letti da COM" & Me.comPortNumber.ToString & " - " & BMU01.DataHexToString(BMU01.ToHexString(vData)), False, False)
                                SerialDataReceived(BMU01.DataHexToString(BMU01.ToHexString(vData)))
                            End If

                            ' Also runs for an all-zero block, because the read itself succeeded.
                            myBMU01.OperationOK(myBMU01.icDev)
                        Finally
                            FreeHGlobal(pRead)
                        End Try
                    End If
                End If

                myBMU01.BMU01LedLight(myBMU01.icDev, 3)
                ' Saved as the basis for the flip at the top of the next pass.
                blk_sector_prec = blk_sector_curr
                blk_addr_prec = blk_addr_curr

            Catch ex As Exception
                ' Any exception is logged and signalled on the device, and the loop keeps polling.
                ReallyCommonCommand.Log(ex, , "Errore generico loop lettura mifare", , False)
                myBMU01.OperationKO(myBMU01.icDev)
            End Try
        End While


        ' Runs once, after the loop ends, so it adds 45 ms to the wait in FineRicezione.
        Thread.Sleep(45)
    End Sub

    ''' <summary>
    ''' Nothing is raised when no client is set. The last-read fields are copied before DataReceived
    ''' is called, so the client sees them already updated.
    ''' </summary>
    Protected Overrides Sub EventRising(ByVal tracce As Hashtable)
        '' a questo punto l'evento di DataReceived del client viene generato.
        '' dopo questa chiamata si sa già quale è il dispositivo letto e l'oggetto che mantiene l'ultima lettura è già aggiornato.
        Try
            If Not Client Is Nothing Then
                Dim lDeviceReaded As IISIRS232.enDevices
                lDeviceReaded = Me.getDeviceReaded(tracce)
                Select Case lDeviceReaded
                    Case IISIRS232.enDevices.Badge
                        m_LastReadedBadgeFields = oISIBadge.LastReadedFields
                    Case IISIRS232.enDevices.Barcode
                        m_LastReadedBarcodeFields = oISIBarcode.LastReadedFields
                End Select

                Client.DataReceived(tracce, lDeviceReaded)
            End If
        Catch ex As Exception
            ErrorLog.Log("ISIRS232singolaTraccia EventRising Error", ex, False, "COM=" & Me.comPortNumber.ToString, True, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The badge check looks at the whole table. The barcode check uses only the entry under key 1
    ''' and is skipped when that key is missing, giving Unknown. Exceptions also return Unknown.
    ''' </summary>
    Protected Overrides Function getDeviceReaded(ByVal tracce As Hashtable) As IISIRS232.enDevices

        Try
            If oISIBadge.riconosciFormato(tracce) Then
                Return IISIRS232.enDevices.Badge
            End If

            If tracce.ContainsKey(1) Then
                If oISIBarcode.riconosciFormato(tracce(1).ToString) Then
                    Return IISIRS232.enDevices.Barcode
                End If
            End If

            Return IISIRS232.enDevices.Unknown

        Catch ex As Exception
            ErrorLog.Log("ISIRS232singolaTraccia getDeviceReaded Error", ex, False, "COM=" & Me.comPortNumber.ToString, True, False, False)
            Return IISIRS232.enDevices.Unknown
        End Try

    End Function
End Class
