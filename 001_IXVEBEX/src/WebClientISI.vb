Imports System.Net

''' <summary>
''' Extends WebClient so each request it builds times out after Timeout_Secondi seconds.
''' </summary>
Public Class WebClientISI
	Inherits WebClient

	Public Property Timeout_Secondi As Integer
	''' <summary>
	''' WebClient calls this for each request, so the property is read at that moment.
	''' </summary>
	Protected Overrides Function GetWebRequest(ByVal address As System.Uri) As System.Net.WebRequest
		Dim WebObj As System.Net.WebRequest = MyBase.GetWebRequest(address)
		' WebRequest.Timeout is in milliseconds, e.g. 30 gives 30000.
		WebObj.Timeout = Timeout_Secondi * 1000
		Return WebObj
	End Function

End Class
