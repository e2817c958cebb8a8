' Stand-in for System.Management (WMI), the Windows management service, which Mono does not implement. It answers
' the WQL queries "SELECT ... FROM <class> [WHERE <property> = <value>]" for the class the program asks about:
'   Win32_PnPEntity: this machine's serial ports as the program opens them, i.e. each COMn entry of the working
'   directory (a link to a serial device, e.g. to /dev/serial/by-id/usb-Silicon_Labs_CP2102_..._BMU-0N-if00-port0,
'   or one end of a socat pseudo-terminal pair). The device it leads to gives DeviceID (its name, less udev's
'   "-ifNN-portN"), Service ("silabser", Windows' Silicon Labs driver, when the name says Silicon_Labs, else
'   "serial") and Caption ("<DeviceID> (COMn)").
' Any other class fails with "Invalid class", as WMI does for a class it does not know.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ManagementScope
        Public ReadOnly Property Path As String
        Public Property IsConnected As Boolean
        Public Sub New(ByVal path As String)
            _Path = path
        End Sub
        ''' <summary>Only the local machine's cimv2 namespace ("\\.\root\cimv2") is served.</summary>
        Public Sub Connect()
            If Not Regex.IsMatch(Path, "^\\\\(\.|localhost)\\root\\cimv2$", RegexOptions.IgnoreCase) Then Throw New ManagementException("Invalid namespace " & Path)
            IsConnected = True
        End Sub
    End Class

    Public Class ObjectQuery
        Public Property QueryString As String
        Public Sub New(ByVal query As String)
            QueryString = query
        End Sub
    End Class

    Public Class ManagementObject
        Private ReadOnly props As Dictionary(Of String, Object)
        Friend Sub New(ByVal values As Dictionary(Of String, Object))
            props = New Dictionary(Of String, Object)(values, StringComparer.OrdinalIgnoreCase)
        End Sub
        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If Not props.ContainsKey(propertyName) Then Throw New ManagementException("Not found " & propertyName)
                Return props(propertyName)
            End Get
        End Property
        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            Throw New ManagementException("Invalid method " & methodName)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable(Of ManagementObject)
        Private ReadOnly items As List(Of ManagementObject)
        Friend Sub New(ByVal items As List(Of ManagementObject))
            Me.items = items
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
            Return items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly scope As ManagementScope
        Private ReadOnly query As ObjectQuery

        Public Sub New(ByVal queryString As String)
            Me.New(New ManagementScope("\\.\root\cimv2"), New ObjectQuery(queryString))
        End Sub
        Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
            Me.scope = scope
            Me.query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            If Not scope.IsConnected Then scope.Connect()
            Dim m As Match = Regex.Match(query.QueryString, "^\s*SELECT\s+.+?\s+FROM\s+(\w+)(?:\s+WHERE\s+\(?\s*(\w+)\s*=\s*(?:'([^']*)'|""([^""]*)""|(\S+?))\s*\)?)?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ManagementException("Invalid query " & query.QueryString)
            If Not m.Groups(1).Value.Equals("Win32_PnPEntity", StringComparison.OrdinalIgnoreCase) Then Throw New ManagementException("Invalid class " & m.Groups(1).Value)
            Dim rows As IEnumerable(Of ManagementObject) = SerialPorts()
            If m.Groups(2).Success Then
                Dim value As String = m.Groups(3).Value & m.Groups(4).Value & m.Groups(5).Value
                rows = rows.Where(Function(r) String.Equals(CStr(r(m.Groups(2).Value)), value, StringComparison.OrdinalIgnoreCase))
            End If
            Return New ManagementObjectCollection(rows.ToList)
        End Function

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function readlink(ByVal path As String, ByVal buf As Byte(), ByVal size As IntPtr) As IntPtr
        End Function

        ''' <summary>The COMn entries of the working directory, where the program's serial ports live on this platform.</summary>
        Private Shared Function SerialPorts() As IEnumerable(Of ManagementObject)
            Dim rows As New List(Of ManagementObject)
            For Each entry As String In IO.Directory.GetFileSystemEntries(Environment.CurrentDirectory, "COM*")
                Dim port As String = IO.Path.GetFileName(entry).ToUpper
                If Not Regex.IsMatch(port, "^COM\d+$") Then Continue For
                Dim buf(4095) As Byte
                Dim n As Integer = readlink(entry, buf, New IntPtr(buf.Length)).ToInt32
                Dim device As String = If(n > 0, IO.Path.GetFileName(Text.Encoding.UTF8.GetString(buf, 0, n)), port)
                device = Regex.Replace(device, "-if\d+-port\d+$", "")
                rows.Add(New ManagementObject(New Dictionary(Of String, Object) From {
                    {"DeviceID", device}, {"Name", device & " (" & port & ")"}, {"Caption", device & " (" & port & ")"},
                    {"Service", If(device.IndexOf("Silicon_Labs", StringComparison.OrdinalIgnoreCase) >= 0, "silabser", "serial")}}))
            Next
            Return rows
        End Function
    End Class

End Namespace
