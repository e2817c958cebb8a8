Imports System.IO
Imports System.Net

''' <summary>
''' One FTP session over the framework's FtpWebRequest. It keeps the server, the credentials, the
''' current remote directory and the transfer mode; each command is one request in the session's own
''' connection group, which CloseConnection closes. MessageString holds the server's last reply.
''' Names and directories starting with "/" are absolute, the others are relative to the current
''' directory; "." (or "") as starting directory is the user's login directory.
''' </summary>
Public Class clsFTP

    Private ReadOnly mRemoteHost As String
    Private ReadOnly mUser As String
    Private ReadOnly mPassword As String
    Private ReadOnly mPort As Integer
    Private ReadOnly mTimeout As Integer
    Private ReadOnly mReadWriteTimeout As Integer
    Private ReadOnly mGroup As String = Guid.NewGuid.ToString("N")
    ''' <summary>"" is the login directory; an absolute directory starts with "/".</summary>
    Private mRemotePath As String = ""
    Private mBinary As Boolean = False
    Private mMessage As String = ""
    Private mLength As Long

    ''' <param name="timeout">milliseconds to wait for the server's reply to a command</param>
    ''' <param name="readWriteTimeout">milliseconds to wait on a transfer's data</param>
    Public Sub New(ByVal remoteHost As String, ByVal remotePath As String, ByVal user As String, ByVal password As String,
                   ByVal remotePort As Integer, ByVal timeout As Integer, ByVal readWriteTimeout As Integer)
        mRemoteHost = remoteHost
        mUser = user
        mPassword = password
        mPort = remotePort
        mTimeout = timeout
        mReadWriteTimeout = readWriteTimeout
        mRemotePath = Resolve(If(remotePath, ""))
    End Sub

    Public ReadOnly Property RemoteHost As String
        Get
            Return mRemoteHost
        End Get
    End Property

    ''' <summary>The server's last reply (code and text), or the error when no reply came.</summary>
    Public ReadOnly Property MessageString As String
        Get
            Return mMessage
        End Get
    End Property

    ''' <summary>
    ''' Logs in and enters the starting directory: False when the server refuses the user or the
    ''' directory, or cannot be reached; MessageString tells which.
    ''' </summary>
    Public Function Login() As Boolean
        Return ChangeDirectory(".")
    End Function

    Public Sub SetBinaryMode(ByVal binaryMode As Boolean)
        mBinary = binaryMode
    End Sub

    ''' <summary>False (the current directory unchanged) when the directory cannot be entered.</summary>
    Public Function ChangeDirectory(ByVal remoteDir As String) As Boolean
        Dim target As String = Resolve(remoteDir)
        Try
            Send(WebRequestMethods.Ftp.ListDirectory, UriOf(target, True))
            mRemotePath = target
            Return True
        Catch ex As WebException
            Return False
        End Try
    End Function

    Public Function CreateDirectory(ByVal remoteDir As String) As Boolean
        Try
            Send(WebRequestMethods.Ftp.MakeDirectory, UriOf(Resolve(remoteDir), False))
            Return True
        Catch ex As WebException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the local file under its own name, or remoteFileName. With resumeUpload, a shorter remote
    ''' file of that name is completed from its length instead of being sent again. Throws on failure.
    ''' </summary>
    Public Sub UploadFile(ByVal fileName As String, Optional ByVal resumeUpload As Boolean = False, Optional ByVal remoteFileName As String = "")
        If remoteFileName = "" Then remoteFileName = Path.GetFileName(fileName)
        Dim uri As String = UriOf(Resolve(remoteFileName), False)
        Using local As New FileStream(fileName, FileMode.Open, FileAccess.Read)
            Dim offset As Long = 0
            If resumeUpload Then
                Try
                    offset = GetFileSize(remoteFileName)
                Catch ex As WebException
                End Try
            End If
            If offset > 0 AndAlso offset <= local.Length Then
                local.Seek(offset, SeekOrigin.Begin)
                Send(WebRequestMethods.Ftp.AppendFile, uri, local)
            Else
                Send(WebRequestMethods.Ftp.UploadFile, uri, local)
            End If
        End Using
    End Sub

    ''' <summary>Writes the remote file to localFile; a failed transfer leaves no local file. Throws on failure.</summary>
    Public Sub DownloadFile(ByVal remoteFileName As String, ByVal localFileName As String)
        Dim local As New FileStream(localFileName, FileMode.Create, FileAccess.Write)
        Try
            Send(WebRequestMethods.Ftp.DownloadFile, UriOf(Resolve(remoteFileName), False), Nothing, local)
            local.Close()
        Catch
            local.Close()
            File.Delete(localFileName)
            Throw
        End Try
    End Sub

    Public Function GetFileSize(ByVal remoteFileName As String) As Long
        Dim uri As String = UriOf(Resolve(remoteFileName), False)
        Try
            Send(WebRequestMethods.Ftp.GetFileSize, uri)
            Return mLength
        Catch ex As WebException When ex.Status = WebExceptionStatus.ProtocolError
            ' Some servers refuse SIZE (pyftpdlib does in ASCII mode, and Mono sends no TYPE before
            ' it): the size column of the file's listing stands in, "-rw-r--r-- 1 own grp SIZE ..."
            ' on Unix servers, "date time SIZE name" on Windows ones.
            Dim f() As String = Send(WebRequestMethods.Ftp.ListDirectoryDetails, uri).Split(New Char() {" "c, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Return CLng(If(f(0).StartsWith("-"), f(4), f(2)))
        End Try
    End Function

    ''' <summary>
    ''' The names the server lists for mask (a file name, a pattern or a directory) in the current
    ''' directory; none when nothing matches. Throws on other failures.
    ''' </summary>
    Public Function GetFileList(ByVal mask As String) As String()
        Try
            Dim uri As String = If(mask = "", UriOf(mRemotePath, True), UriOf(Resolve(mask), False))
            Return Send(WebRequestMethods.Ftp.ListDirectory, uri).Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        Catch ex As WebException When TypeOf ex.Response Is FtpWebResponse AndAlso
            (CType(ex.Response, FtpWebResponse).StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable OrElse
             CType(ex.Response, FtpWebResponse).StatusCode = FtpStatusCode.ActionNotTakenFileUnavailableOrBusy)
            Return New String() {}
        End Try
    End Function

    ''' <summary>Throws when the server does not delete the file.</summary>
    Public Sub DeleteFile(ByVal remoteFileName As String)
        Send(WebRequestMethods.Ftp.DeleteFile, UriOf(Resolve(remoteFileName), False))
    End Sub

    ''' <summary>Ends the session: the connections kept open for it are closed.</summary>
    Public Sub CloseConnection()
        ServicePointManager.FindServicePoint(New Uri(UriOf("", True))).CloseConnectionGroup(mGroup)
        frmLogFtp.LogFtpMessage("Connessione chiusa: " & mRemoteHost)
    End Sub

    ''' <summary>Example: in "/data", "in/../out" gives "/data/out" and "/x" gives "/x".</summary>
    Private Function Resolve(ByVal name As String) As String
        Dim full As String = If(name.StartsWith("/") OrElse mRemotePath = "", name, mRemotePath & "/" & name)
        Dim parts As New List(Of String)
        For Each p As String In full.Split("/"c)
            If p = ".." AndAlso parts.Count > 0 AndAlso parts(parts.Count - 1) <> ".." Then
                parts.RemoveAt(parts.Count - 1)
            ElseIf p <> "" AndAlso p <> "." Then
                parts.Add(p)
            End If
        Next
        Return If(full.StartsWith("/"), "/", "") & String.Join("/", parts)
    End Function

    ''' <summary>The request address: "%2F" makes the path absolute, otherwise it is under the login directory.</summary>
    Private Function UriOf(ByVal remotePath As String, ByVal isDirectory As Boolean) As String
        Dim parts = remotePath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(p) Uri.EscapeDataString(p))
        Dim result As String = "ftp://" & mRemoteHost & ":" & mPort.ToString & "/" & If(remotePath.StartsWith("/"), "%2F", "") & String.Join("/", parts)
        If isDirectory AndAlso Not result.EndsWith("/") Then result &= "/"
        Return result
    End Function

    ''' <summary>
    ''' Sends one command; upload copies source to the server, a download goes to target, any other
    ''' reply data comes back as text. Keeps the reply in MessageString, also when it is an error.
    ''' </summary>
    Private Function Send(ByVal method As String, ByVal uri As String, Optional ByVal source As Stream = Nothing, Optional ByVal target As Stream = Nothing) As String
        Dim request As FtpWebRequest = CType(WebRequest.Create(uri), FtpWebRequest)
        request.Method = method
        request.Credentials = New NetworkCredential(mUser, mPassword)
        request.UseBinary = mBinary
        request.UsePassive = True
        request.KeepAlive = True
        request.ConnectionGroupName = mGroup
        request.Timeout = mTimeout
        request.ReadWriteTimeout = mReadWriteTimeout
        frmLogFtp.LogFtpMessage(method & " " & uri)
        Try
            If source IsNot Nothing Then
                Using s As Stream = request.GetRequestStream()
                    source.CopyTo(s)
                End Using
            End If
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                Dim text As String = ""
                Using data As Stream = response.GetResponseStream()
                    If target IsNot Nothing Then data.CopyTo(target) Else text = New StreamReader(data).ReadToEnd()
                End Using
                mLength = response.ContentLength
                mMessage = response.StatusDescription.Trim
                frmLogFtp.LogFtpMessage(mMessage)
                Return text
            End Using
        Catch ex As WebException
            Dim reply As FtpWebResponse = TryCast(ex.Response, FtpWebResponse)
            mMessage = If(reply?.StatusDescription, ex.Message).Trim
            frmLogFtp.LogFtpMessage(mMessage)
            Throw
        End Try
    End Function

End Class
