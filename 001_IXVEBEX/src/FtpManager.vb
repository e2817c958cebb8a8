' Wraps the clsFTP base class so callers such as FtpCommander can build one connected session per
' operation. The constructor logs in and sets the transfer mode. The remaining methods pass
' uploads, deletes and closing through to the base class, letting its exceptions propagate. File
' existence is decided by listing, and deletion is checked the same way before and after.
Option Compare Text

Imports System
Imports System.Collections.Specialized
Public Class FtpManager
    Inherits clsFTP


    ''' <summary>
    ''' remoteDir defaults to "." and the port to 21. SetBinaryMode runs only when Login returns
    ''' True; otherwise the object is still returned, and the caller learns of the problem from
    ''' later calls.
    ''' </summary>
    Public Sub New(ByVal server As String, ByVal user As String, ByVal password As String, Optional ByVal remoteDir As String = ".", Optional ByVal remotePort As Int32 = 21, Optional ByVal binaryMode As Boolean = True)
        MyBase.New(server, remoteDir, user, password, remotePort, 60000, 60000)
        If Login() Then SetBinaryMode(binaryMode)
    End Sub

    Public Function UploadFtp(ByVal fileName As String) As Boolean
        Try
            UploadFile(fileName)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uploads the elements in index order, using each one's ToString. The first exception stops
    ''' the loop, so later files are not sent.
    ''' </summary>
    Public Sub UploadFtp(ByVal filesName As Array)
        Dim index As Integer
        Try
            For index = 0 To filesName.Length - 1
                UploadFtp(filesName.GetValue(index).ToString)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns False without deleting when the name is not found. Otherwise it deletes, then lists
    ''' again and returns True only if the name no longer counts as existing.
    ''' </summary>
    Public Function DeleteFtp(ByVal fileName As String) As Boolean
        Dim mList As Specialized.StringCollection = New Specialized.StringCollection
        Try
            If Me.ExistFileFTP(fileName) Then
                DeleteFile(fileName)
            Else
                Return False
            End If
            Return Not ExistFileFTP(fileName)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Sub CloseFtpConnection()
        Try
            CloseConnection()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Example: a listing of ".", "..", "a.txt " trims to one entry, so the result is True; two or
    ''' more matches give False. Listing errors are logged and also return False, so a failed
    ''' listing looks the same as a missing file.
    ''' </summary>
    Friend Function ExistFileFTP(ByVal fileName As String) As Boolean
        Dim mList As Specialized.StringCollection = New Specialized.StringCollection
        Try
            For Each mFile As String In GetFileList(fileName)
                mFile = mFile.Trim
                If (mFile.Length >= 1 And mFile <> "." And mFile <> "..") Then
                    mList.Add(mFile)
                End If
            Next
            If (mList.Count = 1) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog.Log("File """ & fileName & """ non trovato su host: """ & RemoteHost & """", ex, False, ex.Message, True, False, False)
            Return False
        End Try
    End Function
End Class
