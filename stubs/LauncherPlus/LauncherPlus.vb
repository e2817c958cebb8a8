' Stand-in for LauncherPlus.exe, the maker's launcher (another program of the maker, not in this tree), which the
' library's planned tasks start with a program and an action, e.g. "FormazioneProfessionale.exe, 1,
' AggiornaDbEsitoPoiEsci" or "NonAvviareNulla, 1, CompattaDbSilent". It launches nothing: it appends the time and the
' command it was given to LauncherPlus.log beside it, and ends.
Module LauncherPlus
    Sub Main(ByVal args() As String)
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LauncherPlus.log"), Now.ToString("s") & " " & String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
