Option Compare Text

Imports System
Imports System.Collections
Imports System.Collections.Specialized
Imports System.IO
Imports System.Runtime
Imports System.Threading

''' <summary>
''' Each operation opens its own FTP session from the public fields, and each retry opens a new one,
''' starting at "/" in binary mode.
''' </summary>
Public Class FtpCommander

    Public Server As String
    Public User As String
    Public Password As String
    Public Port As Integer
    ''' <summary>
    ''' Base wait in milliseconds; the actual pause is randomized by GetDelayBetweenRetry.
    ''' </summary>
    Public DelayBetweenRetry As Integer = 1000
    Private mRnd As New Random()

    Public Function UploadFile(ByVal pLocalFullPathFileName As String _
                               , ByVal pRemoteFtpDir As String _
                               , ByVal pMaxRetryNumber As Integer _
                               ) As Boolean

        ' An empty remote name means the local file name is kept.
        Return UploadFile(pLocalFullPathFileName, pRemoteFtpDir, "", pMaxRetryNumber)
    End Function
    Public Function UploadFile(ByVal pLocalFullPathFileName As String _
                               , ByVal pRemoteFtpDir As String _
                               , ByVal pRemoteFileName As String _
                               , ByVal pMaxRetryNumber As Integer _
                               ) As Boolean

        Dim mFtpManager As FtpManager
        Dim mResult As Boolean = False

        Try
            ' A Nothing remote name throws here; the outer Catch logs it and returns False.
            If (pRemoteFileName.Trim = "") Then
                ' Estrai il nome del file dal fullPath 
                pRemoteFileName = Path.GetFileName(pLocalFullPathFileName)
            End If

            ' A pMaxRetryNumber of zero or less makes no attempt and returns False.
            For i As Integer = 1 To pMaxRetryNumber
                mResult = False
                Try
                    mFtpManager = New FtpManager(Server, User, Password, "/", Port, True)
                    If (mFtpManager.ChangeDirectory(pRemoteFtpDir) = False) Then
                        Throw New Exception("Upload FTP: Errore nel ChangeDir in " & pRemoteFtpDir)
                    End If
                    mFtpManager.UploadFile(pLocalFullPathFileName, False, pRemoteFileName)
                    ' Success is judged by listing the remote file afterwards, not by the upload
                    ' call.
                    mResult = mFtpManager.ExistFileFTP(pRemoteFileName)
                    ' Exit For skips the wait below, so a pause follows only failed attempts,
                    ' including the last one.
                    If (mResult = True) Then
                        ' Esce perché ce l'ha fatta
                        Exit For
                    End If
                Catch ex As Exception
                    ' A failure in one attempt is logged and the loop goes on to the next attempt.
                    mResult = False
                    ErrorLog.Log("Errore nel caricamento sul server FTP del file: " & pLocalFullPathFileName, ex, False, "", True, False, False)
                Finally
                    ' Chiude eventuale connessione rimasta attiva (se i metodi utilizzati sono corretti
                    ' ed eseguono entrambi la called Finally.RemoteClose() non si entra qui
                    Try
                        ' Closes this attempt's session; errors are ignored, including when the
                        ' constructor failed and mFtpManager is Nothing.
                        mFtpManager.CloseFtpConnection()
                    Catch exClose As Exception

                    End Try
                    Try
                        mFtpManager = Nothing
                    Catch exClose2 As Exception

                    End Try
                End Try

                ' In attesa del prossimo ciclo
                Thread.Sleep(GetDelayBetweenRetry())
            Next

        Catch ex As Exception
            ErrorLog.Log("Errore nel caricamento sul server FTP del file: " & pLocalFullPathFileName, ex, False, "", True, False, False)
            Return mResult
        Finally
            ' Chiude eventuale connessione rimasta attiva (se i metodi utilizzati sono corretti
            ' ed eseguono entrambi la called Finally.RemoteClose() non si entra qui
            Try
                mFtpManager.CloseFtpConnection()
            Catch exClose As Exception

            End Try
            Try
                mFtpManager = Nothing
            Catch exClose2 As Exception

            End Try
        End Try

        ' Esce con il risultato
        Return mResult

    End Function
    ''' <summary>
    ''' Same retry pattern as UploadFile. A file that is already absent makes DeleteFtp return
    ''' False, so it is retried until the attempts run out and the result is False.
    ''' </summary>
    Public Function DeleteFile(ByVal pRemoteFileName As String _
                               , ByVal pRemoteDirectory As String _
                               , ByVal pMaxRetryNumber As Integer _
                               ) As Boolean

        Dim mFtpManager As FtpManager
        Dim mResult As Boolean = False

        Try

            For i As Integer = 1 To pMaxRetryNumber
                mResult = False
                Try
                    mFtpManager = New FtpManager(Server, User, Password, "/", Port, True)
                    If (mFtpManager.ChangeDirectory(pRemoteDirectory) = False) Then
                        Throw New Exception("DeleteFile FTP: Errore nel ChangeDir in " & pRemoteDirectory)
                    End If
                    mResult = False
                    mResult = mFtpManager.DeleteFtp(pRemoteFileName)
                    If (mResult = True) Then
                        ' Esce perché ce l'ha fatta
                        Exit For
                    End If
                Catch ex As Exception
                    mResult = False
                    ErrorLog.Log("Errore nella cancellazione sul server FTP del file: " & pRemoteFileName, ex, False, "", True, False, False)
                Finally
                    ' Chiude eventuale connessione rimasta attiva (se i metodi utilizzati sono corretti
                    ' ed eseguono entrambi la called Finally.RemoteClose() non si entra qui
                    Try
                        mFtpManager.CloseFtpConnection()
                    Catch exClose As Exception

                    End Try
                    Try
                        mFtpManager = Nothing
                    Catch exClose2 As Exception

                    End Try
                End Try

                ' In attesa del prossimo ciclo
                Thread.Sleep(GetDelayBetweenRetry())
            Next

        Catch ex As Exception
            ErrorLog.Log("Errore nella cancellazione sul server FTP del file: " & pRemoteFileName, ex, False, "", True, False, False)
            Return mResult
        Finally

            ' Chiude eventuale connessione rimasta attiva (se i metodi utilizzati sono corretti
            ' ed eseguono entrambi la called Finally.RemoteClose() non si entra qui
            Try
                mFtpManager.CloseFtpConnection()
            Catch exClose As Exception

            End Try
            Try
                mFtpManager = Nothing
            Catch exClose2 As Exception

            End Try
        End Try

        ' Esce con il risultato
        Return mResult

    End Function

    ''' <summary>
    ''' Three-state result so a failed check can be told from a missing file; values are implicit,
    ''' eTrue = 0, eFalse = 1, eError = 2.
    ''' </summary>
    Public Enum enBoolean As Integer
        eTrue
        eFalse
        eError
    End Enum
Public Function FileExist(ByVal pRemoteFileName As String _
                               , ByVal pRemoteDirectory As String _
                               , ByVal pMaxRetryNumber As Integer _
                               ) As enBoolean

        Dim mResult As enBoolean = enBoolean.eError
        Dim mRetryCount As Integer = pMaxRetryNumber

        Try

            While mRetryCount > 0
                mRetryCount = mRetryCount - 1

                ' Prova la connessione 
                mResult = FileExistInternal(pRemoteFileName, pRemoteDirectory)
                'se dà false effettivamente non c'è: si riprova solo in caso di errore
                If mResult = enBoolean.eFalse OrElse mResult = enBoolean.eTrue Then
                    ' Esce perché ce l'ha fatta
                    Exit While
                End If

                ' In attesa del prossimo ciclo
                Thread.Sleep(GetDelayBetweenRetry())
            End While

            Return mResult
        Catch ex As Exception
            ErrorLog.Log("Errore nella verifica sul server FTP dell'esistenza del file: " & pRemoteDirectory & " " & pRemoteFileName, ex, False, "", True, False, False)
            ' Reached only by exceptions outside FileExistInternal, such as Random.Next throwing
            ' on a negative DelayBetweenRetry.
            Return enBoolean.eError
        End Try

    End Function

    ''' <summary>
    ''' One session per check. A directory that cannot be entered counts as eFalse, not eError, so
    ''' FileExist does not retry it.
    ''' </summary>
    Private Function FileExistInternal(ByVal pRemoteFileName As String _
                                , ByVal pRemoteDirectory As String _
                               ) As enBoolean


        Dim mFtpManager As FtpManager
        Dim mList As New Specialized.StringCollection

        Try
            mFtpManager = New FtpManager(Server, User, Password, "/", Port, True)
            If (mFtpManager.ChangeDirectory(pRemoteDirectory) = False) Then
                Return enBoolean.eFalse
            End If
            ' The file name is the listing mask; exactly one entry besides "." and ".." counts as
            ' present, so a mask matching several files gives eFalse.
            For Each mFile As String In mFtpManager.GetFileList(pRemoteFileName)
                mFile = mFile.Trim
                If (mFile.Length >= 1 And mFile <> "." And mFile <> "..") Then
                    mList.Add(mFile)
                End If
            Next
            If (mList.Count = 1) Then
                Return enBoolean.eTrue
            Else
                Return enBoolean.eFalse
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore nella verifica sul server FTP dell'esistenza del file: " & pRemoteDirectory & " " & pRemoteFileName, ex, False, "", True, False, False)
            Return enBoolean.eError
        Finally
            ' Chiude eventuale connessione rimasta attiva (se i metodi utilizzati sono corretti
            ' ed eseguono entrambi la called Finally.RemoteClose() non si entra qui
            Try
                mFtpManager.CloseFtpConnection()
            Catch exClose As Exception

            End Try
            Try
                mFtpManager = Nothing
            Catch exClose2 As Exception

            End Try
        End Try


    End Function

    ''' <summary>
    ''' Ensures one subdirectory exists under a base directory, without retries: eTrue if it can be
    ''' entered at the end, eFalse if not, eError if the base cannot be entered or something throws.
    ''' </summary>
    Public Function CreateDirectoryIfMissing(ByVal pRemoteCurrentDirectory As String _
                                             , ByVal pDirectoryToCheckFor As String _
                                            ) As enBoolean

        Dim mFtpManager As FtpManager
        Dim mResult As Boolean

        Try
            'aggiungo "/"
            pRemoteCurrentDirectory = pRemoteCurrentDirectory.Trim
            ' Example: base " /data " becomes "/data/" and target "/in/" becomes "in"; only one
            ' slash is removed from each end of the target.
            If pRemoteCurrentDirectory.EndsWith("/") = False Then
                pRemoteCurrentDirectory = pRemoteCurrentDirectory & "/"
            End If

            'tolgo "/"
            pDirectoryToCheckFor = pDirectoryToCheckFor.Trim
            If pDirectoryToCheckFor.EndsWith("/") Then
                pDirectoryToCheckFor = pDirectoryToCheckFor.Substring(0, pDirectoryToCheckFor.Length - 1)
            End If
            If pDirectoryToCheckFor.StartsWith("/") Then
                pDirectoryToCheckFor = pDirectoryToCheckFor.Substring(1)
            End If


            'cerca su pRemoteCurrentDirectory se c'è pDirectoryToCheckFor
            'se non c'è lo crea
            'poi controlla di nuovo se c'è

            'entro pRemoteCurrentDirectory
            mFtpManager = New FtpManager(Server, User, Password, "/", Port, True)
            ' Entering the base first makes the next ChangeDirectory a relative probe for the
            ' target; if it succeeds, nothing is created.
            If (mFtpManager.ChangeDirectory(pRemoteCurrentDirectory) = False) Then
                Return enBoolean.eError
            End If

            'cerco se c'è pDirectoryToCheckFor
            If mFtpManager.ChangeDirectory(pDirectoryToCheckFor) = False Then
                'se non c'è lo creo
                mFtpManager.CreateDirectory(pDirectoryToCheckFor)
            End If
            ' The check uses a fresh session that starts in the base directory, so it does not
            ' depend on where the first session was left.
            mFtpManager.CloseFtpConnection()
            mFtpManager = Nothing

            'cerco ancora se ce l'ho fatta a crearlo
            mFtpManager = New FtpManager(Server, User, Password, pRemoteCurrentDirectory, Port, True)
            'entro pDirectoryToCheckFor come controllo finale
            mResult = mFtpManager.ChangeDirectory(pDirectoryToCheckFor)
            mFtpManager.CloseFtpConnection()
            mFtpManager = Nothing

            If mResult Then
                Return enBoolean.eTrue
            Else
                Return enBoolean.eFalse
            End If


        Catch ex As Exception
            ErrorLog.Log("Errore in CreateDirectoryIfMissing: pRemoteCurrentDirectory = " & pRemoteCurrentDirectory & "  pDirectoryToCheckFor = " & pDirectoryToCheckFor, ex, False, "", True, False, False)
            Return enBoolean.eError
        Finally
            ' Chiude eventuale connessione rimasta attiva (se i metodi utilizzati sono corretti
            ' ed eseguono entrambi la called Finally.RemoteClose() non si entra qui
            Try
                mFtpManager.CloseFtpConnection()
            Catch exClose As Exception

            End Try
            Try
                mFtpManager = Nothing
            Catch exClose2 As Exception

            End Try
        End Try

    End Function

    Private Function GetDelayBetweenRetry() As Integer
        ' Example: with DelayBetweenRetry 1000, Next(0, 1500) adds 0 to 1499, so the wait is 1000
        ' to 2499 ms.
        Return Me.DelayBetweenRetry + mRnd.Next(0, CInt(Me.DelayBetweenRetry * 1.5))
    End Function
End Class
