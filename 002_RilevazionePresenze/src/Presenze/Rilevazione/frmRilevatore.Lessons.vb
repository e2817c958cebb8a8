' Decides which lessons a person may enter right now and records attendance. The lesson methods
' scan the shared m_LezioniAbilitate array under its SyncRoot. They keep lessons that
' IsLezioneAperta reports as open and whose TipoIngressoAmmesso accepts the caller's enrollment
' status. The per-person methods read the person's rows from TableIscritti and derive a status
' from the booking and payment flags. They collect the matching open lessons per edition, add the
' lessons open to non-enrolled people, and map the resulting IDs back to lesson objects.
' GetDataBarcodePortale turns a portal enrollment id into person, edition, status, name and photo,
' and the Salva methods insert timestamped rows through the shared connection.
Imports IXVEBEX
Imports IXVEBEX.DataUtils
Imports IXVEBEX.ErrorLog
Imports ISIADOLibs
Imports System.IO

Namespace Presenze.Rilevazione
Partial Public Class frmRilevatore
    Inherits System.Windows.Forms.Form

#Region "Tables"
#End Region

#Region "Lezioni abilitate"

    ''' <summary>
    ''' The statuses form a ladder, from Non_Iscritto up through In_ListaDattesa and
    ''' Partecipante_NON_Pagante to Partecipante_Pagante. A person is admitted when their rung is at
    ''' or above the lesson's TipoIngressoAmmesso and the lesson is currently open. For example, a
    ''' non-paying person facing a lesson set to Partecipante_Pagante gets False. When the status
    ''' matches but IsLezioneAperta is False, no Return runs and the function yields the Boolean
    ''' default, False.
    ''' </summary>
    Private Function IsLezioneApertaForTipoIscrizione(ByVal Lezione As EdizLez, ByVal TipoIscrizionePersona As enTipoPartecipante) As Boolean
        Try
            Select Case TipoIscrizionePersona
                Case enTipoPartecipante.Partecipante_Pagante
                    ' A paying participant accepts all four admitted types, so only the lesson's
                    ' opening time can exclude them.
                    If (Lezione.TipoIngressoAmmesso = enTipoPartecipante.In_ListaDattesa) Or (Lezione.TipoIngressoAmmesso = enTipoPartecipante.Partecipante_NON_Pagante) Or (Lezione.TipoIngressoAmmesso = enTipoPartecipante.Partecipante_Pagante) Or (Lezione.TipoIngressoAmmesso = enTipoPartecipante.Non_Iscritto) Then
                        If IsLezioneAperta(Lezione.LezioneInizio, Lezione.LezioneFine, False) Then Return True
                    Else
                        Return False
                    End If

                Case enTipoPartecipante.Partecipante_NON_Pagante
                    ' A non-paying participant is refused only by lessons reserved for paying
                    ' participants.
                    If (Lezione.TipoIngressoAmmesso = enTipoPartecipante.In_ListaDattesa) Or (Lezione.TipoIngressoAmmesso = enTipoPartecipante.Partecipante_NON_Pagante) Or (Lezione.TipoIngressoAmmesso = enTipoPartecipante.Non_Iscritto) Then
                        If IsLezioneAperta(Lezione.LezioneInizio, Lezione.LezioneFine, False) Then Return True
                    Else
                        Return False
                    End If

                Case enTipoPartecipante.In_ListaDattesa
                    ' A waiting-list person gets in only where the lesson admits the waiting list
                    ' or people who are not enrolled.
                    If (Lezione.TipoIngressoAmmesso = enTipoPartecipante.In_ListaDattesa) Or (Lezione.TipoIngressoAmmesso = enTipoPartecipante.Non_Iscritto) Then
                        If IsLezioneAperta(Lezione.LezioneInizio, Lezione.LezioneFine, False) Then Return True
                    Else
                        Return False
                    End If

                Case enTipoPartecipante.Non_Iscritto
                    ' A non-enrolled person gets in only to lessons open to everyone.
                    If (Lezione.TipoIngressoAmmesso = enTipoPartecipante.Non_Iscritto) Then
                        If IsLezioneAperta(Lezione.LezioneInizio, Lezione.LezioneFine, False) Then Return True
                    Else
                        Return False
                    End If

                Case Else
                    ' An unknown status is thrown here and caught just below, so callers see it
                    ' only as False plus a log entry.
                    Throw New Exception("Errore, Tipo iscrizione non prevista: TipoIscrizionePersona." & TipoIscrizionePersona.ToString)
            End Select
        Catch ex As Exception
            ' Lezione.ToString is evaluated inside the handler, so a Nothing lesson would raise a
            ' new exception from the Catch itself.
            ErrorLog.Log("Errore IsLezioneApertaForTipoIscrizione ", ex, False, "Lezione:" & Lezione.ToString & " TipoIscrizionePersona=" & TipoIscrizionePersona.ToString, True, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts the enabled lessons of one edition that this status may enter now. If an exception
    ''' occurs, it is logged and the function falls through to the Integer default, 0.
    ''' </summary>
    Private Function GetNumeroLezioniAperteOraIDEdizione(ByVal IDEdizione As Integer, ByVal statoIscritto As enTipoPartecipante) As Integer
        Try
            Dim i As Integer
            Dim ris As Integer = 0
            ' Holding the array's SyncRoot serializes this scan with any other code that locks the
            ' same object.
            SyncLock m_LezioniAbilitate.SyncRoot
                For i = 0 To m_LezioniAbilitate.Length - 1

                    If (IDEdizione = m_LezioniAbilitate(i).IDEdizione AndAlso IsLezioneApertaForTipoIscrizione(m_LezioniAbilitate(i), statoIscritto)) Then
                        ris += 1
                    End If
                Next
            End SyncLock
            Return ris
        Catch ex As Exception
            ErrorLog.Log("Errore UtilsIscrProc ", ex, False, "", True, True, False)
        End Try
    End Function

    ''' <summary>
    ''' Returns the edition's open lessons admissible for this status. When nothing matches it
    ''' returns Nothing, not an empty array, so callers must test IsNothing before reading Length.
    ''' </summary>
    Private Function GetLezioniAperteOraIDEdizione(ByVal IDEdizione As Integer, ByVal statoIscritto As enTipoPartecipante) As EdizLez()
        Try
            Dim i As Integer
            Dim ris() As EdizLez = Nothing
            SyncLock m_LezioniAbilitate.SyncRoot
                For i = 0 To m_LezioniAbilitate.Length - 1
                    If (IDEdizione = m_LezioniAbilitate(i).IDEdizione) AndAlso IsLezioneApertaForTipoIscrizione(m_LezioniAbilitate(i), statoIscritto) Then
                        ' The array grows one slot per match: the first match creates ris(0), and
                        ' each later one ReDim Preserves to Length+1. Three matches therefore give
                        ' lengths 1, 2 and 3, and the new element always goes in the last slot.
                        If IsNothing(ris) Then
                            ReDim ris(0)
                        Else
                            ReDim Preserve ris(ris.Length)
                        End If
                        ris(ris.Length - 1) = m_LezioniAbilitate(i)
                    End If
                Next
            End SyncLock

            Return ris
        Catch ex As Exception
            ErrorLog.Log("Errore UtilsIscrProc ", ex, False, "", True, True, False)
        End Try
    End Function

    ''' <summary>
    ''' Same count as GetNumeroLezioniAperteOraIDEdizione but across every edition. It returns 0
    ''' both when nothing matches and after a logged error.
    ''' </summary>
    Private Function GetNumLezioniAperteOra(ByVal TipoPersoneAmmesse As enTipoPartecipante) As Integer
        Try
            Dim i As Integer
            Dim ris As Integer = 0
            SyncLock m_LezioniAbilitate.SyncRoot
                For i = 0 To m_LezioniAbilitate.Length - 1
                    If IsLezioneApertaForTipoIscrizione(m_LezioniAbilitate(i), TipoPersoneAmmesse) Then
                        ris += 1
                    End If
                Next
            End SyncLock
            Return ris
        Catch ex As Exception
            ErrorLog.Log("Errore UtilsIscrProc ", ex, False, "", True, True, False)
        End Try
    End Function

    ''' <summary>
    ''' Like GetLezioniAperteOraIDEdizione without the edition filter. Passing Non_Iscritto yields
    ''' the lessons that anyone may enter.
    ''' </summary>
    Private Function GetLezioniAperteOraForTipoIscrizione(ByVal TipoIngressoAmmesso As enTipoPartecipante) As EdizLez()
        Try
            Dim i As Integer
            Dim ris() As EdizLez = Nothing
            SyncLock m_LezioniAbilitate.SyncRoot
                For i = 0 To m_LezioniAbilitate.Length - 1
                    If IsLezioneApertaForTipoIscrizione(m_LezioniAbilitate(i), TipoIngressoAmmesso) Then
                        If IsNothing(ris) Then
                            ReDim ris(0)
                        Else
                            ReDim Preserve ris(ris.Length)
                        End If
                        ris(ris.Length - 1) = m_LezioniAbilitate(i)
                    End If
                Next
            End SyncLock

            Return ris
        Catch ex As Exception
            ErrorLog.Log("Errore UtilsIscrProc ", ex, False, "", True, True, False)
        End Try
    End Function

    ''' <summary>
    ''' Applies only the time check, ignoring both edition and entry type.
    ''' </summary>
    Private Function GetLezioniAperteOra() As EdizLez()
        Try
            Dim i As Integer
            ' A local array left unassigned starts as Nothing in VB, which is what makes the
            ' IsNothing test below work on the first match. No open lessons means Nothing is
            ' returned.
            Dim ris() As EdizLez

            SyncLock m_LezioniAbilitate.SyncRoot
                For i = 0 To m_LezioniAbilitate.Length - 1
                    If IsLezioneAperta(m_LezioniAbilitate(i).LezioneInizio, m_LezioniAbilitate(i).LezioneFine, False) Then
                        If IsNothing(ris) Then
                            ReDim ris(0)
                        Else
                            ReDim Preserve ris(ris.Length)
                        End If
                        ris(ris.Length - 1) = m_LezioniAbilitate(i)
                    End If
                Next
            End SyncLock

            Return ris
        Catch ex As Exception
            ErrorLog.Log("Errore UtilsIscrProc ", ex, False, "", True, True, False)
        End Try
    End Function


#End Region

#Region "FUNZIONI NON PIU' USATE"

    ''' <summary>
    ''' flgPrenotazione wins: a booked row is waiting-list whatever its payment flag. Otherwise
    ''' flgConfermaPagamento picks paying or non-paying. A DBNull flag makes CBool throw; the error
    ''' is logged and the enum's default value is returned.
    ''' </summary>
    Private Function GetTipoIscrizionePersona(ByVal RowIscrizione As DataRow) As enTipoPartecipante
        Try
            If CBool(RowIscrizione("flgPrenotazione")) = True Then
                Return enTipoPartecipante.In_ListaDattesa
            ElseIf CBool(RowIscrizione("flgPrenotazione")) = False And CBool(RowIscrizione("flgConfermaPagamento")) = False Then
                Return enTipoPartecipante.Partecipante_NON_Pagante
            ElseIf CBool(RowIscrizione("flgPrenotazione")) = False And CBool(RowIscrizione("flgConfermaPagamento")) = True Then
                Return enTipoPartecipante.Partecipante_Pagante
            Else
                Throw New Exception("Errore, stato dell'iscrizione non previsto. Iscrizione = " & IXVEBEX.DataUtils.DataRowToString(RowIscrizione, False))
            End If
        Catch ex As Exception
            ErrorLog.Log("Errore UtilsIscrProc ", ex, False, "", True, True, False)
        End Try
    End Function

    ''' <summary>
    ''' Concatenates, across every enrollment row of the person, the open lessons of that row's
    ''' edition that the row's status admits. It returns True even when nothing is found, leaving
    ''' RetArrayEdizLez as Nothing. False means an exception was logged.
    ''' </summary>
    Private Function GetLezioniApertePersonaIsIscritta(ByVal IDPersona As Integer, ByRef RetArrayEdizLez() As EdizLez) As Boolean
        Try
            Dim rowsIscrPers As DataRow()
            SyncLock TableIscritti
                ' The Select filter is built from the integer id. TableIscritti is locked only for
                ' the Select itself, and the returned rows are read afterwards.
                rowsIscrPers = TableIscritti.Select("IDPersona = " & IDPersona.ToString)
            End SyncLock


            Dim i As Integer

            ' The output is cleared first so that a person with no enrollments, or no matching
            ' lessons, always comes back as Nothing.
            RetArrayEdizLez = Nothing
            If rowsIscrPers.Length = 0 Then
                RetArrayEdizLez = Nothing
            Else
                Dim RetEdizLez() As EdizLez
                Dim array_index, j As Integer

                array_index = 0
                For i = 0 To rowsIscrPers.Length - 1
                    ' Each row is evaluated with its own status, so the same person can be paying
                    ' on one edition and waiting-list on another. Two rows for the same edition
                    ' add that edition's lessons twice.
                    RetEdizLez = GetLezioniAperteOraIDEdizione(CInt(rowsIscrPers(i).Item("IDEdizione")), GetTipoIscrizionePersona(rowsIscrPers(i)))
                    If Not IsNothing(RetEdizLez) AndAlso RetEdizLez.Length >= 1 Then
                        If IsNothing(RetArrayEdizLez) Then
                            array_index = 0
                            ReDim RetArrayEdizLez(RetEdizLez.Length - 1)
                        Else
                            ' array_index marks where the new block starts. For example, with 2
                            ' lessons already stored and 3 new ones, the array is resized to
                            ' length 5 and the new lessons go to indexes 2, 3 and 4.
                            array_index = RetArrayEdizLez.Length
                            ReDim Preserve RetArrayEdizLez(RetArrayEdizLez.Length - 1 + RetEdizLez.Length)
                        End If
                        For j = 0 To RetEdizLez.Length - 1
                            RetArrayEdizLez(array_index + j) = RetEdizLez(j)
                        Next
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            ErrorLog.Log("GetLezioniAperteCuiPersonaIsIscritta", ex, False, "", True, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the lessons a person may be offered now. It takes the union of lessons open to
    ''' everyone and lessons the person's enrollments admit, removes lessons with a recent
    ''' entry-and-exit pair in dtPresenze, and always adds the last swiped lesson. The result goes
    ''' in RetLezioniAperte, and the return value only signals success.
    ''' </summary>
    Private Function GetLezioniAgibiliIDPersona(ByVal IDPersona As Integer, _
                                                ByVal IDLezioneUltimaStrisciata As Integer, _
                                                ByRef dtPresenze As DataTable, _
                                                ByRef RetLezioniAperte() As EdizLez) As Boolean
        Try
            'Legge le lezioni aperte.
            Dim LezioniAperteNonIscritto As EdizLez() = GetLezioniAperteOraForTipoIscrizione(enTipoPartecipante.Non_Iscritto)
            Dim LezioniAperteIscrizione As EdizLez() = Nothing

            'Legge le lezioni alle quali è iscritto (e quindi in ListaDattesa/non pagante/pagante).
            If GetLezioniApertePersonaIsIscritta(IDPersona, LezioniAperteIscrizione) = False Then Return False

            'Legge le ultime IDLezione alle quali è stato dato accesso alla persona negli ultimi 5 minuti (anche due possibili, una orizzontale e una verticale. Se strisciate in orizzontale una dietro l'altra se la persona ha rinunciato e poi ripreso o se non ha rinunciato dalle lezioni non scartate dal controllo delle iscrizioni)
            Dim Lezioni As New ArrayList
            ' Every later ID is resolved against this list. GetLezioniAperteOra returns Nothing
            ' when no lesson is open, in which case the Length access throws and the method logs
            ' and returns False.
            Dim LezioniAgibiliNow As EdizLez() = GetLezioniAperteOra()
            Dim i As Integer
            For i = 0 To LezioniAgibiliNow.Length - 1
                'Se esistono 2 rows con la stessa LEZIONE vuol dire che è entrato ed uscito di recente (TT) su questa lezione. 
                '(Non accade in passaggi successivi se la stessa persona entra ed esce da una lezione perchè il rilevatore legge gli ultimi 48 minuti e ritrova al massimo 1 presenza/uscita)
                If dtPresenze.Select("IDLezione = " & LezioniAgibiliNow(i).IDLezione).Length >= 2 AndAlso Not Lezioni.Contains(LezioniAgibiliNow(i).IDLezione) Then
                    ' Only lessons open now are examined, and each ID is recorded once even if it
                    ' has three or more rows.
                    Lezioni.Add(LezioniAgibiliNow(i).IDLezione)
                End If
            Next


            'Aggiunge le lezioni alle quali il partecipante è iscritto in modo attivo
            Dim ArrayLezioniAmmesso As New ArrayList
            ' IDs are stored as boxed values in an ArrayList, so Contains compares by value and
            ' each lesson is kept once even when both sources list it.
            If Not IsNothing(LezioniAperteNonIscritto) Then
                For i = 0 To LezioniAperteNonIscritto.Length - 1
                    If Not ArrayLezioniAmmesso.Contains(LezioniAperteNonIscritto(i).IDLezione) Then
                        ArrayLezioniAmmesso.Add(LezioniAperteNonIscritto(i).IDLezione)
                    End If
                Next
            End If

            If Not IsNothing(LezioniAperteIscrizione) Then
                For i = 0 To LezioniAperteIscrizione.Length - 1
                    If Not ArrayLezioniAmmesso.Contains(LezioniAperteIscrizione(i).IDLezione) Then
                        ArrayLezioniAmmesso.Add(LezioniAperteIscrizione(i).IDLezione)
                    End If
                Next
            End If

            'Esclude le lezioni alle qauli è stato dato accesso recentemente
            For i = 0 To Lezioni.Count - 1
                ' Remove drops only the first equal element, which is enough because the union
                ' above holds no duplicates.
                If ArrayLezioniAmmesso.Contains(CInt(Lezioni.Item(i))) Then
                    ArrayLezioniAmmesso.Remove(CInt(Lezioni.Item(i)))
                End If
            Next

            'Aggiunge la lezione dell'ultima strisciata se non è presente tra le lezioni aperte (questo accade quelle create in extralezionale). Se non si fa il controllo che la persona è ammai entrata nella lezione non è cortetto fare questo.
            If Not ArrayLezioniAmmesso.Contains(IDLezioneUltimaStrisciata) Then
                ' This ID is added unconditionally, even when it was just removed as a recent
                ' entry-and-exit, so the last swiped lesson always stays selectable.
                ArrayLezioniAmmesso.Add(IDLezioneUltimaStrisciata)
            End If

            Dim index As Integer = 0
            RetLezioniAperte = Nothing
            ' The array is sized to the ID count but filled only for IDs found among the open
            ' lessons. For example, with IDs {10, 12, 15} and lesson 15 not open now, the result
            ' has length 3 and slot 2 stays Nothing. An ID list that is empty gives a zero-length
            ' array.
            ReDim RetLezioniAperte(ArrayLezioniAmmesso.Count - 1)
            For i = 0 To ArrayLezioniAmmesso.Count - 1
                For j As Integer = 0 To LezioniAgibiliNow.Length - 1
                    If LezioniAgibiliNow(j).IDLezione = CInt(ArrayLezioniAmmesso(i)) Then
                        RetLezioniAperte(index) = LezioniAgibiliNow(j)
                        index += 1
                    End If
                Next
            Next

            Return True
        Catch ex As Exception
            ErrorLog.Log("GetLezioniAgibiliIDPersona", ex, False, "IDPersona=" & IDPersona & " IDLezioneUltimaStrisciata=" & IDLezioneUltimaStrisciata & " dtPresenze.rows.count=" & dtPresenze.Rows.Count, True, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same union as GetLezioniAgibiliIDPersona, without the recent-passage exclusion and without
    ''' the last swiped lesson. It returns Nothing when the enrollment lookup fails.
    ''' </summary>
    Private Function GetLezioniAperteIDPersona(ByVal IDPersona As Integer) As EdizLez()
        Try
            'Legge le lezioni aperte.
            Dim LezioniAperteNonIscritto As EdizLez() = GetLezioniAperteOraForTipoIscrizione(enTipoPartecipante.Non_Iscritto)
            Dim LezioniAperteIscrizione As EdizLez() = Nothing

            'Legge le lezioni alle quali è iscritto (e quindi in ListaDattesa/non pagante/pagante).
            If GetLezioniApertePersonaIsIscritta(IDPersona, LezioniAperteIscrizione) = False Then Return Nothing

            Dim LezioniNow As EdizLez() = GetLezioniAperteOra()

            Dim i, j As Integer

            'Aggiunge le lezioni alle quali il partecipante è iscritto in modo attivo
            Dim ArrayLezioniAmmesso As New ArrayList
            If Not IsNothing(LezioniAperteNonIscritto) Then
                For i = 0 To LezioniAperteNonIscritto.Length - 1
                    If Not ArrayLezioniAmmesso.Contains(LezioniAperteNonIscritto(i).IDLezione) Then
                        ArrayLezioniAmmesso.Add(LezioniAperteNonIscritto(i).IDLezione)
                    End If
                Next
            End If

            If Not IsNothing(LezioniAperteIscrizione) Then
                For i = 0 To LezioniAperteIscrizione.Length - 1
                    If Not ArrayLezioniAmmesso.Contains(LezioniAperteIscrizione(i).IDLezione) Then
                        ArrayLezioniAmmesso.Add(LezioniAperteIscrizione(i).IDLezione)
                    End If
                Next
            End If

            Dim index As Integer = 0
            Dim RetEdizLez() As EdizLez = Nothing
            ' As above, slots for IDs with no matching open lesson remain Nothing at the end of
            ' the array.
            ReDim RetEdizLez(ArrayLezioniAmmesso.Count - 1)
            For i = 0 To ArrayLezioniAmmesso.Count - 1
                For j = 0 To LezioniNow.Length - 1
                    If LezioniNow(j).IDLezione = CInt(ArrayLezioniAmmesso(i)) Then
                        RetEdizLez(index) = LezioniNow(j)
                        index += 1
                    End If
                Next
            Next
            Return RetEdizLez
        Catch ex As Exception
            ErrorLog.Log("GetLezioniAperteIDPersona", ex, False, "IDPersona=" & IDPersona, True, True, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Ora is stored as minutes since midnight, so 14:35 is saved as 14*60+35 = 875. The Data
    ''' column takes the database's own now function, so the two columns come from different clocks.
    ''' </summary>
    Public Shared Function SalvaPresenza(ByVal IDLezione As Integer, ByVal IDPersona As Integer) As Boolean
        Try
            Dim OraT As System.DateTime = System.DateTime.Now
            Dim Oram As Integer = OraT.Hour * 60 + OraT.Minute
            Dim strSql As String = "INSERT INTO EdizionePresenze (IDPersona,IDLezione,Ora,Data) VALUES (" & IDPersona & "," & IDLezione & "," & Oram.ToString & ", now)"
            ' Locking the connection object serializes this insert with any other code that locks
            ' the same connection.
            SyncLock Principale.PresenzeDbISIConn.getConnection
                Principale.PresenzeDbISIConn.ISIExecuteNonQuery(strSql)
            End SyncLock
            Return True
        Catch ex As Exception
            ErrorLog.Log("SalvaPresenza", ex, False, "IDLezione=" & IDLezione & " IDPersona=" & IDPersona, True, True, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the same shape of row to EdizionePresenzeExtra. Failures are only logged, with
    ''' different logging flags, and nothing is returned to the caller.
    ''' </summary>
    Public Shared Sub SalvaIdentificazionePersona(ByVal IDLezione As Integer, ByVal IDPersona As Integer)
        Try
            Dim OraT As System.DateTime = System.DateTime.Now
            Dim Oram As Integer = OraT.Hour * 60 + OraT.Minute
            Dim strSql As String = "INSERT INTO EdizionePresenzeExtra (IDPersona,IDLezione,Ora,Data) VALUES (" & IDPersona & "," & IDLezione & "," & Oram.ToString & ", now)"
            SyncLock Principale.PresenzeDbISIConn.getConnection
                Principale.PresenzeDbISIConn.ISIExecuteNonQuery(strSql)
            End SyncLock
        Catch ex As Exception
            ErrorLog.Log("SalvaPresenza", ex, False, "IDLezione=" & IDLezione & " IDPersona=" & IDPersona, False, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts DOTTORI before each COMMERCIALISTI in the text. The change happens only when the
    ''' word occurs after position 0 and the full phrase is not already present, so "ORDINE
    ''' COMMERCIALISTI" becomes "ORDINE DOTTORI COMMERCIALISTI".
    ''' </summary>
    Private Function GetTestoOrdine(ByVal TestoNelDb As String) As String
        Try
            If (TestoNelDb.IndexOf("COMMERCIALISTI") > 0) AndAlso (TestoNelDb.IndexOf("DOTTORI COMMERCIALISTI") < 0) Then
                Return TestoNelDb.Replace("COMMERCIALISTI", "DOTTORI COMMERCIALISTI")
            End If

            ' When no rewrite applies, the result is Nothing rather than the original text, so
            ' callers must fall back to their own value.
            Return Nothing
        Catch ex As Exception
            ErrorLog.Log("Errore UtilsIscrProc ", ex, False, "", True, True, False)
        End Try
    End Function

#End Region


#Region "GetDataBarcodePortale"
    ''' <summary>
    ''' Resolves a portal enrollment id to person, edition, status, display name and photo file
    ''' name. True with RetDataFound False means no usable enrollment; False means an error was
    ''' logged.
    ''' </summary>
    Private Function GetDataBarcodePortale(ByVal IDIscrizione As Integer,
                                           ByRef RetDataFound As Boolean,
                                           ByRef RetIDPersona As Integer,
                                           ByRef RetTipoIscrizione As enTipoPartecipante,
                                           ByRef RetIDEdizione As Integer,
                                           ByRef RetNomePersona As String,
                                           ByRef RetNomeImmagine As String) As Boolean
        Dim rowsOperatori As DataRow()
        Dim ImmagineSQL As String = ""
        Dim ImmagineIDPersonaSQL As String = ""
        Dim ImmaginePerCdMatr As String = ""

        Try
            ' These defaults are set before any lookup so the values logged by the Catch are
            ' always defined. RetNomePersona and RetNomeImmagine are not set on the early returns
            ' and keep whatever the caller passed in.
            RetIDPersona = -1
            RetIDEdizione = -1
            RetTipoIscrizione = enTipoPartecipante.In_ListaDattesa
            RetDataFound = False
            SyncLock TableIscritti
                rowsOperatori = TableIscritti.Select("PortaleIDIscrizione = " & IDIscrizione.ToString & "  AND  FlgDaPortale = True")
            End SyncLock

            If rowsOperatori.Length = 0 Then
                RetDataFound = False
                Return True
            End If

            ' A portal id matching several enrollment rows is treated as an error, which makes the
            ' method return False.
            If rowsOperatori.Length > 1 Then
                Throw New Exception("Errore! Numero di record trovati maggiore di 1! Trovati " & rowsOperatori.Length.ToString & " records.")
            End If

            ' Both IDPersona and IDEdizione must be present, not DBNull and non-empty. If either
            ' is missing, the row counts as not found rather than as an error.
            If (Not rowsOperatori(0).Item("IDPersona") Is Nothing) AndAlso (rowsOperatori(0).Item("IDPersona").GetType IsNot GetType(DBNull)) AndAlso (rowsOperatori(0).Item("IDPersona").ToString <> "") AndAlso (Not rowsOperatori(0).Item("IDEdizione") Is Nothing) AndAlso (rowsOperatori(0).Item("IDEdizione").GetType IsNot GetType(DBNull)) AndAlso (rowsOperatori(0).Item("IDEdizione").ToString <> "") Then
                RetIDPersona = CInt(rowsOperatori(0).Item("IDPersona"))
                RetIDEdizione = CInt(rowsOperatori(0).Item("IDEdizione"))
                RetTipoIscrizione = GetTipoIscrizionePersona(rowsOperatori(0))
                RetDataFound = True
            Else
                RetDataFound = False
                Return True
            End If

            If RetDataFound = True Then
                Dim rows() As DataRow
                SyncLock TableCdMatrIDpersona
                    rows = TableCdMatrIDpersona.Select("IDPersona = " & RetIDPersona.ToString)
                End SyncLock
                If rows.Length > 0 Then
                    ' cd_matr goes through CInt, so a DBNull value throws and the whole lookup
                    ' returns False.
                    ImmagineSQL = CInt(rows(0).Item("cd_matr")).ToString
                End If
            End If

            If RetDataFound = True Then
                ImmagineIDPersonaSQL = RetIDPersona.ToString & ".jpg"
            Else
                ImmagineIDPersonaSQL = ""
            End If

            If ImmagineSQL <> "" Then
                ' The photo named after the cd_matr value is preferred over the one named after
                ' IDPersona. For example, cd_matr 4521 and IDPersona 88 try "C4521.jpg" first,
                ' then "88.jpg".
                ImmaginePerCdMatr = "C" & ImmagineSQL & ".jpg"
            Else
                ImmaginePerCdMatr = ""
            End If

            ' When a name is empty, the path tested is the folder itself, and File.Exists returns
            ' False for a directory. An empty name therefore falls through to the next candidate
            ' or to "".
            If File.Exists(g.FotoProfessionistiPath & ImmaginePerCdMatr) Then
                RetNomeImmagine = ImmaginePerCdMatr
            ElseIf File.Exists(g.FotoProfessionistiPath & ImmagineIDPersonaSQL) Then
                RetNomeImmagine = ImmagineIDPersonaSQL
            Else
                RetNomeImmagine = ""
            End If


            RetNomePersona = ""
            If RetDataFound Then
                SyncLock TablePersone
                    ' rowsOperatori is reused here to hold the person row, whose Cognome and Nome
                    ' build the display name.
                    rowsOperatori = TablePersone.Select("IDPersona = " & RetIDPersona)
                End SyncLock
                If Not (rowsOperatori.Length < 1) Then
                    RetNomePersona = rowsOperatori(0).Item("Cognome").ToString & " " & rowsOperatori(0).Item("Nome").ToString
                End If
            End If

            Return True
        Catch ex As Exception
            ' The context logged includes every output computed so far, which helps show which
            ' step failed.
            ErrorLog.Log("Errore GetDataBarcodePortale ", ex, False, "IDIscrizione=" & IDIscrizione & " RetDataFound=" & RetDataFound & " RetIDPersona=" & RetIDPersona & " RetTipoIscrizione=" & RetTipoIscrizione.ToString & " RetIDEdizione=" & RetIDEdizione & " RetNomePersona=" & RetNomePersona & " NomeImmagineIDPersona=" & ImmagineIDPersonaSQL & " NomeImmagineCdMatr=" & ImmaginePerCdMatr, True, True, False)
            Return False
        End Try
    End Function


#End Region

End Class
End Namespace
