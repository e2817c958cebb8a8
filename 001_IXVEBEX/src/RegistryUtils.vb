' Provides read-only registry lookups that answer whether a key or value exists and read a value
' as text, once for the current-user hive and once for the root returned by
' ISIRegistry.GetLocalMachineKey. Each call opens its key read-only, reads, and closes it, so no
' state is shared between calls. Any exception becomes False or an empty string. Option Compare
' Text makes every string comparison here case-insensitive.
Option Compare Text

Imports Microsoft.Win32

''' <summary>
''' Callers can pick a hive at run time and call these three lookups the same way.
''' </summary>
Public MustInherit Class RegistryUtils
    Public MustOverride Function ExistRegValue(ByVal Key As String, ByVal Value As String) As Boolean
    Public MustOverride Function ExistRegKey(ByVal Key As String) As Boolean
    Public MustOverride Function GetRegStrValue(ByVal Key As String, ByVal Value As String) As String
End Class

Public Class RegistryUtilsCurrentUser
    Inherits RegistryUtils


    Public Overrides Function ExistRegValue(ByVal Key As String, ByVal Value As String) As Boolean
        Dim regExistente As Boolean = False

        Try
            Dim Reg As RegistryKey = Registry.CurrentUser.OpenSubKey(Key, False)

            ' A missing value returns whichever default is passed, so two different defaults are
            ' read. A stored value can match at most one of them, so a value that happens to equal
            ' one default is still detected.
            Dim valore1 As String = Reg.GetValue(Value, "adfsbi3432YTFmjve27g63762w").ToString
            Dim valore2 As String = Reg.GetValue(Value, "7dsf76s5gfd7gfdgfd767fdgf6").ToString

            ' True when either read differs from its default. It is False only when both reads
            ' return their defaults, meaning the value is absent.
            If Not valore1 = "adfsbi3432YTFmjve27g63762w" Or Not valore2 = "7dsf76s5gfd7gfdgfd767fdgf6" Then
                regExistente = True
            Else
                regExistente = False
            End If
            Reg.Close()
        Catch ex As Exception
            regExistente = False
        End Try
        Return regExistente
    End Function

    Public Overrides Function ExistRegKey(ByVal Key As String) As Boolean
        Dim regExistente As Boolean = False

        Try
            Dim Reg As RegistryKey = Registry.CurrentUser.OpenSubKey(Key, False)
            ' This line is reached even when the key is missing. Reg.Close then throws on Nothing,
            ' and the catch sets the result back to False.
            regExistente = True
            Reg.Close()
        Catch ex As Exception
            regExistente = False
        End Try
        Return regExistente
    End Function

    Public Overrides Function GetRegStrValue(ByVal Key As String, ByVal Value As String) As String
        Dim valoreEstratto As String = ""
        Try
            Dim Reg As RegistryKey = Registry.CurrentUser.OpenSubKey(Key, False)
            ' A missing value yields "". Non-string data is converted with ToString, so a DWORD 5
            ' gives "5".
            valoreEstratto = Reg.GetValue(Value, "").ToString
            Reg.Close()
        Catch ex As Exception

        End Try
        Return valoreEstratto
    End Function

End Class

Public Class RegistryUtilsLocalMachine
    Inherits RegistryUtils

    Public Overrides Function ExistRegValue(ByVal Key As String, ByVal Value As String) As Boolean
        Dim regExistente As Boolean = False

        Try
            ' Same sentinel test as the current-user version, but rooted at the key returned by
            ' ISIRegistry.GetLocalMachineKey.
            Dim Reg As RegistryKey = ISIRegistry.GetLocalMachineKey.OpenSubKey(Key, False)

            Dim valore1 As String = Reg.GetValue(Value, "adfsbi3432YTFmjve27g63762w").ToString
            Dim valore2 As String = Reg.GetValue(Value, "7dsf76s5gfd7gfdgfd767fdgf6").ToString

            If Not valore1 = "adfsbi3432YTFmjve27g63762w" Or Not valore2 = "7dsf76s5gfd7gfdgfd767fdgf6" Then
                regExistente = True
            Else
                regExistente = False
            End If
            Reg.Close()
        Catch ex As Exception
            regExistente = False
        End Try
        Return regExistente
    End Function

    Public Overrides Function ExistRegKey(ByVal Key As String) As Boolean
        Dim regExistente As Boolean = False

        Try
            Dim Reg As RegistryKey = ISIRegistry.GetLocalMachineKey().OpenSubKey(Key, False)
            regExistente = True
            Reg.Close()
        Catch ex As Exception
            regExistente = False
        End Try
        Return regExistente
    End Function

    Public Overrides Function GetRegStrValue(ByVal Key As String, ByVal ValueName As String) As String
        Dim valoreEstratto As String = ""
        Try
            Dim Reg As RegistryKey = ISIRegistry.GetLocalMachineKey().OpenSubKey(Key, False)
            ' Errors such as a missing key are swallowed, so the caller cannot tell them apart
            ' from an empty or absent value.
            valoreEstratto = Reg.GetValue(ValueName, "").ToString
            Reg.Close()
        Catch ex As Exception

        End Try
        Return valoreEstratto
    End Function

End Class
