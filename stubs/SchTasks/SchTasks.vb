' Stand-in for schtasks.exe, Windows' task scheduler command (a host program: it schedules and runs nothing). It takes
' what the library's planned tasks pass: /Create /RU /RP /TN /SC /D /ST /SD /F /HRESULT /TR, /Query /TN, /Delete /TN
' /F. A created task is kept as a file, its options one a line, in the folder Tasks beside this program; a query
' lists it, a delete removes it. It answers as schtasks does: SUCCESS or the task on standard output (code page 850)
' and exit code 0; ERROR on standard error and exit code 1, or with /HRESULT the error's HRESULT. The account (/RU)
' is kept and its password (/RP) neither checked nor kept.
Module SchTasks
    Private ReadOnly Folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tasks")
    Private ReadOnly Days As String() = {"MON", "TUE", "WED", "THU", "FRI", "SAT", "SUN", "*"}
    Private ReadOnly Invariant As CultureInfo = CultureInfo.InvariantCulture

    Function Main(ByVal args() As String) As Integer
        Console.OutputEncoding = Text.Encoding.GetEncoding(850)
        ' each option with its value, the words up to the next option (/TR's command may hold spaces)
        Dim options As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim last As String = Nothing
        For Each a In args
            If a.StartsWith("/") Then
                last = a.ToUpperInvariant()
                options(last) = ""
            ElseIf last IsNot Nothing Then
                options(last) = (options(last) & " " & a).Trim()
            End If
        Next
        Dim name As String = If(options.ContainsKey("/TN"), options("/TN"), "")
        Dim file As String = Path.Combine(Folder, name)
        Dim hresult As Boolean = options.ContainsKey("/HRESULT")

        If options.ContainsKey("/CREATE") Then
            Dim problem As String = Nothing
            If name = "" OrElse Not options.ContainsKey("/TR") OrElse options("/TR") = "" Then
                problem = "Invalid syntax. Mandatory option '" & If(name = "", "/tn", "/tr") & "' is missing."
            ElseIf Not options.ContainsKey("/SC") OrElse Not {"ONCE", "MINUTE", "HOURLY", "DAILY", "WEEKLY", "MONTHLY", "ONSTART", "ONLOGON", "ONIDLE"}.Contains(options("/SC").ToUpperInvariant()) Then
                problem = "Invalid /SC type specified."
            ElseIf options.ContainsKey("/D") AndAlso options("/D").Split(","c).Any(Function(d) Not Days.Contains(d.Trim().ToUpperInvariant())) Then
                problem = "Invalid value for /D option."
            ElseIf Not Date.TryParseExact(Value(options, "/ST", "00:00"), {"HH:mm", "HH:mm:ss"}, Invariant, DateTimeStyles.None, Nothing) Then
                problem = "Invalid starttime value."
            ElseIf Not Date.TryParseExact(Value(options, "/SD", Today.ToString("dd/MM/yyyy", Invariant)), "dd/MM/yyyy", Invariant, DateTimeStyles.None, Nothing) Then
                problem = "Invalid Start Date (Date should be in ""dd/mm/yyyy"" format)."
            ElseIf IO.File.Exists(file) AndAlso Not options.ContainsKey("/F") Then
                problem = "Cannot create a file when that file already exists."
            End If
            If problem IsNot Nothing Then Return Failure(problem, &H80070057, hresult)
            Directory.CreateDirectory(Folder)
            IO.File.WriteAllLines(file, options.Where(Function(o) o.Key <> "/RP").Select(Function(o) o.Key & " " & o.Value))
            Console.WriteLine("SUCCESS: The scheduled task """ & name & """ has successfully been created.")
        ElseIf options.ContainsKey("/QUERY") OrElse options.ContainsKey("/DELETE") Then
            If name = "" OrElse Not IO.File.Exists(file) Then Return Failure("The system cannot find the file specified.", &H80070002, hresult)
            If options.ContainsKey("/DELETE") Then
                IO.File.Delete(file)
                Console.WriteLine("SUCCESS: The scheduled task """ & name & """ was successfully deleted.")
            Else
                Dim task = IO.File.ReadAllLines(file).ToDictionary(Function(l) l.Split(" "c)(0), Function(l) l.Substring(l.IndexOf(" "c) + 1))
                Console.WriteLine()
                Console.WriteLine("Folder: \")
                Console.WriteLine("{0,-40} {1,-22} {2,-15}", "TaskName", "Next Run Time", "Status")
                Console.WriteLine("{0} {1} {2}", New String("="c, 40), New String("="c, 22), New String("="c, 15))
                Console.WriteLine("{0,-40} {1,-22} {2,-15}", name, NextRun(task), "Ready")
            End If
        Else
            Return Failure("Invalid argument/option - '" & If(args.FirstOrDefault(), "") & "'.", &H80070057, hresult)
        End If
        Return 0
    End Function

    Private Function Value(ByVal options As Dictionary(Of String, String), ByVal key As String, ByVal none As String) As String
        Return If(options.ContainsKey(key) AndAlso options(key) <> "", options(key), none)
    End Function

    ''' <summary>The next day and time a task runs from now: its start, or for a weekly one the first of its days since.</summary>
    Private Function NextRun(ByVal task As Dictionary(Of String, String)) As String
        Dim run As Date = Date.ParseExact(Value(task, "/SD", "") & " " & Value(task, "/ST", ""), {"dd/MM/yyyy HH:mm", "dd/MM/yyyy HH:mm:ss"}, Invariant, DateTimeStyles.None)
        Dim weekly As Boolean = Value(task, "/SC", "").ToUpperInvariant() = "WEEKLY"
        Dim weekDays As String = Value(task, "/D", "MON").ToUpperInvariant()
        While weekly AndAlso (run < Now OrElse Not (weekDays = "*" OrElse weekDays.Contains(Days((CInt(run.DayOfWeek) + 6) Mod 7))))
            run = run.AddDays(1)
        End While
        Return If(run < Now, "N/A", run.ToString("dd/MM/yyyy HH:mm:ss", Invariant))
    End Function

    Private Function Failure(ByVal message As String, ByVal code As Integer, ByVal hresult As Boolean) As Integer
        Console.Error.WriteLine("ERROR: " & message)
        Return If(hresult, code, 1)
    End Function
End Module
