' Keeps a pool of BMU01 reader/writer objects, one per serial device that WMI reports under the
' 'silabser' service and whose DeviceID ends in "BMU-0N", keyed by COM port name such as "COM5".
' The pool is built when the object is created, and rebuilt whenever RefreshPoolReadersWriters is
' called. The connect, disconnect and lookup methods all work on that shared dictionary. In single
' mode only the first matching device is kept, and its port name is recorded for
' GetRFIDManagerSingleReaderWriter. Every failure is logged through ReallyCommonCommand.Log rather
' than thrown to the caller.
Imports System.Management
Imports System.Text

Namespace Mifare_1k
    Public Class clsRFID_Mifare1k_SilabsDriver
        Implements IRFIDFramework

        ''' <summary>
        ''' Keyed by the COM name parsed from the device caption; the integer overloads rebuild that
        ''' key as "COM" plus the number.
        ''' </summary>
        Private poolReadersWriters As Dictionary(Of String, BMU01)

        ''' <summary>
        ''' When True, discovery stops at the first matching device.
        ''' </summary>
        Private singleRFIDReaderWriter As Boolean

        ''' <summary>
        ''' Stays "" unless single mode found a device, so a lookup with it fails when nothing was
        ''' recorded.
        ''' </summary>
        Private pPortCOMPortNameForSingleRFIDReaderWriter As String

        Public ReadOnly Property portCOMPortNameForSingleRFIDReaderWriter As String
            Get
                Return pPortCOMPortNameForSingleRFIDReaderWriter
            End Get

        End Property

        ''' <summary>
        ''' Discovery runs inside the constructor, so the pool is already filled when construction
        ''' returns.
        ''' </summary>
        Public Sub New(ParSingleReaderWriter As Boolean)

            singleRFIDReaderWriter = ParSingleReaderWriter
            pPortCOMPortNameForSingleRFIDReaderWriter = ""

            Initialization()

        End Sub

        ''' <summary>
        ''' Shared instance; the flag passed to the first GetInstance call fixes the mode for all
        ''' later callers.
        ''' </summary>
        Private Shared pClsRFID_Mifare1k_SilabsDriver As clsRFID_Mifare1k_SilabsDriver

        ''' <summary>
        ''' Later calls ignore ParSingleReaderWriter and return the existing instance.
        ''' </summary>
        Public Shared Function GetInstance(ParSingleReaderWriter As Boolean) As clsRFID_Mifare1k_SilabsDriver

            If IsNothing(pClsRFID_Mifare1k_SilabsDriver) Then
                pClsRFID_Mifare1k_SilabsDriver = New clsRFID_Mifare1k_SilabsDriver(ParSingleReaderWriter)
            End If

            Return pClsRFID_Mifare1k_SilabsDriver

        End Function

        Private Sub Initialization()

            RefreshPoolReadersWriters()

        End Sub

        ''' <summary>
        ''' Each call builds new BMU01 objects, so connect calls must follow the refresh that
        ''' produced the objects they use.
        ''' </summary>
        Public Sub RefreshPoolReadersWriters()

            Dim computerName As String

            Try

                poolReadersWriters = Nothing

                poolReadersWriters = New Dictionary(Of String, BMU01)

                computerName = "."

                ' "." names the local machine for the WMI scope.
                Dim scope As New ManagementScope("\\" & computerName & "\root\cimv2")
                scope.Connect()

                Dim query As New ObjectQuery("SELECT * FROM Win32_PnPEntity WHERE (Service = 'silabser')")
                Dim searcher As New ManagementObjectSearcher(scope, query)

                Dim queryCollection As ManagementObjectCollection = searcher.Get()

                ' An empty result skips parsing and only logs.
                If queryCollection.Count > 0 Then

                    Dim port As String

                    For Each m As ManagementObject In queryCollection

                        ' ToUpper makes the suffix match ignore case.
                        If m("DeviceID").ToString().ToUpper.EndsWith("BMU-0N") Then

                            ' For a caption "Device (COM5)": Trim, then dropping the last
                            ' character gives "Device (COM5". Taking the text after the last "("
                            ' gives "COM5".
                            port = m("Caption").ToString.Trim
                            port = port.Substring(0, port.Length - 1)
                            port = port.Substring(port.LastIndexOf("(") + 1).Trim

                            Dim valoreCOMPort As String = port
                            ' "COM5".Substring(3) gives "5", so valoreNRPort is 5. A non-numeric
                            ' tail makes CInt throw, and the Catch below ends discovery with the
                            ' entries added so far.
                            Dim valoreNRPort As Integer = CInt(port.Substring(3))

                            ' A second device with the same COM name makes Add throw, which also
                            ' ends the loop through the Catch.
                            poolReadersWriters.Add(valoreCOMPort, New BMU01(valoreCOMPort, valoreNRPort, 9600))

                            ' Only the first match is kept, so the pool holds at most one entry in
                            ' single mode.
                            If singleRFIDReaderWriter Then
                                pPortCOMPortNameForSingleRFIDReaderWriter = valoreCOMPort
                                Exit For
                            End If

                        End If

                    Next

                    ' Devices were found under the service, but none had the expected DeviceID
                    ' suffix.
                    If poolReadersWriters.Count = 0 Then
                        ReallyCommonCommand.Log(Nothing, False, "Nessun driver specifico trovato", False, False)
                    End If

                Else
                    ReallyCommonCommand.Log(Nothing, False, "Nessun driver Silicon Labs trovato", False, False)
                End If

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            End Try

        End Sub

        ''' <summary>
        ''' Builds one line per pool entry, whether it connected or failed. An empty pool yields an
        ''' empty message.
        ''' </summary>
        Public Sub ConnectAllRFIDReaderWriter(ByRef parMessage As String) Implements IRFIDFramework.ConnectAllRFIDReaderWriter

            Dim MessageBuilder As StringBuilder

            Try

                MessageBuilder = New StringBuilder

                For Each ReaderWriter As BMU01 In poolReadersWriters.Values

                    ' A return value of 0 is taken as success; the LED is set only on success.
                    If ReaderWriter.ConnectPortAndDevice(ReaderWriter.COMPortNr, ReaderWriter.baudRateCOMPort) = 0 Then
                        ReaderWriter.BMU01LedLight(ReaderWriter.icDev, 3)
                        MessageBuilder.Append("Porta " & ReaderWriter.COMPortName & " connessa" & vbCrLf)
                    Else
                        MessageBuilder.Append("Porta " & ReaderWriter.COMPortName & " connessione fallita" & vbCrLf)
                    End If

                Next

                parMessage = MessageBuilder.ToString

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            End Try

        End Sub

        ''' <summary>
        ''' Reports "no driver" when the pool is empty. An unknown parCOMName throws
        ''' KeyNotFoundException, which is logged and leaves parMessage unchanged.
        ''' </summary>
        Public Sub ConnectSingleRFIDReaderWriter(parCOMName As String, ByRef parMessage As String) Implements IRFIDFramework.ConnectSingleRFIDReaderWriter

            Dim result As Integer
            Dim message As String


            Try
                If poolReadersWriters.Count > 0 Then

                    result = poolReadersWriters(parCOMName).ConnectPortAndDevice(poolReadersWriters(parCOMName).COMPortNr, poolReadersWriters(parCOMName).baudRateCOMPort)

                    If result = 0 Then
                        poolReadersWriters(parCOMName).BMU01LedLight(poolReadersWriters(parCOMName).icDev, 3)
                        message = "Porta " & parCOMName & " connessa"
                    Else
                        message = "Porta " & parCOMName & " connessione fallita"
                    End If

                Else
                    message = "Nessun driver trovato - porta " & parCOMName & " connessione fallita"

                End If

                parMessage = message

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            End Try

        End Sub

        ''' <summary>
        ''' Only entries whose connectedPort is True are disconnected and reported, so ports that
        ''' are already closed add nothing to the message.
        ''' </summary>
        Public Sub DisconnectAllRFIDReaderWriter(ByRef parMessage As String) Implements IRFIDFramework.DisconnectAllRFIDReaderWriter

            Dim MessageBuilder As StringBuilder

            Try

                MessageBuilder = New StringBuilder

                For Each ReaderWriter As BMU01 In poolReadersWriters.Values

                    If ReaderWriter.connectedPort Then

                        ReaderWriter.DisconnectPortAndDevice()
                        MessageBuilder.Append("Porta " & ReaderWriter.COMPortName & " disconnessa" & vbCrLf)

                    End If

                Next

                parMessage = MessageBuilder.ToString

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            End Try

        End Sub

        ''' <summary>
        ''' If the port exists but is not connected, message stays Nothing and parMessage is set to
        ''' Nothing. An unknown name is logged and leaves parMessage unchanged.
        ''' </summary>
        Public Sub DisconnectSingleRFIDReaderWriter(parCOMName As String, ByRef parMessage As String) Implements IRFIDFramework.DisconnectSingleRFIDReaderWriter

            Dim message As String = Nothing

            Try

                If poolReadersWriters.Count > 0 Then

                    If poolReadersWriters(parCOMName).connectedPort Then

                        poolReadersWriters(parCOMName).DisconnectPortAndDevice()
                        message = "Porta " & parCOMName & " disconnnessa"

                    End If
                Else
                    message = "Nessun driver trovato"
                End If

                parMessage = message

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
            End Try

        End Sub

        Public Function IsSingleRFIDReaderWriter() As Boolean

            Return singleRFIDReaderWriter

        End Function

        ''' <summary>
        ''' An unknown name is logged and returns Nothing instead of throwing.
        ''' </summary>
        Public Function GetRFIDManager(parCOMName As String) As BMU01

            Try

                Return poolReadersWriters(parCOMName)


            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' GetRFIDManager(5) looks up the key "COM5".
        ''' </summary>
        Public Function GetRFIDManager(parCOMNr As Integer) As BMU01

            Try

                Return poolReadersWriters("COM" & parCOMNr.ToString)

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Outside single mode the stored name is "", so a non-empty pool makes the lookup throw,
        ''' which is logged and returns Nothing.
        ''' </summary>
        Public Function GetRFIDManagerSingleReaderWriter() As BMU01

            Dim remoteUserDevice As BMU01

            Try
                If poolReadersWriters.Count > 0 Then
                    remoteUserDevice = poolReadersWriters(portCOMPortNameForSingleRFIDReaderWriter)
                Else
                    remoteUserDevice = Nothing
                End If

                Return remoteUserDevice

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Returns the live dictionary, so changes made by the caller affect this pool until the
        ''' next refresh replaces it.
        ''' </summary>
        Public Function GetAllRFIDManager() As Dictionary(Of String, BMU01)

            Return poolReadersWriters

        End Function

        ''' <summary>
        ''' Unlike the indexer lookups, ContainsKey does not throw for an unknown name.
        ''' </summary>
        Public Function ContainsPort(parCOMName As String) As Boolean

            Try

                Return poolReadersWriters.ContainsKey(parCOMName)


            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Uses the same "COM" plus number key form as the integer GetRFIDManager overload.
        ''' </summary>
        Public Function ContainsPort(parCOMNr As Integer) As Boolean

            Try

                Return poolReadersWriters.ContainsKey("COM" & parCOMNr.ToString)

            Catch ex As Exception
                ReallyCommonCommand.Log(ex, False, "", True, True)
                Return False
            End Try

        End Function

    End Class
End Namespace
