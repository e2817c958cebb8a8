Imports IXVEBEX.ISIConstants

''' <summary>
''' Lettore Badge e/o Barcode collegato alla Porta Seriale in ascolto (NONBLOCKING)
''' </summary>
Public MustInherit Class AbstractSerialPortReader

    ' Porta com in ascolto (inviare un carattere chr(2) per verificare la connessione)
    Protected Overridable Property comPort As IO.Ports.SerialPort

    ' Oggetto Testa' Badge
    Protected oISIBadge As ISIBadge
    ' Oggetto Testa' Barcode
    Protected oISIBarcode As ISIBarcode

    ' Tipi di Barcode riconosciuti sulla corrente Postazione di rilevazione
    Public Property TipoBarcode As ISIBarcode.enTipoBarcode

    ' Destinatario dei dati letti
    Public Property Client As IISIRS232
    ' Numero della porta Com
    Public Property comPortNumber As Int32

    '
    '
    '
    ' ################################################################
    ' INIZIO
    ' ################################################################
    ' 
    ' NOTA BENE:
    ' 
    ' ## ATTENZIONE ## 
    ' LE ROUTINE DI LETTURA ASCII SI TROVANO IN SERIALPORTREADER PERCHE
    ' POSSONO GENERARE UN ERRORE BLOCCANTE DELL'EXE
    '
    ' #################################################################
    ' FINE
    ' ################################################################
    '
    '
    '

    Public MustOverride Sub IniziaRicezione()

    Public MustOverride Sub FineRicezione()

    ''' <summary>
    ''' Receives the tracks keyed 1, 2, 3 in reading order, holding at most three non-blank tracks.
    ''' </summary>
    Protected MustOverride Sub EventRising(ByVal tracce As Hashtable)

    ''' <summary>
    ''' Returns Badge, Barcode or Unknown. Unknown is also returned when the check itself fails.
    ''' </summary>
    Protected MustOverride Function getDeviceReaded(ByVal tracce As Hashtable) As IISIRS232.enDevices

    Protected m_LastReadedBadgeFields As ISIBadge.BadgeFields
    ''' <summary>
    ''' Holds the fields of the last reading recognised as a badge. An Unknown or barcode reading
    ''' leaves the previous value in place.
    ''' </summary>
    ReadOnly Property LastReadedBadgeFields As ISIBadge.BadgeFields
        Get
            LastReadedBadgeFields = m_LastReadedBadgeFields
        End Get
    End Property

    Protected m_LastReadedBarcodeFields As ISIBarcode.BarcodeFields
    ReadOnly Property LastReadedBarcodeFields As ISIBarcode.BarcodeFields
        Get
            LastReadedBarcodeFields = m_LastReadedBarcodeFields
        End Get
    End Property

    ''' <summary>
    ''' Inizializza i componenti riconosciuti (a run-time)
    ''' </summary>
    Public Overridable Sub init()
        ' The badge object is created first. If its constructor throws, oISIBarcode stays Nothing
        ' and the error is only logged.
        Try
            ' Identifica se il Badge è configurato
            oISIBadge = New ISIBadge
            '
            ' Identifica se un Barcode è configurato
            oISIBarcode = New ISIBarcode
            '
        Catch ex As Exception
            ' Segnala del problema (non gestito, ma solo Logger)
            Call IXVEBEX.ReallyCommonCommand.Log(ex, False, "COM=" & comPort.ToString(), True, True)
        End Try

    End Sub
    ''' <summary>
    ''' Visualizza per 5 secondi l'evento di lettura in un pannello delimitato
    ''' </summary>
    Public Sub BlinkPanel(ByVal state As Object)
        ' Runs on a pool thread, so a slow blink never holds up the serial read. The state
        ' argument is not used.
        Try
            Client.BlinkPannello()
        Catch ex As Exception
            ' Segnala del problema (non gestito, ma solo Logger)
            Call IXVEBEX.ReallyCommonCommand.Log(ex, False, "", True, False)
        End Try
    End Sub

    Public Shared Function GetComPortsNumber() As List(Of Integer)
        Dim retListComPorts As New List(Of Integer)

        ' Under Mono on Linux the ports are device paths (/dev/ttyS0), and "COM3" opens the entry COM3 of the working
        ' directory (a link to the device): those entries are this platform's COMn ports, the device paths are skipped.
        For Each strPort As String In IO.Ports.SerialPort.GetPortNames().Concat(IO.Directory.GetFileSystemEntries(".", "COM*").Select(AddressOf IO.Path.GetFileName))
            If Not IsNumeric(strPort.ToUpper().Replace("COM", "")) Then Continue For
            ' Turns names like "COM3" into 3.
            retListComPorts.Add(CType(strPort.ToUpper().Replace("COM", ""), Integer))
        Next
        Return retListComPorts
    End Function

    '
    '
    '
    ' ################################################################
    ' INIZIO
    ' ################################################################
    ' 
    ' NOTA BENE:
    ' 
    ' ## ATTENZIONE ## 
    ' LE ROUTINE DI LETTURA ASCII SI TROVANO IN SERIALPORTREADER PERCHE
    ' POSSONO GENERARE UN ERRORE BLOCCANTE DELL'EXE
    '
    ' #################################################################
    ' FINE
    ' ################################################################
    '
    '
    '
End Class
