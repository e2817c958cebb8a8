Imports System.Threading
Imports RilevazionePresenze
Imports RilevazionePresenze.Presenze.Rilevazione

''' <summary>
''' A virtual reader: a socat pseudo-terminal pair whose program end is the entry COMn of the working directory (the
''' port the program opens as "COMn" here) and whose device end, readerN, takes what the device would send. A device
''' name puts the pty under that name, with COMn linking to it, as a real reader is linked by its /dev/serial/by-id name.
''' </summary>
Friend Class VirtualReader
    Implements IDisposable
    Private ReadOnly socat As Process
    Private ReadOnly links As New List(Of String)

    Public Sub New(ByVal port As Integer, Optional ByVal device As String = Nothing)
        ' Without a device the pty is linked as COMn directly. With a device name the pty takes
        ' that name, and COMn becomes a symlink to it.
        Dim target As String = If(device, "COM" & port)
        ' All three names are kept for Dispose. Without a device, target and COMn are the same
        ' entry, and the second delete finds nothing, which File.Delete allows.
        links.AddRange({target, "reader" & port, "COM" & port})
        ' Both ends are raw with echo off, so the bytes written to readerN reach the program end
        ' unchanged.
        socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & target & " pty,raw,echo=0,link=reader" & port) With {.UseShellExecute = False})
        ' socat creates its links after it starts, so this waits up to 5 s for both to appear.
        Assert.True(ReadersTests.WaitFor(Function() File.Exists("reader" & port) AndAlso File.Exists(target)), "socat")
        If device IsNot Nothing Then Process.Start("ln", "-s " & device & " COM" & port).WaitForExit()
        Me.Port = port
    End Sub

    Public ReadOnly Port As Integer

    Public Sub Send(ByVal data As String)
        ' The device end is opened, written and closed for each send, so each string goes out in
        ' full before Send returns.
        Using s As New FileStream("reader" & Port, FileMode.Open, FileAccess.Write)
            ' ASCII maps characters above 127 to "?". The control characters Chr(2) and Chr(3)
            ' pass as single bytes.
            Dim b = Text.Encoding.ASCII.GetBytes(data)
            s.Write(b, 0, b.Length)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.Kill()
        ' The test waits for socat to exit before the links it made are removed.
        socat.WaitForExit()
        For Each l In links
            File.Delete(l)
        Next
    End Sub
End Class

''' <summary>The readers' classes on virtual readers, and the barcode formats, with the reader options in PresenzeDb.</summary>
Public Class ReadersTests
    Implements IDisposable, IISIRS232

    Private Const CF As String = "RSSMRA80E12F205L"
    Private ReadOnly dbs As New TestDatabases()
    ''' <summary>
    ''' The constructor moves into dbs.Folder because VirtualReader creates its links by relative
    ''' name. The old directory is restored in Dispose.
    ''' </summary>
    Private ReadOnly oldDir As String = Environment.CurrentDirectory
    ''' <summary>
    ''' An AutoResetEvent releases one WaitOne per Set, so each send in a test waits for its own
    ''' callback.
    ''' </summary>
    Private ReadOnly received As New AutoResetEvent(False)
    Private lastTracce As Hashtable
    Private lastDevice As IISIRS232.enDevices

    Public Sub New()
        Environment.CurrentDirectory = dbs.Folder
        Opzioni(False, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = oldDir
        dbs.Dispose()
    End Sub

    ''' <summary>
    ''' Polls every 50 ms until the condition holds or ms is exceeded (5000 by default). It returns
    ''' False instead of throwing, so callers can assert with their own message.
    ''' </summary>
    Friend Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim t = Stopwatch.StartNew()
        While Not condition()
            If t.ElapsedMilliseconds > ms Then Return False
            Thread.Sleep(50)
        End While
        Return True
    End Function

    Private Sub Opzioni(ByVal tesserinoSanitario As Boolean, ByVal mifare As Boolean)
        ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "ReadTesserinoSanitario", tesserinoSanitario.ToString, "", " ", False)
        ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "BadgeContactlessMifare", mifare.ToString, "", " ", False)
        ' Unlike the badge-only helper, this also refreshes ISIBarcode, whose health-card barcode
        ' the later tests depend on.
        ISIBarcode.ReadTesserinoSanitario(True)
        ISIBadge.ReadTesserinoSanitario(True)
        ISIBadge.ReadMifare1k(True)
    End Sub

    Public Sub DataReceived(ByVal tracce As Hashtable, ByVal device As IISIRS232.enDevices) Implements IISIRS232.DataReceived
        ' The table is cloned, so later changes by the reader cannot alter what the test checks.
        lastTracce = CType(tracce.Clone(), Hashtable)
        lastDevice = device
        ' The event is set after both fields are written, so the test thread reads them only after
        ' WaitOne returns.
        received.Set()
    End Sub

    Public Sub BlinkPannello() Implements IISIRS232.BlinkPannello
    End Sub

    <Fact>
    Public Sub SerialPortReader_ParsesWhatTheVirtualReaderSends()
        Using reader As New VirtualReader(71)
            ' Port 71 must be listed because of the COM71 entry that VirtualReader made in the
            ' working directory.
            Assert.Contains(71, AbstractSerialPortReader.GetComPortsNumber())
            Dim r As New SerialPortReader With {.Client = Me, .comPortNumber = 71}
            r.init()
            r.IniziaRicezione()
            Try
                ' The frame is framed by Chr(2) and Chr(3). Track 1 follows "%" up to "?", and
                ' track 2 follows ";" up to "?". This is expected to give track 2 "1001" plus the
                ' code and name.
                reader.Send(Chr(2) & "%" & CF & "ROSSI  MARIO?;1001?" & Chr(3))
                Assert.True(received.WaitOne(5000))
                Assert.Equal(IISIRS232.enDevices.Badge, lastDevice)
                Assert.Equal("1001", lastTracce(2))
                Assert.Equal(CF, r.LastReadedBadgeFields.CodiceFiscale)
                Assert.Equal("MARIO", r.LastReadedBadgeFields.Nome)

                ' A line ended by CRLF is read as a barcode, and its card code is expected as
                ' "000102".
                reader.Send("2000000001029" & vbCrLf)
                Assert.True(received.WaitOne(5000))
                Assert.Equal(IISIRS232.enDevices.Barcode, lastDevice)
                Assert.Equal("000102", r.LastReadedBarcodeFields.CodiceTessera)

                ' An unknown line still reaches DataReceived, tagged Unknown. The barcode fields
                ' keep the previous read's "000102".
                reader.Send("12345" & vbCrLf)                              ' no known format
                Assert.True(received.WaitOne(5000))
                Assert.Equal(IISIRS232.enDevices.Unknown, lastDevice)
                Assert.Equal("000102", r.LastReadedBarcodeFields.CodiceTessera)
            Finally
                ' Receiving stops even when an assert fails, before Using disposes the virtual
                ' reader.
                r.FineRicezione()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DoorPanel_RaisesTheHealthCardBarcode()
        ' The panel raises the health-card event only with its option on.
        Opzioni(True, False)
        Using reader As New VirtualReader(74), pnl As New pnlPorta
            Dim read As ISIBarcode.BarcodeFields = Nothing
            AddHandler pnl.BarcodeTesserinoSanitarioRead, Sub(s, f)
                                                              read = f
                                                              received.Set()
                                                          End Sub
            pnl.InitLettorePorta(74)
            pnl.IniziaRicezione()
            Try
                ' The code is sent in lower case and expected back in upper case.
                reader.Send(CF.ToLower & vbCrLf)
                Assert.True(received.WaitOne(5000))
                Assert.Equal(CF, read.CodiceFiscale)
                Assert.True(read.CodiceFiscaleLettoDaTesserinoSanitario)
            Finally
                pnl.FineRicezione()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Mifare1kReader_FoundThroughWmiAndReadingTheCard()
        Opzioni(False, True)
        ' Port 72 is published under a Silicon Labs adapter name, while 73 is a plain pty. The
        ' driver must accept only the first.
        Using bmu As New VirtualReader(72, "usb-Silicon_Labs_CP2102_USB_to_UART_Bridge_Controller_BMU-0N-if00-port0"), plain As New VirtualReader(73)
            Dim driver = IXVEBEX.Mifare_1k.clsRFID_Mifare1k_SilabsDriver.GetInstance(False)
            driver.RefreshPoolReadersWriters()
            Assert.True(driver.ContainsPort(72))
            Assert.False(driver.ContainsPort(73))                      ' a plain serial reader, not a Silicon Labs one
            Dim r As New SerialPortReaderMifare1k(driver.GetRFIDManager(72)) With {.Client = Me, .comPortNumber = 72}
            r.init()
            r.IniziaRicezione()
            Try
                ' The reply carries the code's ASCII bytes as hex, and the reader is expected to
                ' turn them back into the code.
                bmu.Send("CARD 4=" & IXVEBEX.Mifare_1k.BMU01.ToHexString(Text.Encoding.ASCII.GetBytes(CF)) & vbCrLf)
                Assert.True(received.WaitOne(5000))
                Assert.Equal(IISIRS232.enDevices.Badge, lastDevice)
                Assert.Equal(CF, r.LastReadedBadgeFields.CodiceFiscale)
            Finally
                r.FineRicezione()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Barcode_EachFormatAndMalformedReads()
        Dim b As New ISIBarcode
        ' Surrounding spaces are allowed. Fourteen digits split into edition "000001" = 1 and
        ' person "12345678".
        Assert.True(b.riconosciFormato(" 00000112345678 "))                 ' application: edition 6 digits, person 8
        Assert.Equal(ISIBarcode.enTipoBarcode.BarcodeApplicativo, b.LastReadedFields.BarcodeType)
        Assert.Equal(1, b.LastReadedFields.IDEdizione)
        Assert.Equal(12345678, b.LastReadedFields.IDPersona)
        ' Ten digits are read as a portal registration number.
        Assert.True(b.riconosciFormato("1000000002"))                       ' portal registration
        Assert.Equal(1000000002, b.LastReadedFields.PortaleIDIscrizione)
        ' Twelve digits split into edition "000001" and booking "912345".
        Assert.True(b.riconosciFormato("000001912345"))                     ' XML booking: edition 6 digits, booking 6
        Assert.Equal(ISIBarcode.enTipoBarcode.BarcodeXML, b.LastReadedFields.BarcodeType)
        Assert.Equal(912345, b.LastReadedFields.NumPrenotazioneXML)
        Assert.True(b.riconosciFormato("2000000001029"))                    ' EAN13 card
        Assert.Equal("000102", b.LastReadedFields.CodiceTessera)

        ' A health-card code is refused as a barcode while its option is off.
        Assert.False(b.riconosciFormato(CF))                                ' health card, option off
        Opzioni(True, False)
        Assert.True(b.riconosciFormato(CF.ToLower))
        Assert.Equal(ISIBarcode.enTipoBarcode.BarcodeTesserinoSanitario, b.LastReadedFields.BarcodeType)
        Assert.Equal(CF, b.LastReadedFields.CodiceFiscale)

        Assert.False(b.riconosciFormato("RSSMRA80E12F205X"))                ' wrong check letter
        Assert.False(b.riconosciFormato("RSSMRA80E12F205-"))
        Assert.False(b.riconosciFormato("0000011234567A"))                  ' a letter in a numeric format
        ' 9999999999 is larger than Integer.MaxValue (2147483647), so it is refused rather than
        ' overflowing.
        Assert.False(b.riconosciFormato("9999999999"))                      ' portal number past Integer
        Assert.False(b.riconosciFormato(""))
        ' After the refused empty string, the type falls back to BarcodeUnknow.
        Assert.Equal(ISIBarcode.enTipoBarcode.BarcodeUnknow, b.LastReadedFields.BarcodeType)
        ' Nothing is refused without an exception.
        Assert.False(b.riconosciFormato(Nothing))
    End Sub
End Class
