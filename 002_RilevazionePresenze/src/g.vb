' Keeps the program's shared startup settings as module-level fields. Refresh fills in the
' database, photo, executable and error-log paths from registry keys. The other routines read
' options through Principale.PresenzeDbISIConn into shared fields. Paths are joined by plain
' concatenation, so each registry folder value needs a trailing separator.
Imports System.IO
Imports System.Reflection

#Region "Classe Utilities d'avvio"
Public Module g

    Enum enDbTypes
        AlboDb
        PresenzeDb
    End Enum

    Public AlboDbPath As String
    Public AlboDbFileTitle As String
    Public AlboDbFileName As String

    Public PresenzeDbPath As String
    Public PresenzeDbFileTitle As String
    Public PresenzeDbFileName As String

    Public FotoProfessionistiPath As String

    Public dbPassword As String = "<DB_PASSWORD>"

    Public PresenzePassword As String

    Public exePath As String
    Public exeFileTitle As String
    Public exeFileName As String

    Public AppTitle As String = "Rilevazione Presenze"

    Public DebugCompile As Boolean = False

    Public FormTimeOut As Integer = 30000

    ''' <summary>
    ''' Returns True once the current local time reaches a fixed cutoff, so the result can change
    ''' while the program is running.
    ''' </summary>
    Public Function UsaNuovoLogo() As Boolean
        Return Now >= New Date(2025, 4, 3, 0, 0, 0)
    End Function

    Public Function Refresh() As Boolean

        AlboDbPath = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Cartelle, IXVEBEX.ISIRegistry.vociReg.AlboDbPath)
        AlboDbFileTitle = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Cartelle, IXVEBEX.ISIRegistry.vociReg.AlboDbFileTitle)
        AlboDbFileName = AlboDbPath & AlboDbFileTitle

        PresenzeDbPath = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Cartelle, IXVEBEX.ISIRegistry.vociReg.PresenzeDbPath)
        PresenzeDbFileTitle = IXVEBEX.ISIRegistry.GetISIKey(IXVEBEX.ISIRegistry.Chiavi.Cartelle, IXVEBEX.ISIRegistry.vociReg.PresenzeDbFileTitle)
        PresenzeDbFileName = PresenzeDbPath & PresenzeDbFileTitle

        ' The photo folder sits under the attendance database folder and ends with the platform
        ' separator, so a file title can be appended to it directly.
        FotoProfessionistiPath = PresenzeDbPath & "FotoProfessionisti" + IO.Path.DirectorySeparatorChar

        exeFileTitle = System.IO.Path.GetFileName(Assembly.GetExecutingAssembly.Location)
        exePath = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "\"
        exeFileName = Assembly.GetExecutingAssembly.Location

        IXVEBEX.g.DesignMode = False

        IXVEBEX.g.ErrorLogFileNameLocal = exePath & "ErrorLog.log"
        IXVEBEX.g.ErrorLogFileName = PresenzeDbPath & "ErrorLog.log"

        ' The same log name is registered in the executable folder and in both database folders,
        ' so one entry can reach up to three files.
        IXVEBEX.ErrorLog.AddLogFile(exePath & "ErrorLog.log")
        IXVEBEX.ErrorLog.AddLogFile(PresenzeDbPath & "ErrorLog.log")
        IXVEBEX.ErrorLog.AddLogFile(AlboDbPath & "ErrorLog.log")

    End Function

    Public Function GetPresenzePassword() As Boolean
        Try
            PresenzePassword = ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "PresenzePassword", "none")
            ' The default "none" marks a missing password and becomes Nothing, so callers test for
            ' Nothing rather than for the text.
            If PresenzePassword = "none" Then PresenzePassword = Nothing
            Return True

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore nel recupero della password", ex)
            Return False
        End Try
    End Function

    Public Sub GetAndCheckAutoLockTimer()
        Try
            Dim timeOut As Integer = ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", "30000")
            ' Values below 30000 are raised and written back, so a stored 10000 becomes 30000 both
            ' in the options and in FormTimeOut.
            If timeOut < 30000 Then
                timeOut = 30000
                ISIADOLibs.ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", timeOut.ToString)
            End If
            FormTimeOut = timeOut
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore nel recupero della password", ex)
            ' Any failure while reading or writing falls back to the same minimum.
            FormTimeOut = 30000
        End Try
    End Sub

    ''' <summary>
    ''' Calls to this routine are compiled only when the DEBUG symbol is defined, so DebugCompile
    ''' turns True only in such builds.
    ''' </summary>
    <System.Diagnostics.Conditional("DEBUG")>
    Private Sub CheckIfCompileInDebug()
        DebugCompile = True
    End Sub

    Private mDontReadTesserinoSanitarioInterniSenzaBadgeFirstRun As Boolean = True
    Private mDontReadTesserinoSanitarioInterniSenzaBadgeCache As Boolean = False
    ''' <summary>
    ''' Reads the option on the first call and returns the cached value afterwards. Pass pResetCache
    ''' as True to read it again. The stored text, which defaults to "False", is converted to
    ''' Boolean implicitly.
    ''' </summary>
    Friend Function DontReadTesserinoSanitarioInterniSenzaBadge(Optional pResetCache As Boolean = False) As Boolean
        If mDontReadTesserinoSanitarioInterniSenzaBadgeFirstRun Or pResetCache Then
            mDontReadTesserinoSanitarioInterniSenzaBadgeCache = ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "DontReadTesserinoSanitarioInterniSenzaBadge", "False")
            mDontReadTesserinoSanitarioInterniSenzaBadgeFirstRun = False
        End If
        Return mDontReadTesserinoSanitarioInterniSenzaBadgeCache
    End Function

End Module
#End Region
