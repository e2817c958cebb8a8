Imports IXVEBEX.ISIConstants

''' <summary>
''' Lettore Badge e/o Barcode collegato alla Porta Seriale in ascolto (NONBLOCKING)
''' </summary>
Public Class SerialPortReader
    Inherits AbstractSerialPortReader

    ''' <summary>
    ''' Tentativi (5) di aprire la porta Com se ancora non esiste
    ''' </summary>
    Public Overrides Sub IniziaRicezione()

        Try
            ' Port settings are 9600 baud with no parity. The other settings keep the SerialPort
            ' defaults.
            comPort = New IO.Ports.SerialPort("COM" & comPortNumber.ToString, 9600, IO.Ports.Parity.None)
            ' Mono's SerialPort does not implement DiscardNull and never raises DataReceived: there a timer looks for bytes.
            If Type.GetType("Mono.Runtime") Is Nothing Then comPort.DiscardNull = True Else pollTimer = New Threading.Timer(AddressOf PollBytes, Nothing, 100, 100)
            ' -1 means an infinite timeout, so ReadChar waits until a character arrives.
            comPort.ReadTimeout = -1
            '
            ' Evento generato alla ricezione dei dati
            AddHandler comPort.DataReceived, AddressOf SerialDataReceived

            If comPort.IsOpen Then
                comPort.Close()
            End If

            ' The port gets five Open attempts, 500 ms apart (about 2 s in all). If the fifth
            ' attempt fails, the outer catch only logs it. The port then stays closed with the
            ' handler still attached.
            Try
                comPort.Open()
            Catch ex As Exception
                Try
                    System.Threading.Thread.Sleep(500)
                    comPort.Open()
                Catch exinner As Exception
                    Try
                        System.Threading.Thread.Sleep(500)
                        comPort.Open()
                    Catch exInnerInner As Exception
                        Try
                            System.Threading.Thread.Sleep(500)
                            comPort.Open()
                        Catch exInnerInnerInner As Exception
                            System.Threading.Thread.Sleep(500)
                            comPort.Open()
                        End Try
                    End Try
                End Try
            End Try
        Catch ex As Exception
            ' Segnala problema (non gestito, ma solo Logger)
            Call IXVEBEX.ReallyCommonCommand.Log(ex, False, "COM=" & comPortNumber.ToString(), True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Annulla la ricezione dalla porta com e disalloca la stessa
    ''' </summary>
    Public Overrides Sub FineRicezione()

        Try
            If pollTimer IsNot Nothing Then pollTimer.Dispose()
            ' Controllo di sicurezza
            If comPort IsNot Nothing Then
                '
                RemoveHandler comPort.DataReceived, AddressOf SerialDataReceived
                '
                comPort.Close()
                comPort.Dispose()

                comPort = Nothing
            End If
        Catch ex As Exception
            ' Segnala il problema (non gestito, ma solo Logger)
            Call IXVEBEX.ReallyCommonCommand.Log(ex, False, "COM=" & comPortNumber.ToString(), True, True)
        End Try

    End Sub

    '
    '
    '
    ' ################################################################
    ' INIZIO
    '
    ' NOTA BENE:
    ' ## ATTENZIONE ## 
    ' LE ROUTINE DI LETTURA ASCII SI TROVANO IN SERIALPORTREADER PERCHE
    ' POSSONO GENERARE UN ERRORE BLOCCANTE DELL'EXE
    '
    ' ################################################################
    ' FINE
    ' ################################################################
    '
    '
    '
    Private pollTimer As Threading.Timer
    Private Sub PollBytes(ByVal state As Object)
        Try
            Dim p As IO.Ports.SerialPort = comPort
            If p IsNot Nothing AndAlso p.IsOpen AndAlso p.BytesToRead > 0 Then SerialDataReceived(p, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SerialDataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' Protegge dalla rientranza
        Static alreadyInEvent As Integer = 0

        ' A DataReceived raised while a read loop is running is ignored. The loop that is already
        ' running picks up those bytes.
        If Threading.Interlocked.CompareExchange(alreadyInEvent, 1, 0) <> 0 Then
            If IsDebugCompiled() Then
            End If
        Else

            '
            ' Il flag e' gia' impostato atomicamente dal controllo iniziale
            '
            Try
                ' The blink is queued first so it shows while the rest of the reading is still
                ' arriving.
                Threading.ThreadPool.QueueUserWorkItem(AddressOf BlinkPanel, Nothing)

                ' Buffer della stringa ricevuta
                Dim sb As New Text.StringBuilder

                ' avvio lettura dalla porta seriale con LOOP FINCHE NON C'E' NULLA
                Do
                    ' Drains whatever is buffered. After a 50 ms pause the outer loop checks
                    ' again, so a reading ends at the first 50 ms gap with no new bytes.
                    While comPort.BytesToRead > 0
                        ' Leggo i caratteri
                        sb.Append(Chr(comPort.ReadChar()))
                    End While

                    ' questo loop legge se ci sono altri caratteri dopo una pausa di 50 ms
                    ' in caso contrario esce
                    Threading.Thread.Sleep(50)
                    ' IMPORTANTISSIMO:
                    ' non fare un loop Do UNTIL bytestoread PERCHE' RISCHI DI FARE UN LOOP INFINITO
                Loop While comPort.BytesToRead > 0

                ' Qui svuoto il buffer con i dati raccolti e avvio la elaborazione come da vb6, passandogli anche il numero che identifica la postazione.
                Dim sTracce As String = sb.ToString()
                ' Parsing runs on a pool thread so this handler returns quickly and clears the
                ' re-entry flag.
                Threading.ThreadPool.QueueUserWorkItem(AddressOf UseReadData, sTracce)

            Catch ex As Exception
                Call IXVEBEX.ReallyCommonCommand.Log(ex, False, "COM=" & comPortNumber.ToString(), False, False)
            Finally
                ' The flag is reset in Finally so that a failed read does not block all later
                ' events.
                Threading.Interlocked.Exchange(alreadyInEvent, 0)
            End Try
        End If


    End Sub
    Private Sub UseReadData(ByVal pReadDataString As Object)

        Try
            ' Creo l'oggetto che serve a contenere le tracce
            Dim hTracce As New Hashtable

            ' Acquisisco i dati dell'oggetto
            Dim sTrimmedRead As String = pReadDataString.ToString()

            ' Drops one leading STX (Chr 2) and one trailing ETX (Chr 3), then trims. For example,
            ' Chr(2) & " %A?%B? " & Chr(3) becomes "%A?%B?".
            If sTrimmedRead.StartsWith(Chr(2).ToString) Then
                sTrimmedRead = sTrimmedRead.Substring(1, sTrimmedRead.Length - 1)
            End If

            If sTrimmedRead.EndsWith(Chr(3).ToString) Then
                sTrimmedRead = sTrimmedRead.Substring(0, sTrimmedRead.Length - 1)
            End If

            sTrimmedRead = sTrimmedRead.Trim()

            ' 08.11.13
            ' Le tracce inviate dal Datore di Lavoro contengono il carattere % usato per separare le tracce anche in testa (iniziali) ed in coda 
            ' Gestisco prima questa eccezione e poi quella principale
            Dim separator() As String
            ' Only a reading that starts with %, ; or + and ends with ? is split on those four
            ' characters, so "%AB?;12?" gives "AB" and "12". Anything else is split on CR or LF. A
            ' CRLF pair yields an empty piece, which is removed.
            If sTrimmedRead.StartsWith("%") OrElse sTrimmedRead.StartsWith(";") OrElse sTrimmedRead.StartsWith("+") Then

                If sTrimmedRead.EndsWith("?") Then
                    separator = sTrimmedRead.Split("%;+?".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
                Else
                    separator = sTrimmedRead.Split(New String() {Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)
                End If

            Else
                separator = sTrimmedRead.Split(New String() {Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)
            End If

            ' Keys start at 1. A blank track does not use up a key, and the loop stops once three
            ' tracks are stored.
            Dim j As Integer = 1
            For i As Integer = 0 To separator.Length - 1
                ' Taglio la traccia di lettura in 3 parti (Chr13 e Chr10 compresi)
                Dim sTracciaH As String = separator(i).Trim()

                If (sTracciaH.Length > 0) Then
                    hTracce.Add(j, sTracciaH)
                    j += 1
                    If (j >= 4) Then
                        Exit For
                    End If
                End If

            Next

            ' DEBUG Stampo i dati letti direttamente dal thread di lettura dalla seriale
            Try
                ' This log is written only in debug builds. Its errors are swallowed so they never
                ' stop the event.
                If IsDebugCompiled() Then
                    ' Stampo i dati letti direttamente dal thread di lettura dalla seriale
                    Dim sTextOut As String = "Stampo i dati letti direttamente dal thread di lettura dalla seriale" & vbCrLf
                    sTextOut &= "Dati grezzi: '" & sTrimmedRead & "'"
                    For Each kvp As Integer In hTracce.Keys
                        sTextOut &= vbCrLf & "Lettura Traccia " & kvp & " = " & hTracce.Item(kvp).ToString()
                    Next
                    IXVEBEX.ErrorLog.Log(sTextOut, Nothing, False, "", True, True, False)
                End If
            Catch ex As Exception

            End Try
            ' 
            EventRising(hTracce)
        Catch ex As Exception
            Call IXVEBEX.ReallyCommonCommand.Log(ex, False, "COM=" & comPortNumber.ToString(), False, False)

        End Try

    End Sub

    ''' <summary>
    ''' Evento
    ''' </summary>
    Protected Overrides Sub EventRising(ByVal tracce As Hashtable)

        ' This runs on a pool thread, so Client.DataReceived is always called off the thread that
        ' created the port.
        Try
            ' Scatena l'evento solo se oggetto acquisito correttamente... quindi esiste
            If Client IsNot Nothing Then
                '
                ' NOTA BENE:
                ' 
                ' ## ATTENZIONE ## TUTTO IL CODICE PER LA LETTURA DEVE STARE NELLE CLASSI "CLIENT" (POPOLATORI DELLE GRIGLIE) ASSOLUTAMENTE NON NELLA RIGA DI TRAFFICO (MAIN)
                Dim tipoRicerca As IISIRS232.enDevices = getDeviceReaded(tracce)

                ' 23.05.2014
                ' Effettuo una copia dei dati dell'ultimo badge letto posizionando l'oggetto in una variabile
                ' accessibile dall'esterno
                Select Case tipoRicerca
                    ' Only the kind that was recognised is updated. An Unknown reading leaves both
                    ' stored values unchanged.
                    Case IISIRS232.enDevices.Badge
                        m_LastReadedBadgeFields = oISIBadge.LastReadedFields
                    Case IISIRS232.enDevices.Barcode
                        m_LastReadedBarcodeFields = oISIBarcode.LastReadedFields
                End Select
                ' 

                Client.DataReceived(tracce, tipoRicerca)

            End If

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia EventRising Error", ex, False, "COM=" & comPortNumber.ToString(), True, False, False)
        End Try

    End Sub
    ''' <summary>
    ''' Riconosce sé è arrivata una lettura Badge, oppure un barcode
    ''' </summary>
    Protected Overrides Function getDeviceReaded(ByVal tracce As Hashtable) As IISIRS232.enDevices

        Try
            ' Valido il Badge
            If oISIBadge.riconosciFormato(tracce) Then
                Return IISIRS232.enDevices.Badge
            ElseIf tracce.ContainsKey(1) Then
                If oISIBarcode.riconosciFormato(tracce(1).ToString()) Then
                    Return IISIRS232.enDevices.Barcode
                End If
            End If

            ' Riporta valore non valido di lettura prodotto IISIRS232
            Return IISIRS232.enDevices.Unknown
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("ISIRS232singolaTraccia getDeviceReaded Error", ex, False, "COM=" & comPortNumber.ToString(), True, False, False)
            Return IISIRS232.enDevices.Unknown
        End Try

    End Function

End Class
