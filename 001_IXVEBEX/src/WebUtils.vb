' Wraps WebClient downloads of a URL, either into a local file or into a string, with a simple
' retry loop. Each failure is logged through ReallyCommonCommand.Log and reported as False or ""
' rather than thrown. The private Internal methods make a single attempt, and the public methods
' repeat them up to the given count. ApplyForceTls12 changes a process-wide setting, so it has to
' run before the downloads that depend on it.
Option Compare Text

Imports System.Net
Imports System.IO
Public Class WebUtils

#Region " DownloadFile "

	Public Shared Function DownloadFile(pHttpFileUrl As String, pLocalFile As String, pRertyCount As Integer) As Boolean
		Try
			Dim Result As Boolean = False
			Dim DtRetryCount As Integer = 0

			Do
				DtRetryCount += 1
				Result = DownloadFileInternal(pHttpFileUrl, pLocalFile)
			Loop Until Result = True Or DtRetryCount >= pRertyCount
			Return Result
		Catch ex As Exception
			ReallyCommonCommand.Log(ex, False, "", True, True)
			Return False
		End Try
	End Function

	Private Shared Function DownloadFileInternal(pHttpFileUrl As String, pLocalFile As String) As Boolean
		Try
			Dim oClient As WebClient = New WebClient()
			Dim Data As Byte()
			Data = oClient.DownloadData(New System.Uri(pHttpFileUrl))
			SaveBinaryFile(pLocalFile, Data)
			Return True
		Catch ex As Exception
			ReallyCommonCommand.Log(ex, False, "", True, False)
			Return False
		End Try
	End Function

#End Region

#Region " DownloadString "

	Public Shared Function DownloadString(pHttpFileUrl As String, pRertyCount As Integer) As String
		Try
			Dim Result As String = ""
			Dim DtRetryCount As Integer = 0

			Do
				DtRetryCount += 1
				Result = DownloadStringInternal(pHttpFileUrl)
			Loop Until Result <> "" Or DtRetryCount >= pRertyCount
			Return Result
		Catch ex As Exception
			ReallyCommonCommand.Log(ex, False, "", True, True)
			Return ""
		End Try
	End Function

	Private Shared Function DownloadStringInternal(pHttpFileUrl As String) As String
		Try
			Dim oClient As WebClient = New WebClient()
			Dim Result As String = oClient.DownloadString(New System.Uri(pHttpFileUrl))
			Return Result
		Catch ex As Exception
			ReallyCommonCommand.Log(ex, False, "", True, False)
			Return ""
		End Try
	End Function

#End Region

#Region " BinarySave "

	'SALVATAGGIO DI UN FILE BINARIO
	Private Shared Sub SaveBinaryFile(pFilePath As String, pFileContent As Byte())
		' Any existing file is removed first, and the method throws if it is still present after
		' two delete attempts.
		If System.IO.File.Exists(pFilePath) Then System.IO.File.Delete(pFilePath)
		If System.IO.File.Exists(pFilePath) Then System.IO.File.Delete(pFilePath)
		If System.IO.File.Exists(pFilePath) Then Throw New Exception("Impossibile eliminare il file " & pFilePath)

		Using stream As System.IO.FileStream = System.IO.File.Create(pFilePath)
			stream.Write(pFileContent, 0, pFileContent.Length)
		End Using
	End Sub

#End Region

#Region " Vari "

	Public Shared Sub ApplyForceTls12()
		' ATTENZIONE: necessario usare .NET 4.6
		Try
			' Assigning replaces the whole flag set, so afterwards only TLS 1.2 is enabled for
			' connections made through ServicePointManager in this process.
			System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
		Catch ex As Exception
			ReallyCommonCommand.Log(ex, False, "", True, False)
			MsgBox("Errore nell'attivazione del TLS 1.2 - E' necessario utilizzare un computer più aggiornato, con installato almeno il .Net 4.5 (vale a dire che bisogna usare un computer con almeno Windows 7. Su WinXP non può funzionare.)")
		End Try
	End Sub

#End Region

End Class
