Imports System.IO
Imports System.Threading

''' <summary>
''' Registro degli errori dell'applicazione. Ogni voce viene accodata a tutti i file registrati con
''' AddLogFile e a g.ErrorLogFileName / g.ErrorLogFileNameLocal quando valorizzati; a richiesta
''' mostra un messaggio e termina il programma.
''' </summary>
Public Class ErrorLog
    Private Shared ReadOnly logFiles As New List(Of String)
    Private Shared ReadOnly lockObj As New Object

    ''' <summary>False nelle esecuzioni senza operatore (test, batch): nessun messaggio a video.</summary>
    Public Shared ShowDialogs As Boolean = True

    ''' <summary>Aggiunge un file ai quali accodare il log (una sola volta per percorso).</summary>
    Public Shared Sub AddLogFile(ByVal FilePath As String)
        SyncLock lockObj
            If Not String.IsNullOrEmpty(FilePath) AndAlso Not logFiles.Contains(FilePath, StringComparer.OrdinalIgnoreCase) Then logFiles.Add(FilePath)
        End SyncLock
    End Sub

    ''' <summary>Accoda un messaggio informativo.</summary>
    Public Shared Sub LogMessage(ByVal Message As String)
        WriteEntry(Message)
    End Sub

    ''' <summary>Registra un'eccezione (forma con l'eccezione per prima).</summary>
    Public Shared Sub Log(ByVal ex As Exception, Optional ByVal TerminateApplication As Boolean = False, Optional ByVal ErrorDescription As String = "", Optional ByVal LogAllStack As Boolean = True, Optional ByVal ShowDialogMessageOnScreen As Boolean = True)
        Log("", ex, TerminateApplication, ErrorDescription, LogAllStack, ShowDialogMessageOnScreen)
    End Sub

    ''' <summary>Registra un errore con titolo; ex può essere Nothing. ShowStackInDialog aggiunge lo stack al messaggio a video.</summary>
    Public Shared Sub Log(ByVal Title As String, Optional ByVal ex As Exception = Nothing, Optional ByVal TerminateApplication As Boolean = False, Optional ByVal ErrorDescription As String = "", Optional ByVal LogAllStack As Boolean = True, Optional ByVal ShowDialogMessageOnScreen As Boolean = True, Optional ByVal ShowStackInDialog As Boolean = False)
        Dim text As New Text.StringBuilder(Title)
        If ErrorDescription <> "" Then text.Append(" | ").Append(ErrorDescription)
        If ex IsNot Nothing Then
            text.Append(" | ").Append(ex.GetType.Name).Append(": ").Append(ex.Message)
            If LogAllStack Then text.Append(Environment.NewLine).Append(ex.ToString) Else text.Append(" @ ").Append(ex.TargetSite)
        End If
        WriteEntry(text.ToString)

        ' no message box from the finalizer thread (Mono finalizes there the forms never disposed): it would block it
        If ShowDialogMessageOnScreen AndAlso ShowDialogs AndAlso Thread.CurrentThread.Name <> "Finalizer" Then
            Dim msg As String = Title & Environment.NewLine & ErrorDescription
            If ex IsNot Nothing Then msg &= Environment.NewLine & ex.Message & If(ShowStackInDialog, Environment.NewLine & ex.StackTrace, "")
            MessageBox.Show(msg.Trim, g.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        If TerminateApplication Then Environment.Exit(1)
    End Sub

    ''' <summary>Gestore di AppDomain.UnhandledException.</summary>
    Public Shared Sub UnhandledExceptionFilter(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Log("Eccezione non gestita", TryCast(e.ExceptionObject, Exception), e.IsTerminating, "", True, True)
    End Sub

    ''' <summary>Gestore di Application.ThreadException: sostituisce la finestra di errore del CLR.</summary>
    Public Shared Sub OverrideClrDialog(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Log("Eccezione non gestita", e.Exception, False, "", True, True)
    End Sub

    Private Shared Sub WriteEntry(ByVal text As String)
        Dim line As String = Now.ToString("dd/MM/yyyy HH:mm:ss") & " | " & Environment.UserName & " | " & Thread.CurrentThread.Name & " | " & text & Environment.NewLine
        SyncLock lockObj
            For Each f As String In logFiles.Concat({g.ErrorLogFileName, g.ErrorLogFileNameLocal}).Where(Function(p) Not String.IsNullOrEmpty(p)).Distinct(StringComparer.OrdinalIgnoreCase)
                Try
                    File.AppendAllText(f, line)
                Catch
                    ' un file non scrivibile (cartella di rete assente) non deve impedire gli altri
                End Try
            Next
        End SyncLock
    End Sub
End Class
