Imports System.Drawing
Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Windows.Forms

''' <summary>
''' The library's Windows calls on the stand-in stubs/Win32 (the account .ci/run creates, IXVEBEX_LOGON_USER and
''' _PASSWORD) and the remote-support downloader against a local HTTP server.
''' </summary>
Public Class WindowsCallsTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so setting this in the constructor means every
    ''' test here runs with ErrorLog dialogs turned off.
    ''' </summary>
    Public Sub New()
        ErrorLog.ShowDialogs = False
    End Sub

    <Fact>
    Public Sub CheckMyPassword_TrueForAMachineUsersPassword_FalseForAWrongOne()
        Dim user As String = FtpTests.Setting("IXVEBEX_LOGON_USER", "ixvebexlogon")
        Dim password As String = FtpTests.Setting("IXVEBEX_LOGON_PASSWORD", "ixvebex-logon-test")
        Assert.True(clsCheckUserCredentials.CheckMyPassword(".", user, password))
        ' The wrong password is the right one plus one extra character, so the user and machine
        ' stay the same and only the password changes between the True and False results.
        Assert.False(clsCheckUserCredentials.CheckMyPassword(".", user, password & "x"))
    End Sub

    <Fact>
    Public Sub Win32Util_WritesOnAFormsDeviceContext_AndTheExtentGrowsWithTheText()
        Using f As New Form, gr As Graphics = f.CreateGraphics()
            ' The HDC is borrowed from the Graphics and must be handed back through ReleaseHdc in
            ' Finally. While it is held, GDI+ refuses drawing on that Graphics, so all the text
            ' calls below go through the HDC.
            Dim hdc As IntPtr = gr.GetHdc()
            Try
                Dim font As IntPtr = Win32Util.CreateSystemFont()
                Win32Util.SelectObject(hdc, font)
                Win32Util.SetBkMode(hdc, Win32Util.TRANSPARENT)
                Win32Util.SetTextColor(hdc, Color.Blue)
                ' The font is selected before measuring, so both extents use it. Appending a
                ' second word to the same text must give a greater width, which shows the extent
                ' depends on the text and is not a fixed size.
                Dim one As Size = Win32Util.GetTextExtent(hdc, "Rossi")
                Assert.True(one.Height > 0)
                Assert.True(Win32Util.GetTextExtent(hdc, "Rossi Mario").Width > one.Width)
                Win32Util.TextOut(hdc, 5, 5, "Rossi")
                ' The message starts as "?", so the later check that it equals "" proves DrawText
                ' cleared it rather than leaving it untouched.
                Dim message As String = "?"
                Assert.True(Win32Util.DrawText(hdc, 5, 30, New Rectangle(5, 30, 200, 20), "Rossi Mario", message))
                Assert.Equal("", message)
                ' The font handle from CreateSystemFont is released after the last call that draws
                ' or measures with it.
                Assert.True(Win32Util.DeleteObject(font))
            Finally
                gr.ReleaseHdc(hdc)
            End Try
        End Using
    End Sub

    ''' <summary>A small program that writes "avviato" to the marker file when it runs.</summary>
    Private Shared Function SmallProgram(dir As String, marker As String) As Byte()
        ' Builds a runnable executable with Reflection.Emit: one type whose static Main calls
        ' File.WriteAllText(marker, "avviato"). It is saved into dir, and its bytes are returned
        ' so the local server can send them as the download.
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("Avvio"), AssemblyBuilderAccess.Save, dir)
        Dim type = ab.DefineDynamicModule("Avvio", "Avvio.exe").DefineType("Avvio")
        Dim main = type.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static)
        Dim il = main.GetILGenerator()
        ' The two strings are pushed in the order of WriteAllText(path, contents): the marker path
        ' first, then the text.
        il.Emit(OpCodes.Ldstr, marker)
        il.Emit(OpCodes.Ldstr, "avviato")
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        ' CreateType finishes the type before SetEntryPoint and Save run. The entry point is what
        ' makes the saved Avvio.exe start at Main.
        type.CreateType()
        ab.SetEntryPoint(main)
        ab.Save("Avvio.exe")
        Return File.ReadAllBytes(Path.Combine(dir, "Avvio.exe"))
    End Function

    <Fact>
    Public Sub TeleassistenzaDownloader_DownloadsSavesAndStartsTheProgram_ThenCloses()
        ' The GUID in "N" format (32 hex digits, no dashes) gives each run its own temp folder,
        ' which holds both the built program and the marker it writes.
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "tele-" & Guid.NewGuid.ToString("N"))).FullName
        Dim marker As String = Path.Combine(dir, "avviato.txt")
        Dim program As Byte() = SmallProgram(dir, marker)
        ' Port 0 makes the system pick a free loopback port. The listener is stopped straight away
        ' so HttpListener can bind that port through the URL prefix.
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim url As String = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port & "/"
        free.Stop()
        Using server As New HttpListener
            server.Prefixes.Add(url)
            server.Start()
            ' BeginGetContext is called only once, so the server answers a single request:
            ' whatever path is asked for, it writes the whole program and closes the response.
            server.BeginGetContext(Sub(ar)
                                       Dim c = server.EndGetContext(ar)
                                       c.Response.OutputStream.Write(program, 0, program.Length)
                                       c.Response.Close()
                                   End Sub, Nothing)
            ' The downloader takes its URL from this registry value, so it is pointed at the local
            ' server. Finally puts "" back so later tests do not inherit it.
            ISIRegistry.SetISIKey(ISIRegistry.Chiavi.Formazione, ISIRegistry.vociReg.TeleassistenzaUrl, url & "TeleAssistenza.exe")
            ' a failed download shows a message box: the guard closes it
            Dim guard As New Timer With {.Interval = 30000, .Enabled = True}
            ' Each tick closes every open modal form. A failed download therefore cannot block the
            ' message loop below past 30 seconds.
            AddHandler guard.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(x) x.Modal).ToList().ForEach(Sub(x) x.Close())
            Try
                Dim f As New TeleassistenzaDownloader
                f.Show()
                ' Checking the text and not only whether the file exists ties the marker to the
                ' emitted Main, which writes exactly "avviato".
                Dim started = Function() File.Exists(marker) AndAlso File.ReadAllText(marker) = "avviato"
                Dim until As Date = Now.AddSeconds(30)
                ' DoEvents pumps the message loop so the form's own events run on this thread. The
                ' loop stops once the form has disposed itself and the program has run, or after
                ' 30 seconds; the asserts then show which one failed.
                Do While Not (f.IsDisposed AndAlso started()) AndAlso Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
                Assert.True(f.IsDisposed)
                Assert.True(started())
            Finally
                guard.Dispose()
                ISIRegistry.SetISIKey(ISIRegistry.Chiavi.Formazione, ISIRegistry.vociReg.TeleassistenzaUrl, "")
            End Try
        End Using
        ' Byte equality with the served program shows the download was saved under this fixed temp
        ' name unchanged.
        Assert.Equal(program, File.ReadAllBytes(Path.Combine(Path.GetTempPath(), "TeleAssistenza_VELVOVO.exe")))
    End Sub
End Class
