' Stand-in for BMU01, the device wrapper of the BMU-01 Mifare 1k RFID reader (a USB-serial COM port) that
' IXVEBEX.Mifare_1k.clsRFID_Mifare1k_SilabsDriver and SerialPortReaderMifare1k call. It drives a virtual
' reader on the COM port (for instance one end of a socat pseudo-terminal pair) with this line protocol,
' ASCII lines ended by CR and/or LF:
'   reader -> program   CARD [K=<key A, 12 hex digits>] <block>=<up to 32 hex digits> ...
'                       a card comes to the reader, with its key A (FFFFFFFFFFFF when not given) and the
'                       16-byte blocks it holds (numbered 0-63; a block not given reads as zeros). The card
'                       is taken away once a block holding data has been read from it: one tap, one reading.
'                       Example, the fiscal code RSSMRA80A01H501U in block 4:
'                       CARD 4=5253534D524138304130314835303155
'   program -> reader   LED <n> (the light, sent when it changes), OK and KO (the outcome of a reading);
'                       the virtual reader may ignore them.
' A call returns 0 when done, 1 when not (no card, wrong key, block outside the authenticated sector,
' reader not connected).
Imports System.Runtime.InteropServices

Namespace IXVEBEX.Mifare_1k
    Public Class BMU01

        Private Const Fallito As Integer = 1
        Private Const TempoRisposta As Integer = 100   ' ms: a request waits this long for the reader when it has sent nothing

        Private Class Tessera
            Public Chiave As Byte() = ToDigitsBytes("FFFFFFFFFFFF")
            Public Blocchi As New Dictionary(Of Integer, Byte())
        End Class

        Private port As IO.Ports.SerialPort
        Private ricevuto As String = ""
        Private tesseraPresente As Tessera
        Private settoreAutenticato As Integer = -1
        Private ultimoLed As Integer = -1

        Public ReadOnly Property COMPortName As String
        Public ReadOnly Property COMPortNr As Integer
        Public ReadOnly Property baudRateCOMPort As Integer
        ''' <summary>The handle of the connected device (its port number), -1 when not connected.</summary>
        Public ReadOnly Property icDev As Integer = -1
        Public ReadOnly Property connectedPort As Boolean
        Public Property RequestPhasePassed As Boolean
        ''' <summary>Key A of the cards, as hex digits.</summary>
        Public Property authenticationKey As String = "FFFFFFFFFFFF"

        Public Sub New(ByVal parCOMPortName As String, ByVal parCOMPortNr As Integer, ByVal parBaudRate As Integer)
            _COMPortName = parCOMPortName
            _COMPortNr = parCOMPortNr
            _baudRateCOMPort = parBaudRate
        End Sub

        Public Function ConnectPortAndDevice(ByVal parCOMPortNr As Integer, ByVal parBaudRate As Integer) As Integer
            DisconnectPortAndDevice()
            Try
                port = New IO.Ports.SerialPort("COM" & parCOMPortNr.ToString, parBaudRate) With {.NewLine = vbCrLf, .WriteTimeout = 500}
                port.Open()
            Catch ex As Exception
                port.Dispose()
                port = Nothing
                Return Fallito
            End Try
            _icDev = parCOMPortNr
            _connectedPort = True
            Return 0
        End Function

        Public Sub DisconnectPortAndDevice()
            If port IsNot Nothing Then
                port.Close()
                port.Dispose()
                port = Nothing
            End If
            _connectedPort = False
            _icDev = -1
            ricevuto = ""
            tesseraPresente = Nothing
            ultimoLed = -1
        End Sub

        Public Sub BMU01LedLight(ByVal parIcDev As Integer, ByVal colore As Integer)
            If colore <> ultimoLed AndAlso Invia(parIcDev, "LED " & colore.ToString) Then ultimoLed = colore
        End Sub

        Public Sub OperationOK(ByVal parIcDev As Integer)
            Invia(parIcDev, "OK")
        End Sub

        Public Sub OperationKO(ByVal parIcDev As Integer)
            Invia(parIcDev, "KO")
        End Sub

        ''' <summary>Looks for a card on the reader; RequestPhasePassed tells whether one answered.</summary>
        Public Function RequestPhase_MifareOneS50(ByVal parIcDev As Integer) As Integer
            If Not Collegato(parIcDev) Then Return Fallito
            LeggiDalLettore()
            settoreAutenticato = -1
            RequestPhasePassed = tesseraPresente IsNot Nothing
            Return If(RequestPhasePassed, 0, Fallito)
        End Function

        ''' <summary>Authenticates the sector of the block with the 6-byte key at parKey (mode &amp;H60 key A, &amp;H61 key B).</summary>
        Public Function Authentication_MifareOneS50(ByVal parIcDev As Integer, ByVal mode As Byte, ByVal block As Integer, ByVal parKey As IntPtr) As Integer
            If Not Collegato(parIcDev) OrElse tesseraPresente Is Nothing OrElse (mode <> &H60 AndAlso mode <> &H61) Then Return Fallito
            Dim chiave(5) As Byte
            Marshal.Copy(parKey, chiave, 0, 6)
            If Not chiave.SequenceEqual(tesseraPresente.Chiave) Then Return Fallito
            settoreAutenticato = block \ 4
            Return 0
        End Function

        ''' <summary>Copies the 16 bytes of a block of the authenticated sector to parData.</summary>
        Public Function Read_MifareOneS50(ByVal parIcDev As Integer, ByVal block As Integer, ByVal parData As IntPtr, ByRef parAddress As Byte) As Integer
            If Not Collegato(parIcDev) OrElse tesseraPresente Is Nothing OrElse block \ 4 <> settoreAutenticato Then Return Fallito
            Dim dati(15) As Byte
            If tesseraPresente.Blocchi.ContainsKey(block) Then dati = tesseraPresente.Blocchi(block)
            Marshal.Copy(dati, 0, parData, 16)
            If dati.Any(Function(b) b <> 0) Then tesseraPresente = Nothing
            Return 0
        End Function

        Public Shared Function ToDigitsBytes(ByVal hex As String) As Byte()
            hex = hex.Trim
            If hex.Length Mod 2 <> 0 Then Throw New FormatException("Numero dispari di cifre esadecimali: " & hex)
            Return Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
        End Function

        Public Shared Function ToHexString(ByVal data As Byte()) As String
            Return BitConverter.ToString(data).Replace("-", "")
        End Function

        ''' <summary>The text held in hex digits, one character a byte, leaving out the zero bytes of the padding.</summary>
        Public Shared Function DataHexToString(ByVal hex As String) As String
            Return New String(ToDigitsBytes(hex).Where(Function(b) b <> 0).Select(Function(b) ChrW(b)).ToArray())
        End Function

        Private Function Collegato(ByVal parIcDev As Integer) As Boolean
            Return connectedPort AndAlso parIcDev = icDev AndAlso port IsNot Nothing AndAlso port.IsOpen
        End Function

        Private Function Invia(ByVal parIcDev As Integer, ByVal riga As String) As Boolean
            If Not Collegato(parIcDev) Then Return False
            Try
                port.WriteLine(riga)
                Return True
            Catch ex As TimeoutException
                Return False   ' nobody reads the reader's side
            End Try
        End Function

        ''' <summary>Takes the complete lines the reader has sent; waits TempoRisposta when it has sent nothing.</summary>
        Private Sub LeggiDalLettore()
            If port.BytesToRead = 0 Then Threading.Thread.Sleep(TempoRisposta)
            If port.BytesToRead > 0 Then ricevuto &= port.ReadExisting()
            Dim fine As Integer = ricevuto.LastIndexOfAny(vbCrLf.ToCharArray)
            If fine < 0 Then Exit Sub
            Dim righe As String() = ricevuto.Substring(0, fine).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            ricevuto = ricevuto.Substring(fine + 1)
            For Each riga As String In righe
                Dim parti As String() = riga.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If parti.Length = 0 OrElse parti(0).ToUpper <> "CARD" Then Continue For
                Dim t As New Tessera
                For Each parte As String In parti.Skip(1)
                    Dim kv As String() = parte.Split("="c)
                    If kv(0).ToUpper = "K" Then
                        t.Chiave = ToDigitsBytes(kv(1))
                    Else
                        Dim blocco(15) As Byte
                        Dim dati As Byte() = ToDigitsBytes(kv(1))
                        Array.Copy(dati, blocco, Math.Min(16, dati.Length))
                        t.Blocchi(CInt(kv(0))) = blocco
                    End If
                Next
                tesseraPresente = t
            Next
        End Sub

    End Class
End Namespace
