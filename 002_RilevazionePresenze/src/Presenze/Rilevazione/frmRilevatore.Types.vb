' Holds the helper types of frmRilevatore. EdizLez describes one lesson of an edition:
' LoadDataFromDB fills it from the Lezioni and Edizioni tables by IDEdizione and IDLezione,
' ToString dumps it for the error log, and getShortDescription turns it into a one-line label.
' UIQueueData carries one UI request: a UIAction kind, a target pnlPorta, its texts and colours,
' the person's data and the lessons they may attend. Its ToString embeds each EdizLez dump.
' SetPresenzaNonRegistrata presets the record as an alert panel. The three enums classify the UI
' action, the event's payment mode and who is admitted.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports IXVEBEX.ISIVarie
Imports ISIADOLibs
Imports IXVEBEX

Namespace Presenze.Rilevazione
Partial Public Class frmRilevatore
    Inherits System.Windows.Forms.Form

    Partial Public Structure EdizLez
        ' IMPORTANTARE:
        ' se si aggiunge un campo, va inserito anche nella funzione "ToString" !!

        'LEZIONE

        'PARTECIPANTE

        Public Overrides Function ToString() As String
            Dim r As String
            Dim sb As New System.Text.StringBuilder("")
            Try
                ' Each field goes on its own "EdizLez:"-prefixed line, so several dumps joined one
                ' after another, as UIQueueData.ToString does, stay readable.
                sb.Append("- EdizLez -" & vbCrLf)
                sb.Append("EdizLez: IDEdizione = " & IDEdizione & vbCrLf)
                sb.Append("EdizLez: IDLezione = " & IDLezione & vbCrLf)
                sb.Append("EdizLez: IscrObbligatoria = " & IscrObbligatoria & vbCrLf)
                sb.Append("EdizLez: IscrEffettivaObbligatoria = " & IscrEffettivaObbligatoria & vbCrLf)
                ' Reads the backing field m_TipoIngressoAmmesso directly rather than going through
                ' a property.
                sb.Append("EdizLez: TipoIngressoAmmesso = " & m_TipoIngressoAmmesso.ToString & vbCrLf)
                sb.Append("EdizLez: LezioneInizio = " & LezioneInizio & vbCrLf)
                sb.Append("EdizLez: LezioneFine = " & LezioneFine & vbCrLf)
                sb.Append("EdizLez: DataLezione = " & DataLezione.ToLongDateString & vbCrLf)
                sb.Append("EdizLez: TitoloEdizione = " & TitoloEdizione & vbCrLf)
                sb.Append("EdizLez: TitoloLezione = " & TitoloLezione & vbCrLf)
                sb.Append("EdizLez: EdizioneUsaPortale = " & EdizioneUsaPortale & vbCrLf)
                sb.Append("EdizLez: TipoEvento = " & TipoEvento.ToString & vbCrLf)
                r = sb.ToString
            Catch ex As Exception
                ' The lines appended before the failure are kept after the error prefix, so a
                ' partial dump still reaches the log.
                r = "EdizLez: Errore Nel ToString: " & sb.ToString
            End Try
            Return r
        End Function

        ''' <summary>
        ''' Returns True only when every query finished. IDEdizione and IDLezione must already be
        ''' set, because their values are concatenated into each SQL text. SyncLock on the object
        ''' returned by getConnection serialises these queries with any other code that locks that
        ''' same object.
        ''' </summary>
        Public Function LoadDataFromDB() As Boolean
            Dim bRet As Boolean = True
            Try
                SyncLock Principale.PresenzeDbISIConn.getConnection
                    ' Lesson start and end are stored as they come from the table;
                    ' getShortDescription treats them as minutes since midnight.
                    Me.LezioneInizio = Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT OrarioInizio FROM Lezioni WHERE IDEdizione = " & Me.IDEdizione.ToString & "  AND  IDLezione = " & Me.IDLezione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result
                    Me.LezioneFine = Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT OrarioFine FROM Lezioni WHERE IDEdizione = " & Me.IDEdizione.ToString & "  AND  IDLezione = " & Me.IDLezione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result
                    Me.DataLezione = Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT DataLezione FROM Lezioni WHERE IDEdizione = " & Me.IDEdizione.ToString & "  AND  IDLezione = " & Me.IDLezione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result
                    Me.EdizioneUsaPortale = Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT flgUsaPortale FROM Edizioni WHERE IDEdizione = " & Me.IDEdizione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result

                    ' flgGratuito decides first, and flgSoloPagatiOccupanoPosto is queried only
                    ' for an edition that is not free. For example, False then True gives
                    ' PagamentoPrioritaPagamento, while both False gives
                    ' PagamentoPrioritaIscrizione.
                    If Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT flgGratuito FROM Edizioni WHERE IDEdizione = " & Me.IDEdizione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result Then
                        Me.TipoEvento = enTipoEvento.Gratuito
                    ElseIf Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT flgSoloPagatiOccupanoPosto FROM Edizioni WHERE IDEdizione = " & Me.IDEdizione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result Then
                        Me.TipoEvento = enTipoEvento.PagamentoPrioritaPagamento
                    Else
                        Me.TipoEvento = enTipoEvento.PagamentoPrioritaIscrizione
                    End If

                    ' NullToZero with "" turns a NULL title into an empty string before it is
                    ' passed to StringRemoveDoubleChar with a space character.
                    Me.TitoloEdizione = IXVEBEX.ISIVarie.StringRemoveDoubleChar(IXVEBEX.ISIVarie.NullToZero(Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT TitoloEdizione FROM Edizioni WHERE IDEdizione = " & Me.IDEdizione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result, ""), " "c)
                    ' The RIGHT JOIN keeps the Lezioni row even when there is no matching
                    ' LezioneDocenti row. The title then comes back NULL, becomes "", and
                    ' getShortDescription leaves out the lesson-title segment.
                    Me.TitoloLezione = IXVEBEX.ISIVarie.StringRemoveDoubleChar(IXVEBEX.ISIVarie.NullToZero(Principale.PresenzeDbISIConn.ISIExecuteScalar("SELECT LezioneDocenti.TitoloLezioneDocente FROM LezioneDocenti RIGHT JOIN Lezioni ON LezioneDocenti.IDLezione = Lezioni.IDLezione WHERE Lezioni.IDEdizione = " & Me.IDEdizione.ToString & "  AND  Lezioni.IDLezione = " & Me.IDLezione.ToString, ISIConn.enDBExceptionBehavior.ThrowException, Nothing).result, ""), " "c)
                End SyncLock
            Catch ex As Exception
                ' Only times, portal flag and titles are reset here. DataLezione and TipoEvento
                ' keep whatever was assigned before the failing query, and the log gets this
                ' structure's ToString.
                Me.LezioneInizio = 0
                Me.LezioneFine = 0
                Me.EdizioneUsaPortale = False
                Me.TitoloEdizione = ""
                Me.TitoloLezione = ""
                ErrorLog.Log("Errore nel caricamento dei dati dell'Edizione/Lezione", ex, False, Me.ToString, True, True, False)
                bRet = False
            End Try
            Return bRet
        End Function

        ''' <summary>
        ''' Builds "type - dd/MM/yyyy dalle H:mm alle H:mm - edition title", then adds " - lesson
        ''' title" when that title is not blank. With getTipoEntrata True it also adds the admission
        ''' rule taken from m_TipoIngressoAmmesso.
        ''' </summary>
        Public Function getShortDescription(Optional getTipoEntrata As Boolean = False) As String
            Dim r As String
            Dim sApp As String
            Try
                ' getTipoEntrata = T --> se è Gratuito/Pagamento/PartecipazioneNonPagante devo mettere solo Ingresso libero/Entranoi Paganti/Entrano in parecipanti
                Select Case Me.TipoEvento
                    Case enTipoEvento.Gratuito
                        sApp = "Gratuito"
                    ' Both paid kinds show the same label, so the text tells only free events
                    ' apart from paid ones.
                    Case enTipoEvento.PagamentoPrioritaIscrizione
                        sApp = "A Pagamento"
                    Case enTipoEvento.PagamentoPrioritaPagamento
                        sApp = "A Pagamento"
                End Select

                r = sApp & " - "
                ' The times are minutes since midnight, so 570 \ 60 = 9 and 570 Mod 60 = 30 gives
                ' "9:30". The hour is not zero-padded, but the minutes always have two digits, so
                ' 605 gives "10:05".
                r &= Me.DataLezione.ToString("dd/MM/yyyy") & " dalle " & (Me.LezioneInizio \ 60).ToString("0") & ":" & (Me.LezioneInizio Mod 60).ToString("00") & " alle " & (Me.LezioneFine \ 60).ToString("0") & ":" & (Me.LezioneFine Mod 60).ToString("00") & " - " & Me.TitoloEdizione
                ' The empty Then branch means the lesson title is appended only when it still has
                ' text after Trim.
                If Me.TitoloLezione.Trim = "" Then
                Else
                    r &= " - " & Me.TitoloLezione
                End If

                If getTipoEntrata Then
                    ' Any other admission value adds no rule text.
                    Select Case Me.m_TipoIngressoAmmesso
                        Case enTipoPartecipante.Non_Iscritto
                            r &= " - Entrata Libera"
                        Case enTipoPartecipante.In_ListaDattesa
                            r &= " - Entrano i Partecipanti e le persone in Lista d'Attesa"
                        Case enTipoPartecipante.Partecipante_NON_Pagante
                            r &= " - Entrano solo i Partecipanti (paganti e non)"
                        Case enTipoPartecipante.Partecipante_Pagante
                            r &= " - Entrano solo i Partecipanti Paganti"
                        Case Else
                    End Select
                End If

            Catch ex As Exception
                ' The error is logged and r is returned as far as it was built before the
                ' exception.
                ErrorLog.Log("Errore nella generazione della descrizione", ex, False, "", False, True, False)
            End Try
            Return r
        End Function

    End Structure

    ''' <summary>
    ''' As a class, a UIQueueData instance is passed by reference, so every holder sees changes made
    ''' through SetPresenzaNonRegistrata.
    ''' </summary>
    Public Class UIQueueData
        ' frmRilevatore.Persons names its UIQueueData variables uiAction, which hides the enum UIAction there.
        Public Const uiShowError As UIAction = UIAction.uiShowError
        Public Const uiUpdatePanel As UIAction = UIAction.uiUpdatePanel
        Public Const uiAskUser As UIAction = UIAction.uiAskUser
        ''' <summary>
        ''' Until it is assigned, this holds UIAction's zero value, uiShowError.
        ''' </summary>
        Public flgAction As UIAction
        Public pnl As pnlPorta
        Public pnlTitolo As String
        Public pnlTitoloColore As Color = Color.Black
        Public pnlDesc As String
        Public pnlDescColore As Color = Color.Black
        Public pnlMsg As String
        ''' <summary>
        ''' Unlike the other colours this has no initialiser, so it stays Color.Empty until set; the
        ''' defaults give black text on SystemColors.Control with a navy border.
        ''' </summary>
        Public pnlMsgColore As Color
        Public pnlColoreSfondo As Color = System.Drawing.SystemColors.Control
        Public pnlColoreBordo As Color = Color.Navy

        Public LogMessage As String

        Public NomePersona As String
        Public NomeImmagine As String
        Public IDPersona As Int32
        Public LezioniAgibili() As EdizLez

        Public Overrides Function ToString() As String
            Dim r As String
            Dim sb As New System.Text.StringBuilder("")
            Try
                sb.Append("- UIQueueData -" & vbCrLf)

                If Not IsNothing(flgAction) Then
                    sb.Append("UIQueueData: flgAction = " & flgAction.ToString() & vbCrLf)
                Else
                    sb.Append("UIQueueData: flgAction = nothing" & vbCrLf)
                End If

                If Not IsNothing(pnl) Then
                    ' The panel is identified in the dump only by its lblNumero text.
                    sb.Append("UIQueueData: pnl = " & pnl.lblNumero.Text & vbCrLf)
                Else
                    sb.Append("UIQueueData: pnl = nothing" & vbCrLf)
                End If

                sb.Append("UIQueueData: pnlTitolo = " & pnlTitolo & vbCrLf)
                sb.Append("UIQueueData: pnlTitoloColore = " & pnlTitoloColore.ToString() & vbCrLf)
                sb.Append("UIQueueData: pnlDesc = " & pnlDesc & vbCrLf)
                sb.Append("UIQueueData: pnlDescColore = " & pnlDescColore.ToString() & vbCrLf)
                sb.Append("UIQueueData: pnlMsg = " & pnlMsg & vbCrLf)
                sb.Append("UIQueueData: pnlMsgColore = " & pnlMsgColore.ToString() & vbCrLf)
                sb.Append("UIQueueData: pnlColoreSfondo = " & pnlColoreSfondo.ToString() & vbCrLf)
                sb.Append("UIQueueData: pnlColoreBordo = " & pnlColoreBordo.ToString() & vbCrLf)

                sb.Append("UIQueueData: LogMessage = " & LogMessage & vbCrLf)

                sb.Append("UIQueueData: NomePersona = " & NomePersona & vbCrLf)
                sb.Append("UIQueueData: NomeImmagine = " & NomeImmagine & vbCrLf)
                sb.Append("UIQueueData: IDPersona = " & IDPersona & vbCrLf)


                ' Appends one nested EdizLez dump per lesson; a missing or empty array writes a
                ' single marker line instead.
                If Not IsNothing(LezioniAgibili) AndAlso LezioniAgibili.Length > 0 Then
                    For i As Integer = 0 To LezioniAgibili.Length - 1
                        sb.Append(LezioniAgibili(i).ToString())
                    Next i
                Else
                    sb.Append("UIQueueData: LezioniAgibili = nothing or .count=0" & vbCrLf)
                End If

                r = sb.ToString
            Catch ex As Exception
                r = "UIQueueData: Errore Nel ToString: " & sb.ToString
            End Try
            Return r
        End Function

        ''' <summary>
        ''' NomePersona must be filled in first, because it is copied into both the panel message
        ''' and LogMessage. pnlTitolo, its colour and flgAction are left unchanged.
        ''' </summary>
        Public Sub SetPresenzaNonRegistrata()
            Me.pnlDesc = "PRESENZA   NON   REGISTRATA!"
            Me.pnlDescColore = Color.White
            Me.pnlMsg = Me.NomePersona
            Me.pnlMsgColore = Color.Yellow
            Me.LogMessage = Me.NomePersona & ": PRESENZA   NON   REGISTRATA!"
            ' Pure red background with a yellow border; clearing NomeImmagine leaves the panel
            ' with no image name.
            Me.pnlColoreSfondo = Color.FromArgb(255, 0, 0)
            Me.pnlColoreBordo = Color.FromArgb(255, 255, 0)
            Me.NomeImmagine = ""
        End Sub
    End Class

    Public Enum UIAction
        uiShowError
        uiUpdatePanel
        uiAskUser
    End Enum

    ''' <summary>
    ''' LoadDataFromDB picks one of these from the edition's flgGratuito and
    ''' flgSoloPagatiOccupanoPosto columns.
    ''' </summary>
    Public Enum enTipoEvento
        Gratuito
        PagamentoPrioritaIscrizione
        PagamentoPrioritaPagamento
    End Enum

    ''' <summary>
    ''' getShortDescription maps each of these values to the admission text it shows for
    ''' m_TipoIngressoAmmesso.
    ''' </summary>
    Public Enum enTipoPartecipante
        Non_Iscritto
        In_ListaDattesa
        Partecipante_NON_Pagante
        Partecipante_Pagante
    End Enum

End Class
End Namespace
