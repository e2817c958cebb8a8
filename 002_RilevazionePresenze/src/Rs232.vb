''' <summary>
''' The serial port that ISIRS232SingolaTraccia reads through, over System.IO.Ports.SerialPort: the port is
''' chosen by number (COMn), Read(n) waits up to Timeout ms for n bytes (-1 waits for ever) and throws
''' "Read Timeout." when they don't come; the bytes read are then in InputStreamString.
''' </summary>
Public Class Rs232

    Public Enum DataParity
        Parity_None = IO.Ports.Parity.None
    End Enum

    Public Enum DataStopBit
        StopBit_1 = IO.Ports.StopBits.One
    End Enum

    ''' <summary>RXAbort ends a pending read (Read here is synchronous, so none is pending); RXClear empties the input.</summary>
    Public Enum PurgeBuffers
        RXAbort
        RXClear
    End Enum

    Private ReadOnly serial As New IO.Ports.SerialPort
    Private m_InputStreamString As String = ""

    Public Property Port As Integer
    Public Property BaudRate As Integer = 9600
    Public Property DataBit As Integer = 8
    Public Property StopBit As DataStopBit = DataStopBit.StopBit_1
    Public Property Parity As DataParity = DataParity.Parity_None

    Public Property Timeout As Integer
        Get
            Return serial.ReadTimeout
        End Get
        Set(ByVal value As Integer)
            serial.ReadTimeout = value
        End Set
    End Property

    Public Property Dtr As Boolean
        Get
            Return serial.DtrEnable
        End Get
        Set(ByVal value As Boolean)
            serial.DtrEnable = value
        End Set
    End Property

    Public Property Rts As Boolean
        Get
            Return serial.RtsEnable
        End Get
        Set(ByVal value As Boolean)
            serial.RtsEnable = value
        End Set
    End Property

    Public ReadOnly Property InputStreamString As String
        Get
            Return m_InputStreamString
        End Get
    End Property

    Public Sub Open()
        serial.PortName = "COM" & Port.ToString
        serial.BaudRate = BaudRate
        serial.DataBits = DataBit
        serial.StopBits = CType(StopBit, IO.Ports.StopBits)
        serial.Parity = CType(Parity, IO.Ports.Parity)
        serial.Open()
    End Sub

    Public Sub Close()
        If serial.IsOpen Then serial.Close()
    End Sub

    ''' <summary>Reads count bytes into InputStreamString (one character a byte) and returns how many came.</summary>
    Public Function Read(ByVal count As Integer) As Integer
        Dim data(count - 1) As Byte
        Dim letti As Integer = 0
        Try
            While letti < count
                letti += serial.Read(data, letti, count - letti)
            End While
        Catch ex As TimeoutException
            Throw New TimeoutException("Read Timeout.", ex)
        End Try
        m_InputStreamString = Text.Encoding.GetEncoding(28591).GetString(data, 0, letti)
        Return letti
    End Function

    Public Sub PurgeBuffer(ByVal Mode As PurgeBuffers)
        If Mode = PurgeBuffers.RXClear AndAlso serial.IsOpen Then serial.DiscardInBuffer()
    End Sub

    Public Sub ClearInputBuffer()
        PurgeBuffer(PurgeBuffers.RXClear)
        m_InputStreamString = ""
    End Sub

End Class
