''' <summary>
''' Interfaccia specifica per RES
''' </summary>
''' <remarks>Gestiti gli AutoUpdate di tutti i dati relativi ad un RES: Anagrafica IXVEBEX, Questionari, Bilanci, Sedi-Orari</remarks>
Public Interface IPortaleUpdateManager2

    ''' <summary>
    ''' This is the only member, so through this interface callers can start this update and nothing
    ''' else.
    ''' </summary>
    Sub StartGlobalAutoUpdate_OnCurrentThread(ByVal pAggiornaAncheInISI As Boolean)

End Interface
