''' <summary>
''' Interfaccia con delle funzioni presenti dentro il Framework per RFID
''' </summary>
Public Interface IRFIDFramework

	''' <summary>
	''' Apre una connessione verso una singola antenna collegata tramite porta COM
	''' </summary>
    Sub ConnectSingleRFIDReaderWriter(ByVal parCOMName As String, ByRef parMessage As String)

	''' <summary>
	''' Apre una connessione verso tutte le antenne collegate tramite porta COM
	''' </summary>
    Sub ConnectAllRFIDReaderWriter(ByRef parMessage As String)

	''' <summary>
	''' Chiude la connessione verso una singola antenna collegata tramite porta COM
	''' </summary>
    Sub DisconnectSingleRFIDReaderWriter(ByVal parCOMName As String, ByRef parMessage As String)

	''' <summary>
	''' Chiude la connessione verso tutte le antenne collegate tramite porta COM
	''' </summary>
    Sub DisconnectAllRFIDReaderWriter(ByRef parMessage As String)

End Interface
