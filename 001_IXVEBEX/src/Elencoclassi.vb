''' <summary>
''' Declares two enumerations, one for print-opening modes and one for security rights.
''' </summary>
Public Enum TipoAperturaStampa
	Stampa
	StampaPredefinita
	StampaPersonalizzata
	ModificaStampa
End Enum

<Flags>
Public Enum enSecurityRight
	eOpen = 0
	eExecute = 1
	ePrint = 2
	eExport = 3
	eRead = 4
	eModify = 5
	eAddNew = 6
	eDelete = 7
End Enum
