Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Modulo delle Variabili GLOBALI dell'applicazione.
''' </summary>
Public Module g
    ''' <summary>
    ''' password codificata nel registro, la si ottiene come proprietà codedPw. ## NON deve essere inserita qua in chiaro
    ''' </summary>
    Public ReadOnly Property codingKey() As String
        Get
            Return "YOUR_CODING_KEY"
        End Get
    End Property
    Public ReadOnly Property codedPw() As String
        Get
            Return "YOUR_CODED_DB_PASSWORD"
        End Get
    End Property
    ' sostituita con stringa codificata sia per SQL che FTP (PortaleDB e Visura)
    Public ReadOnly Property codedUserSqlVpsDbD() As String
        Get
            Return "YOUR_CODED_SQL_VPS_USER"
        End Get
    End Property
    Public ReadOnly Property codedPwdSqlVpsDbD() As String
        Get
            Return "YOUR_CODED_SQL_VPS_PASSWORD"
        End Get
    End Property

    Public ReadOnly Property codedUserSqlVisura() As String
        Get
            Return "YOUR_CODED_SQL_VISURA_USER"
        End Get
    End Property

    Public ReadOnly Property codedPwdSqlVisura() As String
        Get
            Return "YOUR_CODED_SQL_VISURA_PASSWORD"
        End Get
    End Property

	Public ReadOnly Property codedUserSqlVisura1() As String
		Get
			Return "YOUR_CODED_SQL_VISURA1_USER"
		End Get
	End Property

	Public ReadOnly Property codedPwdSqlVisura1() As String
		Get
			Return "YOUR_CODED_SQL_VISURA1_PASSWORD"
		End Get
	End Property

	Public ReadOnly Property codedUserFtpVpsDbD() As String
        Get
            Return "YOUR_CODED_FTP_VPS_USER"
        End Get
    End Property

    Public ReadOnly Property codedPwdFtpVpsDbD() As String
        Get
            Return "YOUR_CODED_FTP_VPS_PASSWORD"
        End Get
    End Property

    Public ReadOnly Property codedUserFtpVisura() As String
        Get
            Return "YOUR_CODED_FTP_VISURA_USER"
        End Get
    End Property

    Public ReadOnly Property codedPwdFtpVisura() As String
        Get
            Return "YOUR_CODED_FTP_VISURA_PASSWORD"
        End Get
    End Property

    Public ReadOnly Property codedDatiCli() As String
        Get
            Return "YOUR_CODED_CLIENT_DATA"
        End Get
    End Property

    Public ReadOnly Property codedDatiProf() As String
        Get
            Return "YOUR_CODED_PROFESSIONAL_DATA"
        End Get
    End Property
    Public ReadOnly Property dbPassword() As String
		Get
			Return Crypto.Decrypt(codedPw, codingKey)
		End Get
	End Property
	' variabili caricate all'avvio del programma
    Public exeFileTitle As String
    Public exeFileName As String
    Public dbPath As String
    Public dbFileTitle As String
    Public dbFileName As String
    Public dbFileTitleLocal As String
    Public dbFileNameLocal As String
    Public FotoProfessionistiPath As String
    Public Rc2Key As String
    Public Rc2IV As String

    Public AppTitle As String
    Public exePath As String
    Public tmpPath As String
	Public docPath As String

	''' <summary>
	''' Percorso della cartella documenti personale, (utile se l'utente non ha accesso al path documenti)
	''' </summary>
	Public docPersPath As String
    Public ErrorLogFileName As String
    Public ErrorLogFileNameLocal As String
    ' Revo 1.0.4
    Public CompilatoInDebug As Boolean
    ''' <summary>
    ''' Registra in questa variabile l'ultimo utente con il quale è stata fatta login sul programma. Utile per capire l'utenza di chi ha fatto una special action o log
    ''' </summary>
    Public NomeUtente As String

    Public webExportPath As String  ' percorso impostazioni web portale
    Public webImportPath As String  ' percorso impostazioni web portale
    Public webImpExpBACKUPpath As String  ' percorso impostazioni web portale

    ''' <summary> Controllo interrotto 16/10/2023 </summary>
    Public DesignMode As Boolean
    ''' <summary> Predicato che ritorna True se sta facendo un import/export in portale </summary>
    Public IsPortaleUpdating As Func(Of Boolean)
    ''' <summary>
    ''' Funzione che verifica se la directory esiste e nel caso non esista provvede a crearla passandole i permessi Full Control
    ''' </summary>
    ''' <param name="Percorso">Directory da controllare</param>
    ''' <returns>True per successo, false in caso di errore</returns>
    Public Function VerificaCreaDirectory(Percorso As String) As Boolean
        Dim r As Boolean
        If Directory.Exists(Percorso) Then
            r = True
        Else
            Try
                Dim dirInfoPercorso As DirectoryInfo = Directory.CreateDirectory(Percorso)
                r = True
            Catch ex As Exception
                MessageBox.Show("Errore nella creazione di " & ControlChars.CrLf & Percorso & ControlChars.CrLf & ex.Message, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                r = False
            End Try
        End If
        Return r
    End Function


    Public Sub refresh()
		Try
            Try
                tmpPath = System.Environment.GetEnvironmentVariable("Temp")
				VerificaCreaDirectory(tmpPath + "\")
				tmpPath += "\"
			Catch ex As Exception
				VerificaCreaDirectory(exePath + "tmp\")
				tmpPath = exePath + "tmp\"
			End Try

			dbFileTitleLocal = Path.GetFileNameWithoutExtension(dbFileTitle) & "-Local.mdb"
            dbFileName = dbPath + dbFileTitle
            dbFileNameLocal = tmpPath + dbFileTitleLocal
            Rc2Key = "YOUR_RC2_KEY"
            Rc2IV = "YOUR_RC2_IV"
            DesignMode = False
			FotoProfessionistiPath = dbPath + "FotoProfessionisti\"

            ErrorLogFileNameLocal = exePath + "ErrorLog.log"
            ErrorLogFileName = dbPath + "ErrorLog.log"


        Catch ex As Exception
            ErrorLog.Log(ex, False, "", True, True)
        End Try
    End Sub

    <Conditional("DEBUG")>
    Private Sub FillNETIDE()
        CompilatoInDebug = True
    End Sub

End Module
