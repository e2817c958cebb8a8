' Stand-in for the update manager of the maker's web portal (IPortaleUpdateManager2), a server that can't be had here.
' The library's planned tasks create it by name (Portale.UpdateManager, Portale) and ask it for the portal's global
' update. It sends nothing: it writes each update it is asked for, with its pAggiornaAncheInISI flag, to the library's
' log (ErrorLog).
Public Class UpdateManager
    Implements IPortaleUpdateManager2

    Public Sub StartGlobalAutoUpdate_OnCurrentThread(ByVal pAggiornaAncheInISI As Boolean) Implements IPortaleUpdateManager2.StartGlobalAutoUpdate_OnCurrentThread
        ErrorLog.LogMessage("Portale: aggiornamento globale richiesto, pAggiornaAncheInISI = " & pAggiornaAncheInISI.ToString())
    End Sub
End Class
