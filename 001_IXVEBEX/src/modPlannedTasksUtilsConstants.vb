''' <summary>
''' Wraps the Windows schtasks tool to create, delete and query scheduled tasks. Each function
''' builds an argument string and runs the tool hidden with both output streams redirected. It reads
''' both streams to the end and then waits up to ten seconds for exit. Success is judged only by
''' whether standard error is empty, and the tool's text goes back through the ByRef message
''' parameter. CreateNewPlannedTask takes its settings as JSON and, when creation reports an error,
''' tries to delete the task of that name. QuoteArg wraps user name, password and task name as
''' single quoted arguments.
''' </summary>
Public Module modPlannedTasksUtilsConstants
#Region "Const test"
    Public Const folderAdmPlannedTasksLogFiles As String = "_AdmPlannedTasksLogs"
    ''' <summary>
    ''' Every schtasks call in this module runs this fixed full path.
    ''' </summary>
    Public Const pathSchTasks As String = "C:\Windows\System32\schtasks.exe"

    ''' <summary>
    ''' NoAction = 0 is also the value an unassigned variable of this type holds.
    ''' </summary>
    Public Enum PlannedTasksType
        NoAction = 0
        AdmBLISIAggiornaFPCeDBeSitoPoiEsci = 1
        AdmBLISIAggiornaDbEsitoPoiEsci = 2
        AdmBLISIAggiornaDBeSitoPoiEsciAncheInISI = 3
        ScaricaAccreditiViaWebApi_CNDCEC = 4
        ScaricaEImportaAccreditiViaWebApi_CNDCEC = 5
        ScaricaAccreditiAttPartViaWebApi_CNDCEC = 6
        ScaricaAccreditiViaWebService_CNAPPC = 7
    End Enum

    ''' <summary>
    ''' Create a Task Avoiding Schedule Task 
    ''' </summary>
    ''' <param name="parRetMessageText">message if exist (it is ok create a task)</param>
    ''' <returns>
    ''' if there is no error in the creation ... if there is an error into message 
    ''' - Bool True No Errror
    ''' - Bool False  Error
    ''' </returns>
    ''' <remarks>  
    '''Creo il Task passandogli le eventuali password in chiaro 
    '''Quindi il chiamante mi passa quelle già decodificate per la creazione
    ''' devo controllare che abbiano la password tra i parametri del task e quindi devono essere decodificate 
    ''' Nel Legami invece non la passo in chiaro 
    '''Quando il chiamante la chiama lui la legge dal DB del task e poi me la devi passare decodificata 
    '''vanno passate con BLManagerCryptography.DecodeText(pstrChiaveUrl)
    ''' </remarks>
    Public Function CreateNewPlannedTask(ByVal parTaskParameters As String, ByRef parRetMessageText As String) As Boolean
        Try
            'Class for the Json Parameters
            Dim jsonSerializer As System.Web.Script.Serialization.JavaScriptSerializer = New System.Web.Script.Serialization.JavaScriptSerializer()
            ' The JSON keys must match the property names of clsPlannedTaskParameters. Malformed
            ' JSON throws, and the Catch turns that into False with the exception message.
            Dim oParam As clsPlannedTaskParameters = jsonSerializer.Deserialize(Of clsPlannedTaskParameters)(parTaskParameters)

            Dim processPlannedTask As New Process()
            processPlannedTask.StartInfo.FileName = pathSchTasks
            ' UseShellExecute must be False for stream redirection to work. CreateNoWindow keeps a
            ' console from appearing.
            processPlannedTask.StartInfo.UseShellExecute = False
            processPlannedTask.StartInfo.CreateNoWindow = True
            processPlannedTask.StartInfo.RedirectStandardError = True
            processPlannedTask.StartInfo.RedirectStandardOutput = True
            ' The tool's console text is decoded with code page 850 so that accented characters in
            ' its messages come out as written.
            processPlannedTask.StartInfo.StandardErrorEncoding = System.Text.Encoding.GetEncoding(850)
            processPlannedTask.StartInfo.StandardOutputEncoding = System.Text.Encoding.GetEncoding(850)


            'Richiesta del tipo: 
            'SCHTASKS /Create /RU NOMEUTENTE /RP PSW /TN  VELVOVO_PreviewEsitiFromVideo_20191202 /SC WEEKLY /D * / ST  22:30 /SD 18/12/2012 /F /HRESULT /TR "C:\Program Files (x86)\MineVo\AdmBL VELVOVO\AdmBLISI.exe EXEC=PREVIEWVIDEO&funzione=make"

            'SCHTASKS /Create /RU NOMEUTENTE /RP PSW /TN  VELVOVO_InviaEsitiUpdateDBFromVideo_20191202 /SC ONCE
            '/ST  22:35 /SD 18/12/2012 /F /HRESULT /TR "C:\Program Files (x86)\MineVo\AdmBL VELVOVO\AdmBLISI.exe EXEC=INVIAESITI&funzione=update"

            'Append Info into the builderParameter 

            Dim builderParameters As System.Text.StringBuilder = New System.Text.StringBuilder

            ' Arguments are built as action, user, password, task name, schedule, days, start
            ' time, start date, flags and command. Only the credentials and the name pass through
            ' QuoteArg, so spaces or quotes inside them stay within one argument.
            builderParameters.Append("/Create")
            builderParameters.Append(" /RU " + QuoteArg(oParam.userName)) ' user credentials
            builderParameters.Append(" /RP " + QuoteArg(oParam.userPassword)) ' user credentials
            builderParameters.Append(" /TN " + QuoteArg(oParam.taskName))

            ' A one-off run uses /SC ONCE with no day list. Every other run is weekly.
            If oParam.runOnlyOnce Then
                builderParameters.Append(" /SC ONCE") ' and so on ...)
            Else
                builderParameters.Append(" /SC WEEKLY") ' and so on ... )

                If oParam.flgExecTaskAllDays Then
                    ' "/D *" selects every day of the week.
                    builderParameters.Append(" /D *")
                Else
                    Dim stepsDay As String = ""

                    ' The day list is built by appending a code and a comma for each chosen day.
                    stepsDay += " /D "

                    If oParam.flgExecTaskMon Then stepsDay += "MON,"
                    If oParam.flgExecTaskTue Then stepsDay += "TUE,"
                    If oParam.flgExecTaskWed Then stepsDay += "WED,"
                    If oParam.flgExecTaskThu Then stepsDay += "THU,"
                    If oParam.flgExecTaskFri Then stepsDay += "FRI,"
                    If oParam.flgExecTaskSat Then stepsDay += "SAT,"
                    ' SUN is the only code added without a comma. When Sunday is chosen, the
                    ' string already ends cleanly.
                    If oParam.flgExecTaskSun Then stepsDay += "SUN"

                    ' Example: Monday and Friday give " /D MON,FRI,", which is trimmed to " /D
                    ' MON,FRI". With no day chosen, " /D " is sent with an empty list.
                    If stepsDay.EndsWith(",") Then
                        stepsDay = stepsDay.Substring(0, stepsDay.Length - 1)
                    End If

                    builderParameters.Append(stepsDay)

                End If

            End If

            ' Time, date and command are appended exactly as the JSON holds them. They must
            ' already be in the form schtasks accepts, e.g. 22:30, with the command quoted when
            ' its path has spaces.
            builderParameters.Append(" /ST " + oParam.timeToStart)
            builderParameters.Append(" /SD " + oParam.dateToStart) ' and so on (maybe after add / F )
            ' /F replaces an existing task of the same name. /HRESULT makes the tool's exit code
            ' an HRESULT.
            builderParameters.Append(" /F /HRESULT")
            builderParameters.Append(" /TR " + oParam.pathTargetAppToExecute)

            processPlannedTask.StartInfo.Arguments = builderParameters.ToString

            processPlannedTask.Start()

            ' Both streams are read to their end before WaitForExit, which then waits at most
            ' 10000 ms.
            Dim errMess As String = processPlannedTask.StandardError.ReadToEnd
            Dim infoMess As String = processPlannedTask.StandardOutput.ReadToEnd
            processPlannedTask.WaitForExit(10000)

            ' The message is cleared here, so text from an earlier call never carries over into
            ' this result.
            parRetMessageText = String.Empty

            ' Any non-blank text on standard error counts as failure, whatever the exit code.
            If Not errMess.Trim.Equals(String.Empty) Then
                parRetMessageText += "Attenzione!" & vbCrLf & "Si è verificato un errore:" & vbCrLf & errMess & vbCrLf & vbCrLf

                ' A second schtasks run deletes any task of that name left by the failed creation.
                ' /F skips the confirmation.
                Dim processPlannedTaskDelete As New Process()
                processPlannedTaskDelete.StartInfo.FileName = pathSchTasks
                processPlannedTaskDelete.StartInfo.UseShellExecute = False
                processPlannedTaskDelete.StartInfo.CreateNoWindow = True
                processPlannedTaskDelete.StartInfo.RedirectStandardError = True
                processPlannedTaskDelete.StartInfo.RedirectStandardOutput = True
                processPlannedTaskDelete.StartInfo.StandardErrorEncoding = System.Text.Encoding.GetEncoding(850)
                processPlannedTaskDelete.StartInfo.StandardOutputEncoding = System.Text.Encoding.GetEncoding(850)
                processPlannedTaskDelete.StartInfo.Arguments = "/Delete" &
                                                               " /TN " + QuoteArg(oParam.taskName) &
                                                               " /F"
                processPlannedTaskDelete.Start()

                Dim errMessDelete As String = processPlannedTaskDelete.StandardError.ReadToEnd
                Dim infoMessDelete As String = processPlannedTaskDelete.StandardOutput.ReadToEnd

                ' A cleanup problem is shown to the user directly, because the returned message
                ' only carries the creation error.
                If Not errMessDelete.Trim.Equals(String.Empty) Then
                    MsgBox("Attenzione!" & vbCrLf & "Riscontrati problemi nella pianificazione dell'operazione:" & vbCrLf & oParam.taskName & vbCrLf & "Si consiglia di verificare ed eliminare manualmente" & vbCrLf & "l'operazione nell'Utilità di pianificazione di Windows.", MsgBoxStyle.Information)
                End If

                ' The result is False whether or not the cleanup succeeded.
                Return False
            Else
                ' On success, any standard output is handed back to the caller as the message.
                If Not infoMess.Trim.Equals(String.Empty) Then parRetMessageText += infoMess
                Return True
            End If
        Catch ex As Exception
            ' The exception text replaces whatever message was gathered, and Log records the
            ' exception.
            parRetMessageText = ex.Message
            Log(ex, False, "", True, False)
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Deletes the named task with /F, so no confirmation is asked. It follows the same run, read
    ''' and judge steps as creation, without any cleanup.
    ''' </summary>
    Public Function DeletePlannedTaskByName(ByVal parTaskName As String, ByRef parRetMessageText As String) As Boolean
        Try
            Dim processPlannedTask As New Process()
            processPlannedTask.StartInfo.FileName = pathSchTasks
            processPlannedTask.StartInfo.UseShellExecute = False
            processPlannedTask.StartInfo.CreateNoWindow = True
            processPlannedTask.StartInfo.RedirectStandardError = True
            processPlannedTask.StartInfo.RedirectStandardOutput = True
            processPlannedTask.StartInfo.StandardErrorEncoding = System.Text.Encoding.GetEncoding(850)
            processPlannedTask.StartInfo.StandardOutputEncoding = System.Text.Encoding.GetEncoding(850)

            'Nome File dell'operazione da Cancellare 
            Dim builderParameters As System.Text.StringBuilder = New System.Text.StringBuilder

            builderParameters.Append("/Delete")
            builderParameters.Append(" /TN " + QuoteArg(parTaskName))
            builderParameters.Append(" /F /HRESULT") 'and so on (maybe after add / F )


            processPlannedTask.StartInfo.Arguments = builderParameters.ToString

            processPlannedTask.Start()

            Dim errMess As String = processPlannedTask.StandardError.ReadToEnd
            Dim infoMess As String = processPlannedTask.StandardOutput.ReadToEnd
            processPlannedTask.WaitForExit(10000)
            parRetMessageText = String.Empty
            ' An error from schtasks gives False with its text prefixed by the warning lines. A
            ' clean run gives True plus any output.
            If Not errMess.Trim.Equals(String.Empty) Then
                parRetMessageText += "Attenzione!" & vbCrLf & "Si è verificato un errore:" & vbCrLf & errMess & vbCrLf & vbCrLf
                Return False
            Else
                If Not infoMess.Trim.Equals(String.Empty) Then parRetMessageText += infoMess
                Return True
            End If
        Catch ex As Exception
            parRetMessageText = ex.Message
            Log(ex, False, "", True, False)
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' True only means standard error stayed empty. Whatever the tool lists for the task on
    ''' standard output is returned in the message.
    ''' </summary>
    Public Function QueryPlannedTaskByName(ByVal parTaskName As String, ByRef parRetMessageText As String) As Boolean
        Try
            Dim processPlannedTask As New Process()
            processPlannedTask.StartInfo.FileName = pathSchTasks
            processPlannedTask.StartInfo.UseShellExecute = False
            processPlannedTask.StartInfo.CreateNoWindow = True
            processPlannedTask.StartInfo.RedirectStandardError = True
            processPlannedTask.StartInfo.RedirectStandardOutput = True
            processPlannedTask.StartInfo.StandardErrorEncoding = System.Text.Encoding.GetEncoding(850)
            processPlannedTask.StartInfo.StandardOutputEncoding = System.Text.Encoding.GetEncoding(850)

            'Nome dell'operazione da interrogare 
            Dim builderParameters As System.Text.StringBuilder = New System.Text.StringBuilder

            builderParameters.Append("/Query")
            builderParameters.Append(" /TN " + QuoteArg(parTaskName))
            builderParameters.Append(" /HRESULT")

            processPlannedTask.StartInfo.Arguments = builderParameters.ToString

            processPlannedTask.Start()

            Dim errMess As String = processPlannedTask.StandardError.ReadToEnd
            Dim infoMess As String = processPlannedTask.StandardOutput.ReadToEnd
            processPlannedTask.WaitForExit(10000)
            parRetMessageText = String.Empty
            If Not errMess.Trim.Equals(String.Empty) Then
                parRetMessageText += "Attenzione!" & vbCrLf & "Si è verificato un errore:" & vbCrLf & errMess & vbCrLf & vbCrLf
                Return False
            Else
                If Not infoMess.Trim.Equals(String.Empty) Then parRetMessageText += infoMess
                Return True
            End If
        Catch ex As Exception
            parRetMessageText = ex.Message
            Log(ex, False, "", True, False)
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Produces one argument wrapped in double quotes. The content is escaped so that the usual
    ''' Windows command-line parsing reads back exactly the given text.
    ''' </summary>
    Private Function QuoteArg(ByVal value As String) As String
        ' Nothing is treated as an empty string, which gives a bare pair of quotes.
        If value Is Nothing Then value = String.Empty
        ' Each double quote gets a backslash, and any backslashes just before it are doubled. For
        ' example, a\"b becomes a\\\"b.
        Dim escaped As String = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled so the closing quote added next is not read as escaped.
        ' For example, C:\dir\ becomes "C:\dir\\".
        escaped = System.Text.RegularExpressions.Regex.Replace(escaped, "(\\+)$", "$1$1")
        Return """" & escaped & """"
    End Function
#End Region
End Module
