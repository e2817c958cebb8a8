Public Module ReallyCommonCommand

    ''' <summary>
    ''' Loga in errori se cliccato vede applicazione se terminata
    ''' </summary>
    ''' <param name="ex">Istanza dell'errore</param>
    ''' <param name="TerminateApplication">Termina l'applicazione solo se chiamato da mainform</param>
    ''' <param name="ErrorDescription">Descrizione dell'errore</param>
    Public Sub Log(ByVal ex As Exception, Optional ByVal TerminateApplication As Boolean = False, Optional ByVal ErrorDescription As String = "", Optional ByVal LogAllStack As Boolean = True, Optional ByVal ShowDialogMessageOnScreen As Boolean = True)
        ErrorLog.Log(ex, TerminateApplication, ErrorDescription, LogAllStack, ShowDialogMessageOnScreen)
    End Sub

    ''' <summary>Forma con il titolo per primo: la inoltra a ErrorLog.</summary>
    Public Sub Log(ByVal Title As String, ByVal ex As Exception, Optional ByVal TerminateApplication As Boolean = False, Optional ByVal ErrorDescription As String = "", Optional ByVal LogAllStack As Boolean = True, Optional ByVal ShowDialogMessageOnScreen As Boolean = True, Optional ByVal ShowStackInDialog As Boolean = False)
        ErrorLog.Log(Title, ex, TerminateApplication, ErrorDescription, LogAllStack, ShowDialogMessageOnScreen, ShowStackInDialog)
    End Sub

    Public Sub LogInfo(ByVal pInfo As String)
        ErrorLog.LogMessage(pInfo)
    End Sub
End Module
