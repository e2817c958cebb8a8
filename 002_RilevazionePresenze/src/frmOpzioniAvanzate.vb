' Lets the user view and change the attendance-tracking option "useSingolaStrisciata", and wipe
' two database tables. The constructor loads the stored option into the uosSingolaStrisciata
' control. The save button writes the control's value back through ISIOpzioni and then closes the
' form. Each of the two delete buttons runs an unfiltered DELETE, but only after four confirmation
' prompts. Every database call goes through Principale.PresenzeDbISIConn.
Imports IXVEBEX
Imports ISIADOLibs

Public Class frmOpzioniAvanzate

#Region " Costruttori Finto "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        init()
    End Sub

#End Region

#Region " Procedure Personalizzate "

    Private Sub init()
        CaricaOpzioni()
    End Sub

    ''' <summary>
    ''' Reads the option from section "RilevazionePresenze" with "false" as the default. An
    ''' exception is logged rather than raised, so the form still opens and the control keeps its
    ''' designer value.
    ''' </summary>
    Private Sub CaricaOpzioni()
        Try

            Dim useSingolaStrisciataAttuale As Boolean

            useSingolaStrisciataAttuale = ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useSingolaStrisciata", "false", False)

            uosSingolaStrisciata.Value = useSingolaStrisciataAttuale

        Catch ex As Exception
            ErrorLog.Log("CaricaOpzioni", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub SalvaOpzioni()
        Try

            Dim useSingolaStrisciataAttuale As Boolean

            useSingolaStrisciataAttuale = uosSingolaStrisciata.Value

            ' The Boolean is stored as its ToString text, "True" or "False", which CaricaOpzioni
            ' converts back on the next load.
            ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "useSingolaStrisciata", useSingolaStrisciataAttuale.ToString, "", " ", False)
            ' This message appears only when SetValoreOpzioni returns without throwing.
            MsgBox("Configurazione salvata!", MsgBoxStyle.Information)
        Catch ex As Exception
            ErrorLog.Log("SalvaOpzioni", ex, False, "", True, True, False)
        End Try
    End Sub
#End Region

#Region " Gestione degli Eventi "

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.Close()
    End Sub

    Private Sub btnSalvaConfigurazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvaConfigurazione.Click
        ' SalvaOpzioni catches and logs its own errors, so the form closes even when the save
        ' failed.
        SalvaOpzioni()
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Each prompt uses DefaultButton2, so pressing Enter chooses No or Cancel and backs out. The
    ''' delete runs only after the user gets past all four prompts. It has no WHERE clause, so it
    ''' removes every row of EdizionePresenze.
    ''' </summary>
    Private Sub DeleteTutteStrisciate_Click(sender As System.Object, e As System.EventArgs) Handles DeleteTutteStrisciate.Click
        'allert x conferma
        If MsgBoxResult.No <> MsgBox("Procedere con l'eliminazione di tutte le strisciate?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question) Then
            If MsgBoxResult.No <> MsgBox("Sei proprio sicuro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Critical) Then
                If MsgBoxResult.No <> MsgBox("Questa operazione non sarà reversibile! Procedere?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Information) Then
                    If MsgBoxResult.Cancel <> MsgBox("Ok, Fatti Tuoi...", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical) Then

                        SQLUtils.ExecSqlCommand("DELETE * FROM EdizionePresenze", Principale.PresenzeDbISIConn.getOleDbConnection, -100, Nothing, False, True, Nothing)

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same four-prompt chain as DeleteTutteStrisciate_Click. The delete empties
    ''' Z_LezioniEsportate completely.
    ''' </summary>
    Private Sub ImpExpReset_Click(sender As System.Object, e As System.EventArgs) Handles ImpExpReset.Click
        'allert x conferma
        If MsgBoxResult.No <> MsgBox("Procedere con l'eliminazione delle liste di eventi esportati?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question) Then
            If MsgBoxResult.No <> MsgBox("Sei proprio sicuro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Critical) Then
                If MsgBoxResult.No <> MsgBox("Questa operazione non sarà reversibile! Procedere?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Information) Then
                    If MsgBoxResult.Cancel <> MsgBox("Ok, Fatti Tuoi...", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical) Then

                        SQLUtils.ExecSqlCommand("DELETE * FROM Z_LezioniEsportate", Principale.PresenzeDbISIConn.getOleDbConnection, -100, Nothing, False, True, Nothing)

                    End If
                End If
            End If
        End If
    End Sub
End Class
