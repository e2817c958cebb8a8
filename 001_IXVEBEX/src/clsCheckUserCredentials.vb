' Checks a Windows user's password by trying an interactive logon through the advapi32 LogonUser
' call. The result of that attempt is the answer. The logon token is closed straight away, so no
' session is kept. Any exception is logged and reported as False.
Option Strict On

Imports System.Runtime.InteropServices

Public Class clsCheckUserCredentials

    <DllImport("advapi32.dll", SetLastError:=True)> _
    Public Shared Function LogonUser(ByVal lpszUsername As String, ByVal lpszDomain As String, _
    ByVal lpszPassword As String, ByVal dwLogonType As Integer, _
    ByVal dwLogonProvider As Integer, ByRef phToken As System.IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll")> _
    Public Shared Function FormatMessage(ByVal dwFlags As Integer, ByRef lpSource As IntPtr, _
    ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, _
    ByRef lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Passed to LogonUser: the default logon provider and the interactive logon type.
    ''' </summary>
    Public Const LOGON32_PROVIDER_DEFAULT As Integer = 0
    Public Const LOGON32_LOGON_INTERACTIVE As Integer = 2

    <DllImport("kernel32.dll", SetLastError:=True)> _
    Public Shared Function CloseHandle(ByVal hObject As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns True only when LogonUser succeeds for the given domain, user and password.
    ''' </summary>
    Public Shared Function CheckMyPassword(ByVal parDomain As String, ByVal parUserName As String, ByVal parUserPwd As String) As Boolean
        Dim objUserToken As New System.IntPtr(0)
        Dim retVal As Boolean
        Try
            objUserToken = IntPtr.Zero
            retVal = LogonUser(parUserName, parDomain, parUserPwd, LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT, objUserToken)
            ' Runs on failure too; the token is then still zero.
            CloseHandle(objUserToken)
            Return retVal
        Catch ex As Exception
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Return False
        End Try
    End Function
End Class
