' Stand-in for FpcJobManager.exe, the maker's job manager (another program of the maker, not in this tree), which the
' library's statements (clsECOut.StartPrintProcess) start once a print has handed it work. It does no work: it appends
' the time it was started to FpcJobManager.log beside it, and ends.
Module FpcJobManager
    Sub Main()
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FpcJobManager.log"), Now.ToString("s") & " started" & Environment.NewLine)
    End Sub
End Module
