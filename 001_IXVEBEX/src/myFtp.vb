Option Compare Text

Imports System.IO

''' <summary>
''' Shared helpers with no state. Each ISI method reads its settings from Z_Opzioni (group
''' Formazione), and each transfer method opens its own clsFTP session and closes it in Finally.
''' </summary>
Public Class myFtp

#Region "== <Variables> =="

#End Region

#Region "== <Methods> =="

  ''' <summary>
  ''' UPLOAD fisso sul server FTP, le impostazioni FTP sono nella tabella Z_Opzioni
  ''' </summary>
  ''' <param name="DBConnection">The Connection object to be adopted</param>
  ''' <param name="nomeFile">percorso e nome file da uploadare, NEL CASO SIA UN ZIP deve gia' contenere TUTTO ciò che va uploadato</param>
  ''' <param name="makeLocalBackup">se True, il file uploadato viene copiato sulla cartella di backup locale</param>
  ''' <param name="autoAddDateTimeToBackupFileName">se True, al nome del file in backup aggiunge la data/ora corrente</param>
  ''' <param name="backupPath">percorso custom dove creare il backup, default raggruppa alle cartelle di backup del Web Data Exchange</param>
  ''' <returns>True o False</returns>
  Shared Function ISIupload(DBConnection As System.Data.OleDb.OleDbConnection, nomeFile As String, Optional makeLocalBackup As Boolean = True, Optional autoAddDateTimeToBackupFileName As Boolean = True, Optional backupPath As String = "") As Boolean
    '
    Dim Result As Boolean = False
    '
    Try
      '
      Dim ftpServer As String
      Dim ftpPort As Integer
      Dim ftpUser As String
      Dim ftpPass As String
      Dim ftpUploadDirectory As String
      '
      Dim wrk As String = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpEnabled'", DBConnection, "", Nothing, False, True)
      ' When the transfer is switched off this returns True, so callers carry on as if it
      ' succeeded. The existence check below has not run yet, so a missing file is not reported
      ' while FTP is disabled.
      If wrk = "" OrElse Not CBool(wrk) Then
        Return True '(se ho cancellato il param o lo metto a False l'upload e' disabilitato)
      End If
      '
      If Not System.IO.File.Exists(nomeFile) Then
        ' The local file is checked before any settings are read or any connection is made, so a
        ' bad path never reaches the server.
        ErrorLog.Log("MyFtp.ISIupload: Errore, file non trovato", Nothing, False, nomeFile, True, True, False)
        Return False
      End If
      '
      '=== RECUPERO I PARAMETRI FTP PER ISI
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpServer'", DBConnection, "", Nothing, False, True)
      ' Every setting must be non-empty. The first empty one is logged and makes the method return
      ' False before anything is sent.
      If wrk <> "" Then
        ftpServer = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, server", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpPort'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ' CInt throws on a value that is not numeric. The outer Catch then logs it and returns
        ' False.
        ftpPort = CInt(wrk)
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, porta", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpUser'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpUser = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, user", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpPassword'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpPass = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, password", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpUploadDirectory'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpUploadDirectory = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, UploadDirectory", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      '=== CHIAMO IL METODO DI UPLOAD
      If upload(nomeFile, ftpServer, ftpUser, ftpPass, ftpUploadDirectory, ftpPort) Then
        '
        '=== SE APPLICABILE REALIZZO IL BACKUP LOCALE IN AUTOMATICO DEL FILE UPLOADATO
        If makeLocalBackup Then
          '
          Dim newfn As String = System.IO.Path.GetFileNameWithoutExtension(nomeFile)
          ' The backup name is the base name, three spaces, yyyy-MM-dd, two spaces, HH_mm_ss, then
          ' the original extension, so "data.xml" becomes "data   yyyy-MM-dd  HH_mm_ss.xml".
          ' Underscores replace colons, which Windows file names do not allow. The stamp only goes
          ' down to the second, so two backups of the same file within one second share a name.
          If autoAddDateTimeToBackupFileName Then newfn += DateTime.Now.ToString("   yyyy-MM-dd  HH_mm_ss")
          newfn += System.IO.Path.GetExtension(nomeFile)
          '
          If backupPath = "" Then
            ' The folder and file name are joined by plain concatenation, so the folder value must
            ' end with a path separator for the copy to land inside it. The same applies to
            ' backupPath.
            newfn = g.webImpExpBACKUPpath + newfn
          Else
            newfn = backupPath + newfn
          End If
          '
          System.IO.File.Copy(nomeFile, newfn, True)
          '
        End If
        '
        Return True
      Else
        '
        ErrorLog.Log("MyFtp.ISIupload: Errore nell'upload", Nothing, False, "NomeFile=" & nomeFile, True, True, False)
        Return False
        '
      End If
      '
    Catch ex As Exception
      '
      ErrorLog.Log("myFtp.ISIupload: Errore FTP", ex, False, "NomeFile=" & nomeFile, True, True, False)
      Return False
      '
    End Try
    '
  End Function
  ''' <summary>
  ''' Esegue l'Upload del file indicato via FTP presso il server ed il percorso indicati
  ''' </summary>
  ''' <param name="nomeFile">Nome e percorso completo del file da caricare</param>
  ''' <param name="server">Indirizzo del server</param>
  ''' <param name="user">Utente</param>
  ''' <param name="password">Password</param>
  ''' <param name="remoteDir">Cartella del server dove effettuare il caricamento</param>
  ''' <param name="remotePort">Porta del server dove effettuare il caricamento</param>
  ''' <returns>Boolean. False in caso di Errore</returns>
  Shared Function upload(nomeFile As String, server As String, user As String, password As String, Optional remoteDir As String = ".",
                         Optional remotePort As Integer = 21) As Boolean
    '
    Dim ftp As clsFTP = Nothing
    Dim Result As Boolean = False
    '
    Try
      '
      '=== NOTA: se "remoteDir" è ".", effettuo l'upload nella cartella di default fissata per l'utente
      ftp = New clsFTP(server, remoteDir, user, password, remotePort, 60000, 60000)
      ' A failed login returns False without writing a log entry here. The caller ISIupload logs
      ' the failure, and Finally still closes the connection.
      If ftp.Login Then
        ' Binary mode keeps the bytes unchanged. ASCII mode could rewrite line endings and corrupt
        ' zip files.
        ftp.SetBinaryMode(True)
        ftp.UploadFile(nomeFile)
      Else
        Return False
      End If
      ' True here only means no exception was raised. Unlike download, no size comparison is made
      ' after the upload.
      Return True
      '
    Catch ex As Exception
      '
      ErrorLog.Log("myFtp.upload: Errore FTP: " & ftp.MessageString, ex, False, "server=" & server &
                     "  port=" & remotePort.ToString &
                   "  user=" & user &
                     "  password=" & "".PadLeft(password.Length, "*"c) &
                   "  directory=" & remoteDir &
                   "  file=" & nomeFile, True, True, False)
      Return False
      '
    Finally
      ' Finally also runs for the Return statements inside Try, so the session is closed on every
      ' path, including failed login.
      If Not IsNothing(ftp) Then ftp.CloseConnection()
    End Try
    '
  End Function
  ''' <summary>
  ''' DOWNLOAD fisso dal server FTP, le impostazioni FTP sono nella tabella Z_Opzioni
  ''' </summary>
  ''' <param name="DBConnection">The Connection object to be adopted</param>
  ''' <param name="remoteFile">nome del file da scaricare con percorso completo sul server FTP</param>
  ''' <param name="localFile">nome con il percorso completo del file da scaricare sul proprio computer</param>
  ''' <param name="makeLocalBackup">se True, il file scaricato viene copiato sulla cartella di backup locale</param>
  ''' <param name="autoAddDateTimeToBackupFileName">se True, al nome del file in backup aggiunge la data/ora corrente</param>
  ''' <param name="backupPath">percorso custom dove creare il backup, default raggruppa alle cartelle di backup del Web Data Exchange</param>
  ''' <returns>True o False</returns>
  Shared Function ISIdownload(DBConnection As System.Data.OleDb.OleDbConnection, remoteFile As String, localFile As String, Optional makeLocalBackup As Boolean = True, Optional autoAddDateTimeToBackupFileName As Boolean = True, Optional backupPath As String = "") As Boolean
    '
    Dim Result As Boolean = False
    '
    Try
      '
      Dim ftpServer As String
      Dim ftpPort As Integer
      Dim ftpUser As String
      Dim ftpPass As String
      Dim ftpDownloadDirectory As String
      '
      '=== SE IL DOWNLOAD DEL FILE VIA FTP NON E' ABILITATO, DO' COMUNQUE ESITO POSITIVO
      Dim wrk As String = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpEnabled'", DBConnection, "", Nothing, False, True)
      ' Same rule as upload: when FTP is disabled the download counts as done, and no local file
      ' is produced.
      If wrk = "" OrElse Not CBool(wrk) Then
        Return True '(se ho cancellato il param o lo metto a False il download e' disabilitato)
      End If
      '
      '=== RECUPERO I PARAMETRI FTP PER ISI
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpServer'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpServer = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, server", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpPort'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpPort = CInt(wrk)
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, porta", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpUser'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpUser = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, user", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpPassword'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpPass = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, password", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpDownloadDirectory'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpDownloadDirectory = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, DownloadDirectory", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      '=== CHIAMO IL METODO DI DOWNLOAD
      If download(remoteFile, localFile, ftpServer, ftpUser, ftpPass, ftpDownloadDirectory, ftpPort) Then
        '
        '=== VERIFICO L'AVVENUTO DOWNLOAD
        If Not System.IO.File.Exists(localFile) Then
          ErrorLog.Log("MyFtp.ISIdownload: Errore, file scaricato non trovato", Nothing, False, localFile, True, True, False)
          Return False
        End If
        '
        '=== SE APPLICABILE REALIZZO IL BACKUP LOCALE IN AUTOMATICO DEL FILE SCARICATO
        If makeLocalBackup Then
          '
          Dim newfn As String = System.IO.Path.GetFileNameWithoutExtension(localFile)
          If autoAddDateTimeToBackupFileName Then newfn += DateTime.Now.ToString("   yyyy-MM-dd  HH_mm_ss")
          newfn += System.IO.Path.GetExtension(localFile)
          '
          If backupPath = "" Then
            newfn = g.webImpExpBACKUPpath + newfn
          Else
            newfn = backupPath + newfn
          End If
          '
          System.IO.File.Copy(localFile, newfn, True)
          '
        End If
        '
        Return True
      Else
        '
        ErrorLog.Log("MyFtp.ISIdownload: Errore nel download", Nothing, False, "RemoteFile=" & remoteFile & "  LocalFile=" & localFile, True, True, False)
        Return False
        '
      End If
      '
    Catch ex As Exception
      '
      ErrorLog.Log("myFtp.ISIdownload: Errore FTP", ex, False, "RemoteFile=" & remoteFile & "  LocalFile=" & localFile, True, True, False)
      Return False
      '
    End Try
    '
  End Function
  ''' <summary>
  ''' Esegue il Download del file indicato via FTP dal server ed il percorso indicati
  ''' </summary>
  ''' <param name="remoteFile">Nome file da scaricare</param>
  ''' <param name="localFile">Percorso cartella e nome file di destinazione</param>
  ''' <param name="server">Indirizzo del server</param>
  ''' <param name="user">Utente</param>
  ''' <param name="password">Password</param>
  ''' <param name="remoteDir">Cartella del server dove effettuare il download</param>
  ''' <param name="remotePort">Porta del server dove effettuare il download</param>
  ''' <returns>Boolean. False in caso di Errore</returns>
  Shared Function download(remoteFile As String, localFile As String, server As String, user As String, password As String,
                           Optional remoteDir As String = ".",
                           Optional remotePort As Integer = 21) As Boolean
    '
    Dim ftp As clsFTP = Nothing
    Dim listing As Specialized.StringCollection = New Specialized.StringCollection
    Dim Result As Boolean = False
    '
    Try
      '
      '=== NOTA: se "remoteDir" è ".", effettuo il download dalla cartella di default fissata per l'utente
      ftp = New clsFTP(server, remoteDir, user, password, remotePort, 60000, 60000)
      If ftp.Login Then
        '
        Dim lista() As String = ftp.GetFileList(remoteFile)
        For Each wrk As String In lista
          wrk = wrk.Trim
          If wrk.Length >= 1 And wrk <> "." And wrk <> ".." Then
            '=== WRKFILE IS NOT NULL NOR A .. NOR A .
            listing.Add(wrk)
          End If
        Next
        '
        '=== IL FILE DEVE ESSERE UNO ED UNO SOLO!
        If listing.Count = 1 Then
          '
          '=== Scarico il file
          ftp.SetBinaryMode(True)
          '=== rimuovo eventuale stesso file in locale
          If System.IO.File.Exists(localFile) Then System.IO.File.Delete(localFile)
          '
          ftp.DownloadFile(remoteFile, localFile)
          '
          '=== Verifica del download == controllo che abbia scaricato TUTTO il file
          Dim remoteD As Long = ftp.GetFileSize(remoteFile)
          Dim localD As Long = (New IO.FileInfo(localFile)).Length
          If remoteD = localD Then
            'tutto ok
          Else
            '=== NON HA SCARICATO TUTTO IL FILE!! ERRORE
            ErrorLog.Log("MyFtp.download: Errore nel download, le dimensioni non coincidono", Nothing, False, "server=" & server &
                         "  port=" & remotePort.ToString &
                         "  user=" & user &
                         "  password=" & "".PadLeft(password.Length, "*"c) &
                         "  directory=" & remoteDir &
                         "  remoteFile=" & remoteFile & "(" & remoteD.ToString & ")" &
                         "  localFile=" & localFile & "(" & localD.ToString & ")", True, True, False)
            Return False
          End If
          '
        Else
          '
          '=== IL FILE NON ESISTE! -> esco con False
          ErrorLog.Log("MyFtp.download: Errore: File non trovato sul server FTP.", Nothing, False, "server=" & server &
                       "  port=" & remotePort.ToString &
                       "  user=" & user &
                       "  password=" & "".PadLeft(password.Length, "*"c) &
                       "  directory=" & remoteDir &
                       "  remoteFile=" & remoteFile &
                       "  localFile=" & localFile, True, True, False)
          Return False
        End If
        '
      Else
        '
        Return False
        '
      End If
      '
      Return True
      '
    Catch ex As Exception
      ErrorLog.Log("myFtp.download: Errore FTP: " & ftp.MessageString, ex, False, "server=" & server &
                     "  port=" & remotePort.ToString &
                   "  user=" & user &
                     "  password=" & "".PadLeft(password.Length, "*"c) &
                   "  directory=" & remoteDir &
                   "  remoteFile=" & remoteFile &
                   "  localFile=" & localFile, True, True, False)
      '
      Return False
      '
    Finally
      If Not IsNothing(ftp) Then ftp.CloseConnection()
    End Try
    '
  End Function
  ''' <summary>
  ''' CANCELLAZIONE FILE fissa sul server FTP, le impostazioni FTP sono nella tabella Z_Opzioni
  ''' </summary>
  ''' <param name="DBConnection">The Connection object to be adopted</param>
  ''' <param name="remoteFile">nome del file da cancellare con percorso completo sul server FTP</param>
  ''' <returns>True o False</returns>
  Shared Function ISIdelete(DBConnection As System.Data.OleDb.OleDbConnection, remoteFile As String) As Boolean
    '
    Dim Result As Boolean = False
    '
    Try
      '
      Dim ftpServer As String
      Dim ftpPort As Integer
      Dim ftpUser As String
      Dim ftpPass As String
      Dim ftpDownloadDirectory As String
      '
      '=== SE IL DOWNLOAD DEL FILE VIA FTP NON E' ABILITATO, DO' COMUNQUE ESITO POSITIVO
      Dim wrk As String = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpEnabled'", DBConnection, "", Nothing, False, True)
      ' Delete follows the same XmlFtpEnabled switch as download. When FTP is disabled, nothing is
      ' removed and True is returned.
      If wrk = "" OrElse Not CBool(wrk) Then
        Return True '(se ho cancellato il param o lo metto a False il download e' disabilitato)
      End If
      '
      '=== LE OPERAZIONI DI DELETE SONO LEGATE AL PARAMETRO XmlFtpEnabled = SE DOWNLOAD ANCHE DELETE
      '===   se non lo faccio appositamente si cancellano i file!!!
      '
      '=== RECUPERO I PARAMETRI FTP PER ISI
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpServer'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpServer = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, server", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpAutoDeleteDownloadedFiles'", DBConnection, "", Nothing, False, True)
      Dim ftpAutoDelete As Boolean
      If wrk <> "" Then
        ' XmlFtpAutoDeleteDownloadedFiles must be present. If it is missing, that is an error
        ' (False). If it is False, the method returns True without deleting. It is read before
        ' port, user and password, so with auto-delete off those settings are not required.
        ftpAutoDelete = CBool(wrk)
      Else
        ErrorLog.Log("MyFtp.ISIdelete: Errore nei parametri FTP, XmlFtpAutoDeleteDownloadedFiles", Nothing, False, "", True, True, False)
        Return False
      End If
      If Not ftpAutoDelete Then Return True
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpPort'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpPort = CInt(wrk)
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, porta", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpUser'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpUser = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, user", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpPassword'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpPass = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, password", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      wrk = SQLUtils.ExecSqlScalar("SELECT valore FROM Z_Opzioni WHERE Gruppo='Formazione' AND Nome='XmlFtpDownloadDirectory'", DBConnection, "", Nothing, False, True)
      If wrk <> "" Then
        ftpDownloadDirectory = wrk
      Else
        ErrorLog.Log("MyFtp.ISIupload: Errore nei parametri FTP, DownloadDirectory", Nothing, False, "", True, True, False)
        Return False
      End If
      '
      '=== CHIAMO IL METODO DI DELETE
      If Not delete(remoteFile, ftpServer, ftpUser, ftpPass, ftpDownloadDirectory, ftpPort) Then
        ErrorLog.Log("MyFtp.ISIdelete: Errore nella cancellazione del file", Nothing, False, remoteFile, True, True, False)
        Return False
      End If
      '
      '=== fine dell'operazione di delete del file
      Return True
      '
    Catch ex As Exception
      ErrorLog.Log("myFtp.ISIdelete: Errore FTP", ex, False, remoteFile, True, True, False)
      Return False
    End Try
    '
  End Function
  ''' <summary>
  ''' Esegue la cancellazione del file indicato dal server specificato
  ''' </summary>
  ''' <param name="remoteFile">File da cancellare</param>
  ''' <param name="server">Indirizzo del server</param>
  ''' <param name="user">Utente</param>
  ''' <param name="password">Password</param>
  ''' <param name="remoteDir">Cartella del server dove effettuare il download</param>
  ''' <param name="remotePort">Porta del server dove effettuare il download</param>
  ''' <returns>Boolean. False in caso di Errore</returns>
  Shared Function delete(remoteFile As String, server As String, user As String, password As String, Optional remoteDir As String = ".", Optional remotePort As Integer = 21) As Boolean
    '
    Dim ftp As clsFTP = Nothing
    Dim listing As Specialized.StringCollection = New Specialized.StringCollection
    Dim Result As Boolean = False
    '
    Try
      '
      '=== NOTA: se "remoteDir" è ".", effettuo il download dalla cartella di default fissata per l'utente
      ftp = New clsFTP(server, remoteDir, user, password, remotePort, 60000, 60000)
      If ftp.Login Then
        '
        Dim lista() As String = ftp.GetFileList(remoteFile)
        For Each wrk As String In lista
          wrk = wrk.Trim
          If wrk.Length >= 1 And wrk <> "." And wrk <> ".." Then
            '=== WRKFILE IS NOT NULL NOR A .. NOR A .
            listing.Add(wrk)
          End If
        Next
        '
        '=== IL FILE DEVE ESSERE UNO ED UNO SOLO!
        If listing.Count = 1 Then
          '
          '=== Cancello il file trovato
          ftp.SetBinaryMode(True)
          ftp.DeleteFile(remoteFile)
          '
        Else
          '
          '=== IL FILE NON ESISTE! -> esco con False
          ErrorLog.Log("MyFtp.delete: Errore nella cancellazione del file.", Nothing, False, remoteFile, True, True, False)
          Return False
          '
        End If
        '
        '=== Controllo di verifica che il file sia stato effettivamente cancellato
        listing.Clear()
        lista = ftp.GetFileList(remoteFile)
        For Each wrk As String In lista
          wrk = wrk.Trim
          If wrk.Length >= 1 And wrk <> "." And wrk <> ".." Then
            '=== WRKFILE IS NOT NULL NOR A .. NOR A .
            listing.Add(wrk)
          End If
        Next
        '
        If listing.Count = 0 Then
          Return True
        Else
          ErrorLog.Log("MyFtp.delete: Errore nella VERIFICA della cancellazione del file.", Nothing, False, remoteFile, True, True, False)
          Return False
        End If
        '
      Else
        '
        Return False
        '
      End If
      '
    Catch ex As Exception
      ' This block logs the same connection details as upload and download, with the password
      ' masked, so the three operations can be compared in the log.
      ErrorLog.Log("myFtp.delete: Errore FTP: " & ftp.MessageString, ex, False, "server=" & server &
                     "  port=" & remotePort.ToString &
                   "  user=" & user &
                     "  password=" & "".PadLeft(password.Length, "*"c) &
                   "  directory=" & remoteDir &
                   "  remoteFile=" & remoteFile, True, True, False)
      '
      Return False
      '
    Finally
      If Not IsNothing(ftp) Then ftp.CloseConnection()
    End Try
    '
  End Function

#End Region

#Region "== <Functions> =="

#End Region

End Class
