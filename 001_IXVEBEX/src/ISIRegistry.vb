Imports System.Security.AccessControl
Imports System.Security.Permissions

Imports Microsoft.Win32

Public Module ISIRegistry
	''' <summary>
	''' This prefix is joined to the subkey name chosen in GetISIKey and SetISIKey to give a path
	''' under HKEY_LOCAL_MACHINE.
	''' </summary>
	Private PrefissoChiave As String = "SOFTWARE\VELVOVO Sviluppo Informatico\"

	Public Function GetLocalMachineKey() As RegistryKey
		' The 32-bit view is opened, so 32-bit and 64-bit processes read and write the same keys.
		' On 64-bit Windows that means the WOW6432Node branch.
		Return RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
	End Function

	Public Function GetRegRule() As RegistrySecurity
		Dim rulePerms As RegistrySecurity = New RegistrySecurity()
		' The rule grants FullControl to the account named Everyone, and it is inherited by
		' subkeys and values. It is applied only when a subkey is created.
		Dim rule As RegistryAccessRule = New RegistryAccessRule("Everyone",
															  RegistryRights.FullControl,
															  InheritanceFlags.ContainerInherit Or
																  InheritanceFlags.ObjectInherit,
															  PropagationFlags.None, AccessControlType.Allow)

		rulePerms.AddAccessRule(rule)
		Return rulePerms
	End Function

	''' <summary>
	''' The last four members share their values with AlboDbPath, AlboDbFileTitle, PresenzeDbPath
	''' and PresenzeDbFileTitle. Either name therefore hits the same Case and the same registry
	''' value name.
	''' </summary>
	Public Enum vociReg
		dbNum
		dbFileTitle
		dbPath
		dbPathDummy
		exePath
		executionMode
		AlboDbPath
		AlboDbFileTitle
		PresenzeDbPath
		PresenzeDbFileTitle
		chiave_utente
		TeleassistenzaUrl
		AlboDatabasePath = AlboDbPath
		AlboDatabaseFileTitle = AlboDbFileTitle
		PresenzeDatabasePath = PresenzeDbPath
		PresenzeDatabaseFileTitle = PresenzeDbFileTitle
	End Enum
	Public Enum Chiavi
		Formazione
		RilevazionePresenze
		Utente
		''' <summary>
		''' Cartelle and Rilevazione_Presenze equal RilevazionePresenze, so they open the
		''' RilevazionePresenze subkey.
		''' </summary>
		Cartelle = RilevazionePresenze
		Rilevazione_Presenze = RilevazionePresenze
	End Enum
	Public Function GetISIKey(Chiave As Chiavi, Tipo As vociReg) As String
		Dim Subkey As String
		Dim RKey As RegistryKey
		Dim vreg As String
		Dim Val As Object
		Select Case Chiave
			Case Chiavi.Formazione
				Subkey = "Formazione"
			Case Chiavi.RilevazionePresenze
				Subkey = "RilevazionePresenze"
			Case Chiavi.Utente
				Subkey = "Utente"
		End Select
		' The key is opened writable because a missing value is written back below.
		RKey = GetLocalMachineKey.OpenSubKey(PrefissoChiave & Subkey, True)
		If RKey Is Nothing Then
			Try
				' The new key is closed and reopened through OpenSubKey. An error while creating
				' or reopening it is logged, and "" is returned.
				RKey = GetLocalMachineKey.CreateSubKey(PrefissoChiave & Subkey, RegistryKeyPermissionCheck.ReadWriteSubTree, GetRegRule())
				RKey.Close()
				RKey = GetLocalMachineKey.OpenSubKey(PrefissoChiave & Subkey, True)
			Catch ex As Exception
				ErrorLog.Log("SetISIKey", ex, False, "", True, True, False)
				Return ""
			End Try
		End If

		Select Case Tipo
			Case vociReg.dbNum : vreg = "dbNum"
			Case vociReg.executionMode : vreg = "executionMode"
			Case vociReg.dbFileTitle : vreg = "dbFileTitle"
			Case vociReg.dbPath : vreg = "dbPath"
			Case vociReg.dbPathDummy : vreg = "dbPathDummy"
			Case vociReg.exePath : vreg = "exePath"
			Case vociReg.AlboDbPath : vreg = "AlboDbPath"
			Case vociReg.AlboDbFileTitle : vreg = "AlboDbFileTitle"
			Case vociReg.PresenzeDbFileTitle : vreg = "PresenzeDbFileTitle"
			Case vociReg.PresenzeDbPath : vreg = "PresenzeDbPath"
			Case vociReg.chiave_utente : vreg = "chiave_utente"
			Case vociReg.TeleassistenzaUrl : vreg = "TeleassistenzaUrl"
		End Select

		' GetValue returns Nothing for a missing value. An empty string is then stored, so the
		' value exists on the next read, and "" is returned. Any other stored value is returned
		' through ToString.
		Val = RKey.GetValue(vreg)
		If Val Is Nothing Then
			RKey.SetValue(vreg, "")
			Val = ""
		End If
		RKey.Close()

		Return Val.ToString
	End Function

	Public Function SetISIKey(Chiave As Chiavi, Tipo As vociReg, Valore As String) As Boolean
		Dim Subkey As String
		Dim RKey As RegistryKey
		Select Case Chiave
			Case Chiavi.Formazione : Subkey = "Formazione"
			Case Chiavi.RilevazionePresenze : Subkey = "RilevazionePresenze"
			Case Chiavi.Utente : Subkey = "Utente"
		End Select
		RKey = GetLocalMachineKey.OpenSubKey(PrefissoChiave & Subkey, True)
		If IsNothing(RKey) Then
			Try
				RKey = GetLocalMachineKey.CreateSubKey(PrefissoChiave & Subkey, RegistryKeyPermissionCheck.ReadWriteSubTree, GetRegRule())
				RKey.Close()
				RKey = GetLocalMachineKey.OpenSubKey(PrefissoChiave & Subkey, True)
			Catch ex As Exception
				ErrorLog.Log("SetISIKey", ex, False, "", True, True, False)
				' False is returned only when creating the subkey fails. An error from SetValue
				' below is not caught here and reaches the caller.
				Return False
			End Try
		End If
		Select Case Tipo
			' Valore is a String, so every value is written as a string value.
			Case vociReg.dbNum : RKey.SetValue("dbNum", Valore)
			Case vociReg.executionMode : RKey.SetValue("executionMode", Valore)
			Case vociReg.dbFileTitle : RKey.SetValue("dbFileTitle", Valore)
			Case vociReg.dbPath : RKey.SetValue("dbPath", Valore)
			Case vociReg.dbPathDummy : RKey.SetValue("dbPathDummy", Valore)
			Case vociReg.exePath : RKey.SetValue("exePath", Valore)
			Case vociReg.AlboDbPath : RKey.SetValue("AlboDbPath", Valore)
			Case vociReg.AlboDbFileTitle : RKey.SetValue("AlboDbFileTitle", Valore)
			Case vociReg.PresenzeDbFileTitle : RKey.SetValue("PresenzeDbFileTitle", Valore)
			Case vociReg.PresenzeDbPath : RKey.SetValue("PresenzeDbPath", Valore)
			Case vociReg.chiave_utente : RKey.SetValue("chiave_utente", Valore)
			Case vociReg.TeleassistenzaUrl : RKey.SetValue("TeleassistenzaUrl", Valore)
		End Select
		RKey.Close()

		Return True
	End Function

End Module
