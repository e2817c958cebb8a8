' Options dialog that reads attendance-detection settings from the "RilevazionePresenze" section
' of the options store through Principale.PresenzeDbISIConn, shows them in its controls and writes
' them back. CaricaOpzioni runs once from the constructor and records the auto-lock flag in
' useAutoLockScreenInitialValue. SalvaOpzioni later compares against that flag to decide whether
' to ask for a restart. The timeout is kept in stored units and shown divided by 10000, and the
' ignored COM ports are kept as one space-separated string of numbers.
Imports ISIADOLibs.ISIOpzioni
Imports IXVEBEX

Public Class frmOpzioni

    ''' <summary>
    ''' Auto-lock flag as read at load time, so saving can tell whether the user changed it.
    ''' </summary>
    Private useAutoLockScreenInitialValue As Boolean

    ''' <summary>
    ''' init must follow InitializeComponent because CaricaOpzioni writes into the designer-created
    ''' controls.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        init()
    End Sub

    Private Sub init()
        CaricaOpzioni()
    End Sub

    Private Sub CaricaOpzioni()
        Try
            ' ************************************* USEFULLSCREEN ************************************************
            Dim useFullScreenValue As Boolean = CBool(GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useFullScreen", "false", False))
            ' ************************************* USEAUTOLOCKSCREEN ********************************************
            Dim useAutoLockScreen As Boolean = CBool(GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useAutoLockScreen", "false", False))
            ' ************************************* LISTA COM IGNORATE *******************************************
            Dim ListComToIgnore As String = GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "IgnoredComList", "", False)
            ' ************************************* AUTOLOCKSCREENTIMEOUT ****************************************
            Dim autoLockScreenTimeOut As Integer = CInt(CInt(GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", "60000", False)) / 10000)
            ' CInt throws if the stored text is not numeric, and the Catch then skips every
            ' control assignment below.
            Dim secondiAPValue As Integer = CInt(GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "SecondiAP", "30", False))
            Dim YearFromLoadEditionEvents As Integer = CInt(GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "YearFromLoadEditionEvents", "2022", False))


            ' The Catch leaves this at False on any read failure.
            useAutoLockScreenInitialValue = useAutoLockScreen
            uosIsFullScreen.Value = useFullScreenValue
            uosAutoLockScreen.Value = useAutoLockScreen
            DecSecTimeOut.ValoreNumerico = autoLockScreenTimeOut
            SecAP.ValoreNumerico = secondiAPValue
            NupBigYearFromLoadEditionEvents.ValoreNumerico = YearFromLoadEditionEvents

            clbCOMIgnorate.Items.Clear()
            ' The saved string starts with a space, so the first token is empty and never matches
            ' a port. The split is capped at 70 pieces, matching the 70 ports listed.
            Dim IgnoredComList As String() = ListComToIgnore.Split(" ".ToCharArray, 70)
            ' Builds a fixed list of ports 1 to 70 and checks each one whose number appears as a
            ' token. For example, " 3 12" checks COM 3 and COM 12.
            For i As Integer = 1 To 70
                Dim isValueInList As Boolean = False
                For j As Integer = 0 To IgnoredComList.Length - 1
                    If (IgnoredComList(j) = i.ToString) Then
                        isValueInList = True
                    End If
                Next
                clbCOMIgnorate.Items.Add("COM " & i.ToString, isValueInList)
            Next


        Catch ex As Exception
            ' Errors are logged and swallowed, so the form still opens with whatever controls were
            ' already filled.
            ErrorLog.Log("CaricaOpzioni", ex, False, "", True, True, False)
        End Try
    End Sub


    Private Sub SalvaOpzioni()
        Try
            ' ************************************* USEFULLSCREEN ************************************************
            Dim useFullScreenValue As Boolean = CBool(uosIsFullScreen.Value)

            ' ************************************* USEAUTOLOCKSCREEN ********************************************
            Dim useAutoLockScreen As Boolean = CBool(uosAutoLockScreen.Value)

            ' ************************************* AUTOLOCKSCREENTIMEOUT ****************************************
            Dim DecSec As Integer = CInt(DecSecTimeOut.ValoreNumerico)
            ' The spinner value is rounded by CInt before saving.
            Dim SecondiAP As Integer = CInt(SecAP.ValoreNumerico)
            Dim YearFromLoadEditionEvents As Integer = CInt(NupBigYearFromLoadEditionEvents.ValoreNumerico)

            ' ************************************* LISTA COM IGNORATE *******************************************
            Dim ListaComToIgnore As String = ""
            For i As Integer = 0 To clbCOMIgnorate.CheckedItems.Count - 1
                ' Each checked item's text goes through the numeric filter, giving the bare port
                ' number that CaricaOpzioni compares with i.ToString.
                ListaComToIgnore = ListaComToIgnore & " " & IXVEBEX.ISIVarie.StringFilter(clbCOMIgnorate.CheckedItems(i).ToString(), ISIVarie.FilterType.Numerico, "")
            Next


            ' ************************************* EFFETTUO IL SALVATAGGIO ********************************************
            SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useFullScreen", useFullScreenValue.ToString(), "", " ", False)
            SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useAutoLockScreen", useAutoLockScreen.ToString(), "", " ", False)
            SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "IgnoredComList", ListaComToIgnore, "", " ", False)
            SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "SecondiAP", SecondiAP.ToString(), "", " ", False)
            SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "YearFromLoadEditionEvents", YearFromLoadEditionEvents.ToString(), "", " ", False)


            ' The timeout has a floor of 3 display units (30000 stored), and the control is
            ' updated to match. The timeout is saved after this clamp, unlike the settings above
            ' it.
            If DecSec < 3 Then
                DecSec = 3
                DecSecTimeOut.ValoreNumerico = DecSec
            End If

            ' This reverses the load scaling, for example 6 becomes "60000".
            SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "AutoLockScreenTimeOut", (DecSec * 10000).ToString(), "", " ", False)


            ' ************************************* ATTIVO IL TIMER ************************************************
            g.GetAndCheckAutoLockTimer()

            MsgBox("Configurazione salvata!", MsgBoxStyle.Information)

            ' Only a change of the auto-lock flag since the form opened triggers the restart
            ' notice.
            If (useAutoLockScreen <> useAutoLockScreenInitialValue) Then
                MsgBox("Chiudere e riavviare il programma per attivare la nuova configurazione.", MsgBoxStyle.Information)
            End If


        Catch ex As Exception
            ' On failure, any settings written before the exception stay saved.
            ErrorLog.Log("SalvaOpzioni", ex, False, "", True, True, False)
        End Try
    End Sub


    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Closes without saving, so control edits are discarded.
        Me.Close()
    End Sub


    Private Sub btnSalvaConfigurazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvaConfigurazione.Click
        SalvaOpzioni()
        ' The form closes even if SalvaOpzioni logged an error.
        Me.Close()
    End Sub

End Class
