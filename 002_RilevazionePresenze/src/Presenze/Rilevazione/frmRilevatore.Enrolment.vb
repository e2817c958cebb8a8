' Turns a scanned barcode into a person, an enrollment and a photo, then registers that person's
' attendance at an edition's lessons. The two GetDataBarcode functions query the in-memory tables
' TableIscritti, TableCdMatrIDpersona and TablePersone, each inside a SyncLock on the table
' object, and report "not found" through RetDataFound while still returning True.
' AvviaProceduraIscrizionePersonaAdEdizione takes a resolved person, finds the lessons open now,
' reads the person's existing swipes from EdizionePresenze, and then saves a presence, asks the
' person to choose a lesson, or reports an error. On every path that finishes without an exception
' it hands a UIQueueData to UIQueue, so the panel itself is updated later from the queue and never
' from here. GetLezioniAgibiliIDPersonaIDEdizione narrows the open lessons when repeated swipes
' exist, and SetMsgToStatoPersona fills the queued message text and colour from the enrollment
' flags before it is enqueued.
Imports IXVEBEX
Imports IXVEBEX.CorsiDiLaurea
Imports System.Data.OleDb

Namespace Presenze.Rilevazione
Partial Public Class frmRilevatore
    Inherits System.Windows.Forms.Form

#Region " Dati "
    '============================================================================
    '   STRUTTURE DATI del RILEVATORE                                          
    '============================================================================

#End Region



#Region " Funzioni: Iscrizione Barcode e letture XML "

    ''' <summary>
    ''' Funzione che si appoggia direttamente a TableIscritti (in memoria) per leggere
    ''' i dati stampati sul barcode. Agevola le operazioni di segreteria scandendo 
    ''' singolamente le iscrizioni.
    ''' </summary>
    ''' <param name="NumPrenotazione">Numero della prenotazione letto da XML</param>
    ''' <param name="IDEdizione">Codice dell'Edizione corrente</param>
    ''' <param name="RetDataFound">Torna TRUE se i dati sono stati trovati</param>
    ''' <param name="RetIDPersona">Torna il codice della persona trovata</param>
    ''' <param name="RetTipoIscrizione">Torna il tipo di iscrizione(Pagante, Gratuita, etc.).</param>
    ''' <param name="RetNomePersona">Torna il nome della persona richiesta</param>
    ''' <param name="RetNomeImmagine">Torna il riferimento alla foto (CdMatr preferito ad IDPersona)</param>
    Private Function GetDataBarcodeXML(ByVal NumPrenotazione As Integer, ByVal IDEdizione As Integer, ByRef RetDataFound As Boolean, _
                                       ByRef RetIDPersona As Integer, ByRef RetTipoIscrizione As enTipoPartecipante, _
                                       ByRef RetNomePersona As String, ByRef RetNomeImmagine As String) As Boolean

        ' Righe is reused for three lookups in turn: the enrollment row, the registration-number
        ' row and the person row.
        Dim Righe() As DataRow
        Dim NomeFotoCdMatr As String = ""
        Dim NomeFotoIDPersona As String = ""
        Dim CdMatr As String = ""
        Try

            ' The outputs are set to neutral values first, so an early return or the error log
            ' always sees them as -1, waiting list and not found.
            RetIDPersona = -1
            RetTipoIscrizione = enTipoPartecipante.In_ListaDattesa
            RetDataFound = False

            ' Each Select runs under a lock on the table object itself, the same object every
            ' other lookup in this file locks.
            SyncLock TableIscritti
                ' Only XML-sourced enrollments match, keyed by portal booking number; booking 1234
                ' in edition 7 builds "PortaleIDIscrizione = 1234  AND  IDEdizione = 7  AND
                ' flgDaXML = True".
                Righe = TableIscritti.Select("PortaleIDIscrizione = " & NumPrenotazione.ToString & _
                                             "  AND  IDEdizione = " & IDEdizione.ToString & _
                                             "  AND  flgDaXML = True")
            End SyncLock
            
            ' No match is a normal outcome (True with RetDataFound False), while more than one
            ' match is thrown so the catch logs it and returns False.
            If Righe.Length = 0 Then
                RetDataFound = False
                Return True
            ElseIf Righe.Length > 1 Then
                Throw New Exception("Errore! Numero di record trovati maggiore di 1! Trovati " & Righe.Length.ToString & " records.")
            End If

            'Prelevo il tipo di iscrizione dalla riga estratta
            If Not Righe(0).Item("IDPersona") Is Nothing AndAlso Not Righe(0).Item("IDPersona").GetType Is GetType(System.DBNull) AndAlso Righe(0).Item("IDPersona").ToString <> "" Then
                ' Reached only when the row's IDPersona is present, not DBNull and not empty text;
                ' the enrollment type is then derived from the same row.
                RetIDPersona = CType(Righe(0).Item("IDPersona"), Integer)
                RetTipoIscrizione = GetTipoIscrizionePersona(Righe(0))
                RetDataFound = True
            Else
                'Dato non trovato.
                RetDataFound = False
                ' A booking without a person returns here before the photo and name steps, so
                ' RetNomeImmagine and RetNomePersona keep whatever values the caller passed in.
                Return True
            End If

            If RetDataFound Then
                SyncLock TableCdMatrIDpersona
                    ' Only the first matching row's cd_matr is used. Its Integer round trip drops
                    ' leading zeros from a textual value, so "0042" becomes "42".
                    Righe = TableCdMatrIDpersona.Select("IDPersona = " & RetIDPersona.ToString)
                End SyncLock
                If Righe.Length > 0 Then
                    'În realtà c'è un prefisso come p.es. N123.jpg, C123.jpg ecc... dove n t c c c sono prefissi !!!!!!!!!!
                    CdMatr = CType(Righe(0).Item("cd_matr"), Integer).ToString
                End If
            End If

            'Individuo le foto
            If RetDataFound Then
                ' Fallback photo name from the person id, e.g. person 57 gives "57.jpg".
                NomeFotoIDPersona = RetIDPersona.ToString & ".jpg"
            Else
                NomeFotoIDPersona = ""
            End If
            If CdMatr <> "" Then
                ' The registration-number photo is "C" plus CdMatr, e.g. "C123.jpg"; it stays
                ' empty when no cd_matr row exists.
                NomeFotoCdMatr = "C" & CdMatr & ".jpg"
            Else
                NomeFotoCdMatr = ""
            End If
            ' The CdMatr photo wins over the id photo. With an empty CdMatr name the path is just
            ' the folder, and File.Exists returns False for a directory, so the id photo is tried
            ' next.
            If Io.File.Exists(g.FotoProfessionistiPath & NomeFotoCdMatr) Then
                RetNomeImmagine = NomeFotoCdMatr
            ElseIf Io.File.Exists(g.FotoProfessionistiPath & NomeFotoIDPersona) Then
                RetNomeImmagine = NomeFotoIDPersona
            Else
                ' An empty name means neither candidate file exists in the photo folder.
                RetNomeImmagine = ""
            End If

            ' The display name is the surname, a space, then the first name, taken from the first
            ' matching person row.
            RetNomePersona = ""
            If RetDataFound Then
                SyncLock TablePersone
                    Righe = TablePersone.Select("IDPersona = " & RetIDPersona)
                End SyncLock
                ' A missing person row leaves the name empty but keeps RetDataFound True, unlike
                ' GetDataBarcodeApplicativo, which turns it False.
                If Righe.Length >= 1 Then
                    RetNomePersona = Righe(0).Item("Cognome").ToString & " " & Righe(0).Item("Nome").ToString
                End If
            End If

            Return True

        Catch ex As Exception

            ' The context logged is whatever the ByRef outputs held at the moment of failure, so
            ' partial results can be seen in the log.
            Call IXVEBEX.ErrorLog.Log("Errore GetDataBarcodeXML ", ex, False, _
                        "NumPrenotazione=" & NumPrenotazione & _
                        " RetDataFound=" & RetDataFound & _
                        " RetIDPersona=" & RetIDPersona & _
                        " RetTipoIscrizione=" & RetTipoIscrizione.ToString & _
                        " IDEdizione=" & IDEdizione & _
                        " RetNomePersona=" & RetNomePersona & _
                        " NomeImmagineIDPersona=" & NomeFotoIDPersona & _
                        " NomeImmagineCdMatr=" & NomeFotoCdMatr, True, True, False)

            ' False means only that an exception was logged; the outputs may be partly filled.
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Funzione per ottenere tutti i dati stampati sul Barcode, facendo semplicemente una richiesta di IDpersona e IDEdizione
    ''' </summary>
    ''' <param name="IDPersona">Codice della persona letta dal barcode</param>
    ''' <param name="IDEdizione">Codice dell'Edizione corrente</param>
    ''' <param name="RetDataFound">Torna TRUE se i dati sono stati trovati</param>
    ''' <param name="RetTipoIscrizione">Torna il tipo di iscrizione(Pagante, Gratuita, etc.).</param>
    ''' <param name="RetNomePersona">Torna il nome della persona richiesta.</param>
    ''' <param name="RetNomeImmagine">Torna il riferimento alla foto.</param>
    Private Function GetDataBarcodeApplicativo(ByVal IDPersona As Integer, ByVal IDEdizione As Integer, ByRef RetDataFound As Boolean, _
                                       ByRef RetTipoIscrizione As enTipoPartecipante, _
                                       ByRef RetNomePersona As String, _
                                       ByRef RetNomeImmagine As String) As Boolean

        ' Same locals as the XML variant; here the person id comes straight from the barcode
        ' instead of from a booking row.
        Dim Righe() As DataRow
        Dim NomeFotoCdMatr As String = ""
        Dim NomeFotoIDPersona As String = ""
        Dim CdMatr As String = ""

        Try
            ' Only the type and the found flag get defaults; the name and image outputs are set
            ' later, on the paths that reach them.
            RetTipoIscrizione = enTipoPartecipante.In_ListaDattesa
            RetDataFound = False

            SyncLock TableIscritti
                ' Matches only application-side enrollments (flgDaXML = false), keyed by person id
                ' and edition rather than by booking number.
                Righe = TableIscritti.Select("IDPersona = " & IDPersona.ToString & _
                                             "  AND  IDEdizione = " & IDEdizione.ToString & _
                                             "  AND  flgDaXML = false")
            End SyncLock

            ' Same rule as the XML variant: zero rows returns True with RetDataFound False, and
            ' several rows are thrown and logged.
            If Righe.Length = 0 Then
                RetDataFound = False
                Return True
            ElseIf Righe.Length > 1 Then
                Throw New Exception("Errore! Numero di record trovati maggiore di 1! Trovati " & Righe.Length.ToString & " records.")
            End If

            If Righe.Length = 1 Then
                'Prelevo il tipo di iscrizione dalla riga estratta
                RetTipoIscrizione = GetTipoIscrizionePersona(Righe(0))
                ' RetDataFound may still turn False further down if the person row is missing.
                RetDataFound = True
            Else
                RetDataFound = False
                Return True
            End If

            'Cerco CdMatr associato e Ricavo le foto associate a CdMatr e IDPersona
            SyncLock TableCdMatrIDpersona
                ' The registration-number lookup uses the barcode's IDPersona directly, because
                ' this path needs no id from the enrollment row.
                Righe = TableCdMatrIDpersona.Select("IDPersona = " & IDPersona.ToString)
            End SyncLock
            If Righe.Length > 0 Then
                'În realtà c'è un prefisso come p.es. N123.jpg, C123.jpg ecc... dove n t c c c sono prefissi !!!!!!!!!!
                CdMatr = CType(Righe(0).Item("cd_matr"), Integer).ToString
            End If
            ' The id photo name is always built here, because an enrollment row was found for this
            ' person.
            NomeFotoIDPersona = IDPersona.ToString & ".jpg"
            If CdMatr <> "" Then
                NomeFotoCdMatr = "C" & CdMatr & ".jpg"
            Else
                NomeFotoCdMatr = ""
            End If
            ' Same preference order: the CdMatr photo first, then the IDPersona photo, otherwise
            ' an empty name.
            If Io.File.Exists(g.FotoProfessionistiPath & NomeFotoCdMatr) Then
                RetNomeImmagine = NomeFotoCdMatr
            ElseIf Io.File.Exists(g.FotoProfessionistiPath & NomeFotoIDPersona) Then
                RetNomeImmagine = NomeFotoIDPersona
            Else
                RetNomeImmagine = ""
            End If

            'Trovo il nome della persona
            RetNomePersona = ""
            SyncLock TablePersone
                Righe = TablePersone.Select("IDPersona = " & IDPersona)
            End SyncLock
            ' Without a TablePersone row, RetDataFound becomes False even though the enrollment
            ' and its type were found and RetTipoIscrizione stays set.
            If Righe.Length >= 1 Then
                RetNomePersona = Righe(0).Item("Cognome").ToString & " " & Righe(0).Item("Nome").ToString
                RetDataFound = True
            Else
                RetDataFound = False
                Return True
            End If

            Return True

        Catch ex As Exception

            ' The logged context covers the inputs and the partial outputs as they stood when the
            ' exception hit.
            Call IXVEBEX.ErrorLog.Log("Errore GetDataBarcodeApplicativo ", ex, False, _
                        " RetDataFound=" & RetDataFound & _
                        " IDPersona=" & IDPersona & _
                        " IDEdizione=" & IDEdizione & _
                        " RetNomePersona=" & RetNomePersona & _
                        " NomeImmagineIDPersona=" & NomeFotoIDPersona & _
                        " NomeImmagineCdMatr=" & NomeFotoCdMatr, True, True, False)

            ' False only on an exception; not-found cases return True.
            Return False

        End Try
    End Function

#End Region

#Region " Iscrizione Persona "
    ''' <summary>
    ''' Decides how a swipe by IDPersona for IDEdizione is handled. It reads the person's earlier
    ''' swipes on the lessons open now (newest first) and branches on how many open lessons there
    ''' are and how many swipes the latest lesson already has. It may call SalvaPresenza, and it
    ''' enqueues exactly one UIQueueData unless an exception occurs. It returns False only on an
    ''' exception or when the eligible-lesson lookup fails (error B4).
    ''' </summary>
    Private Function AvviaProceduraIscrizionePersonaAdEdizione(ByVal pnlPortaSender As pnlPorta, ByVal IDPersona As Integer, ByVal tipoIscritto As enTipoPartecipante, _
                               ByVal IDEdizione As Integer, ByVal NomePersona As String, _
                               ByVal NomeImmagine As String) As Boolean

        ' Filled only in the single-swipe branch, and only when the lesson is found in
        ' m_LezioniAbilitate.
        Dim NomeEdizione As String, NomeLezione As String
        '-----------------------------------------------------

        Dim m_Lezioni() As EdizLez
        Dim tb As DataTable
        Dim IDLezione As Integer
        ' One message object per call; each branch fills it and enqueues it once.
        Dim UIq As New UIQueueData
        Dim strFiltroLezioni As String
        Dim da As OleDbDataAdapter
        Dim cmd As OleDbCommand
        Dim LezioniAgibili() As EdizLez

        Try

            'ALLINEAMENTI: IDpersona registrate su SQL, DAO cache e presenze.xsim[state="Archiviazione"]/Data/Lezioni
            IsLezioneAperta(0, 0, True)

            'Cerco le lezioni aperte per l'edizione passata
            m_Lezioni = GetLezioniAperteOraIDEdizione(IDEdizione, tipoIscritto)

            ' No open lesson for this edition and participant type: an error title is shown, no
            ' presence is saved, and True is returned because the swipe was handled.
            If IsNothing(m_Lezioni) OrElse m_Lezioni.Length = 0 Then
                'Creo il messaggio per la UIq
                UIq.flgAction = UIAction.uiUpdatePanel
                UIq.pnl = pnlPortaSender
                UIq.IDPersona = IDPersona
                UIq.NomePersona = NomePersona
                UIq.NomeImmagine = NomeImmagine
                UIq.pnlTitolo = "ERRORE: Nessun Evento disponibile! Nessuna Lezione Aperta!"
                UIq.SetPresenzaNonRegistrata()
                UIq.LezioniAgibili = Nothing
                UIQueue.Enqueue(UIq)
                Return True
            End If

            ' ---- txt: PER FARE L'ELENCO DELLE LEZIONI ESTRATTE
            strFiltroLezioni = ""
            ' Builds the IN list; for lessons 5 and 9 the loop gives " 5,  9, ".
            For i As Integer = 0 To m_Lezioni.Length - 1
                strFiltroLezioni &= " " & m_Lezioni(i).IDLezione & ", "
            Next i
            ' Cutting the last two characters removes the trailing ", ", giving " 5,  9". The list
            ' cannot be empty here because of the earlier return.
            strFiltroLezioni = strFiltroLezioni.Substring(0, strFiltroLezioni.Length - 2)

            ' ---- Aprire connessione al DB
            tb = New DataTable
            ' A new adapter and command are made on every call and disposed inside the lock after
            ' use.
            da = New OleDbDataAdapter
            cmd = New OleDbCommand

            ' The shared connection object is the lock, so commands on it run one at a time across
            ' threads.
            SyncLock Principale.PresenzeDbISIConn.getConnection
                cmd.Connection = CType(Principale.PresenzeDbISIConn.getConnection, OleDbConnection)
                cmd.CommandType = System.Data.CommandType.Text
                ' Ordered by Ora and then IDEdizionePresenze, both descending, so Rows(0) is the
                ' most recent swipe among the open lessons.
                cmd.CommandText = "SELECT IDPersona, IDLezione, Ora " & _
                                " FROM EdizionePresenze " & _
                                " WHERE IDPersona = " & IDPersona & "  AND  IDLezione IN (" & strFiltroLezioni & ") " & _
                                " ORDER BY EdizionePresenze.Ora DESC , EdizionePresenze.IDEdizionePresenze DESC"
                da.SelectCommand = cmd
                ' DataAdapter.Fill opens the connection if it is closed and closes it again
                ' afterwards.
                da.Fill(tb)

                'Svuotiamo i buffer (Passaggio OBBLIGATORIO)
                cmd.Dispose()
                da.Dispose()
            End SyncLock

            ' No earlier swipe on any open lesson: the number of open lessons alone decides what
            ' happens.
            If tb.Rows.Count = 0 Then
                'Non abbiamo ancora letto alcuna lezione per questa persona sulle possibili lezioni estratte.
                'Logiche differenti a seconda del numero di lezioni - anche se - di fatto questa strisciata di presenza dovrebbe
                'poter essere l'unica possibile strisciata per la persona considerando che ancora nulla è stato scandito, 
                Select Case m_Lezioni.Length
                    ' Exactly one open lesson: the presence is saved at once and a confirmation is
                    ' queued.
                    Case 1

                        If Not IsNothing(m_Lezioni) AndAlso m_Lezioni.Length = 1 Then
                            'qui registriamo la presenza
                            SalvaPresenza(m_Lezioni(0).IDLezione, IDPersona)

                            'Create UIq message to be queued (for main-thread work)
                            UIq.flgAction = UIAction.uiUpdatePanel
                            UIq.pnl = pnlPortaSender
                            UIq.IDPersona = IDPersona
                            UIq.NomePersona = NomePersona
                            UIq.NomeImmagine = NomeImmagine
                            UIq.pnlTitolo = UIq.NomePersona
                            UIq.pnlDesc = m_Lezioni(0).TitoloEdizione & vbCrLf & _
                                          m_Lezioni(0).TitoloLezione & vbCrLf & _
                                          " Iscrizione Barcode Confermata!" & vbCrLf & _
                                          "ORE " & Now.ToLongTimeString
                            UIq.LezioniAgibili = Nothing
                            UIq.LogMessage = UIq.NomePersona & " Iscrizione Barcode Confermata (" & _
                                             m_Lezioni(0).TitoloEdizione & " - " & _
                                             m_Lezioni(0).TitoloLezione & " Ore " & Now.ToLongTimeString & ")"
                            ' Runs before Enqueue because it writes pnlMsg and pnlMsgColore into
                            ' the same UIq, which the queue consumer reads later.
                            SetMsgToStatoPersona(IDPersona, m_Lezioni(0).IDEdizione, m_Lezioni(0).TipoEvento, UIq)
                            UIQueue.Enqueue(UIq)

                        Else
                            'Create UIq message to be queued (for main-thread work)
                            UIq.flgAction = UIAction.uiShowError
                            UIq.pnl = pnlPortaSender
                            UIq.IDPersona = IDPersona
                            UIq.NomePersona = NomePersona
                            UIq.NomeImmagine = NomeImmagine
                            If Not IsNothing(m_Lezioni) Then
                                UIq.pnlTitolo = "Errore B1! Incongruenza del numero di lezioni disponibili! " & m_Lezioni.Length
                            Else
                                UIq.pnlTitolo = "Errore B1! Incongruenza del numero di lezioni disponibili! nothing"
                            End If
                            UIq.SetPresenzaNonRegistrata()
                            UIq.LezioniAgibili = Nothing

                            UIQueue.Enqueue(UIq)
                        End If

                    ' Several open lessons and no swipe yet: nothing is saved, and the lesson list
                    ' goes to the UI so the person can choose.
                    Case Is > 1

                        If Not IsNothing(m_Lezioni) AndAlso m_Lezioni.Length >= 1 Then
                            'qui tempo richiesta, in attesa che sia la persona a dover scegliere la lezione cui aderire

                            'Create UIq message to be queued (for main-thread work)
                            UIq.flgAction = UIAction.uiAskUser
                            UIq.pnl = pnlPortaSender
                            UIq.IDPersona = IDPersona
                            UIq.NomePersona = NomePersona
                            UIq.NomeImmagine = NomeImmagine
                            UIq.LezioniAgibili = m_Lezioni

                            UIq.LogMessage = UIq.NomePersona & "   RICHIESTA INFORMAZIONI ACCODATA (Attendere...)!!!!"
                            UIQueue.Enqueue(UIq)

                        Else
                            'Create UIq message to be queued (for main-thread work)
                            UIq.flgAction = UIAction.uiShowError
                            UIq.pnl = pnlPortaSender
                            UIq.IDPersona = IDPersona
                            UIq.NomePersona = NomePersona
                            UIq.NomeImmagine = NomeImmagine
                            If Not IsNothing(m_Lezioni) Then
                                UIq.pnlTitolo = "Errore B2! Incongruenza del numero di lezioni disponibili! " & m_Lezioni.Length
                            Else
                                UIq.pnlTitolo = "Errore B2! Incongruenza del numero di lezioni disponibili! nothing"
                            End If
                            UIq.SetPresenzaNonRegistrata()
                            UIq.LezioniAgibili = Nothing

                            UIQueue.Enqueue(UIq)

                        End If

                End Select
            Else
                'Abbiano lezioni impostate per quella persona. Ne deduciamo almeno una misura sulla base della quale gestire.
                IDLezione = CType(tb.Rows(0)("IDLezione"), Integer)
                'Controllo ulteriormente quante strisciate ho su quella specifica Lezione dello stesso giorno. 
                'Piú di una potrebbe essere un errore, causato probabilmente da letture in doublepass.
                'Dovrebbe essere possibile quindi recuperare un elenco di lezioni agibili escludendo una specifica lezione già
                'svolta, la cui strisciata successiva alla prima insomma é un errore.
                Dim elementi As Integer = tb.Select("IDLezione = " & IDLezione).Length
                ' elementi counts the rows for the most recent swipe's lesson; repeated swipes on
                ' one lesson decide the branch.
                Select Case elementi

                    ' Zero swipes on the lesson of the newest row is treated as inconsistent data
                    ' and shown as error B3.
                    Case 0

                        'Create UIq message to be queued (for main-thread work)
                        UIq.flgAction = UIAction.uiShowError
                        UIq.pnl = pnlPortaSender
                        UIq.IDPersona = IDPersona
                        UIq.NomePersona = NomePersona
                        UIq.NomeImmagine = NomeImmagine
                        UIq.pnlTitolo = "Errore B3! Incongruenza del numero di strisciate!"
                        UIq.SetPresenzaNonRegistrata()
                        UIq.LezioniAgibili = Nothing

                        UIQueue.Enqueue(UIq)

                        Return True

                    ' One earlier swipe on that lesson: a further presence is saved on the same
                    ' lesson without asking.
                    Case 1

                        'qui registriamo la presenza
                        SalvaPresenza(IDLezione, IDPersona)

                        'Create UIq message to be queued (for main-thread work)
                        UIq.flgAction = UIAction.uiUpdatePanel
                        UIq.pnl = pnlPortaSender
                        UIq.IDPersona = IDPersona
                        UIq.NomePersona = NomePersona
                        UIq.NomeImmagine = NomeImmagine
                        UIq.pnlTitolo = UIq.NomePersona

                        ' The titles come from m_LezioniAbilitate under its SyncRoot. If no entry
                        ' has this IDLezione, pnlDesc and the status message stay unset and the
                        ' log text has blank titles.
                        SyncLock m_LezioniAbilitate.SyncRoot
                            For i As Integer = 0 To m_LezioniAbilitate.Length - 1
                                If m_LezioniAbilitate(i).IDLezione = IDLezione Then
                                    UIq.pnlDesc = m_LezioniAbilitate(i).TitoloEdizione & vbCrLf & _
                                            m_LezioniAbilitate(i).TitoloLezione & vbCrLf & _
                                            "Lettura Barcode Confermata!" & vbCrLf & _
                                            "ORE " & Now.ToLongTimeString

                                    NomeEdizione = m_LezioniAbilitate(i).TitoloEdizione
                                    NomeLezione = m_LezioniAbilitate(i).TitoloLezione

                                    SetMsgToStatoPersona(IDPersona, m_LezioniAbilitate(i).IDEdizione, m_LezioniAbilitate(i).TipoEvento, UIq)
                                End If
                            Next
                        End SyncLock

                        UIq.LezioniAgibili = Nothing
                        ' NomeEdizione and NomeLezione hold the titles captured in the loop above.
                        UIq.LogMessage = UIq.NomePersona & " Lettura Barcode Confermata (" & _
                                         NomeEdizione & " - " & _
                                         NomeLezione & " Ore " & Now.ToLongTimeString & ")"
                        UIQueue.Enqueue(UIq)

                    ' Two or more swipes on the latest lesson: the eligible list is rebuilt so
                    ' that lessons already swiped repeatedly are dropped.
                    Case Is >= 2

                        ' A failed lookup is logged by the helper; here it becomes error B4 and
                        ' the only False return apart from an exception.
                        If Not GetLezioniAgibiliIDPersonaIDEdizione(IDPersona, IDLezione, IDEdizione, tipoIscritto, tb, LezioniAgibili) Then

                            'Create UIq message to be queued (for main-thread work)
                            UIq.flgAction = UIAction.uiShowError
                            UIq.pnl = pnlPortaSender
                            UIq.IDPersona = IDPersona
                            UIq.NomePersona = NomePersona
                            UIq.NomeImmagine = NomeImmagine
                            UIq.pnlTitolo = "Errore B4! Errore nel recupero delle lezioni agibili!"
                            UIq.SetPresenzaNonRegistrata()
                            UIq.LezioniAgibili = Nothing
                            UIQueue.Enqueue(UIq)

                            Return False

                        ElseIf Not IsNothing(LezioniAgibili) AndAlso LezioniAgibili.Length >= 1 Then
                            'Caso L'iscritto rimanga in attesa di conferma

                            If LezioniAgibili.Length = 1 Then
                                'qui registriamo la presenza
                                SalvaPresenza(LezioniAgibili(0).IDLezione, IDPersona)

                                'Create UIq message to be queued (for main-thread work)
                                UIq.flgAction = UIAction.uiUpdatePanel
                                UIq.pnl = pnlPortaSender
                                UIq.IDPersona = IDPersona
                                UIq.NomePersona = NomePersona
                                UIq.NomeImmagine = NomeImmagine
                                UIq.pnlTitolo = UIq.NomePersona
                                ' A single eligible lesson is registered directly, with the same
                                ' message pattern as the no-swipe case.
                                UIq.pnlDesc = LezioniAgibili(0).TitoloEdizione & vbCrLf & _
                                              LezioniAgibili(0).TitoloLezione & vbCrLf & _
                                              "Iscrizione Barcode Confermata!" & vbCrLf & _
                                              "ORE " & Now.ToLongTimeString

                                UIq.LezioniAgibili = Nothing
                                UIq.LogMessage = UIq.NomePersona & " Lettura Barcode Confermata (" & _
                                                 LezioniAgibili(0).TitoloEdizione & " - " & _
                                                 LezioniAgibili(0).TitoloLezione & " Ore " & Now.ToLongTimeString & ")"
                                SetMsgToStatoPersona(IDPersona, LezioniAgibili(0).IDEdizione, LezioniAgibili(0).TipoEvento, UIq)
                                UIQueue.Enqueue(UIq)
                            Else
                                'qui tempo richiesta, in attesa che sia la persona a dover scegliere la lezione cui aderire

                                'Create UIq message to be queued (for main-thread work)
                                UIq.flgAction = UIAction.uiAskUser
                                ' Several eligible lessons: the choice goes to the person through
                                ' uiAskUser, and nothing is saved yet.
                                UIq.pnl = pnlPortaSender
                                UIq.IDPersona = IDPersona
                                UIq.NomePersona = NomePersona
                                UIq.NomeImmagine = NomeImmagine
                                UIq.LezioniAgibili = LezioniAgibili
                                UIq.LogMessage = UIq.NomePersona & "   RICHIESTA INFORMAZIONI ACCODATA (Attendere...)!!!!"
                                UIQueue.Enqueue(UIq)
                            End If

                        Else

                            'Create UIq message to be queued (for main-thread work)
                            UIq.flgAction = UIAction.uiShowError
                            ' The lookup succeeded but returned no lessons, so error B5 is shown.
                            UIq.pnl = pnlPortaSender
                            UIq.IDPersona = IDPersona
                            UIq.NomePersona = NomePersona
                            UIq.NomeImmagine = NomeImmagine
                            If Not IsNothing(LezioniAgibili) Then
                                UIq.pnlTitolo = "Errore B5! Incongruenza del numero di lezioni disponibili! " & LezioniAgibili.Length
                            Else
                                UIq.pnlTitolo = "Errore B5! Incongruenza del numero di lezioni disponibili! nothing"
                            End If
                            UIq.SetPresenzaNonRegistrata()
                            UIq.LezioniAgibili = Nothing
                            UIQueue.Enqueue(UIq)

                        End If

                End Select
            End If
            ' True covers every handled outcome, including the B1, B2, B3 and B5 error panels.
            Return True

        Catch ex As Exception
            ' Exceptions are logged under the IscriviPersonaBarcode label with the inputs, and no
            ' message is enqueued on this path.
            Call IXVEBEX.ErrorLog.Log("Errore IscriviPersonaBarcode ", ex, False, "IDPersona=" & IDPersona & _
                                                                               " IDEdizione=" & IDEdizione & _
                                                                               " tipoIscritto=" & tipoIscritto.ToString & _
                                                                               " NomePersona=" & NomePersona & _
                                                                               " NomeImmagine=" & NomeImmagine, True, True, False)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Builds the lessons still open to this person. It starts from the lessons open now, removes
    ''' those with two or more rows in dtPresenze, and then re-adds the last-swiped lesson. Example:
    ''' open 5, 9, 12; dtPresenze has 5 twice and 9 once; last swipe 5. The exclusion list is {5},
    ''' the open list goes from 5, 9, 12 to 9, 12, and 5 is appended, so the result is 9, 12, 5.
    ''' </summary>
    Private Function GetLezioniAgibiliIDPersonaIDEdizione(ByVal IDPersona As Integer, ByVal IDLezioneUltimaStrisciata As Integer, ByVal IDEdizione As Integer, ByVal tipoIscritto As enTipoPartecipante, _
                                                  ByRef dtPresenze As DataTable, ByRef RetLezioniAperte() As EdizLez) As Boolean
        'tutto quel che dote sapere è già contentu in dtPresenze

        Try

            Dim m_LezioniAperte() As EdizLez
            ' The open lessons are fetched again here instead of reusing the caller's array.
            m_LezioniAperte = GetLezioniAperteOraIDEdizione(IDEdizione, tipoIscritto)

            'Filtro per togliere tempore le lezioni che potrebbero avere un errore irreversibile da
            'considerarne impossibile la fruibilitá.
            Dim al_DaEscludere As New ArrayList
            ' A lesson with two or more rows in dtPresenze is marked once for exclusion, whatever
            ' the order of its rows.
            For Each riga As EdizLez In m_LezioniAperte
                If dtPresenze.Select("IDLezione = " & riga.IDLezione).Length >= 2 Then
                    If Not al_DaEscludere.Contains(riga.IDLezione) Then al_DaEscludere.Add(riga.IDLezione)
                End If
            Next

            ' The distinct open lesson ids, kept in first-seen order; this order becomes the order
            ' of the result.
            Dim al_LezioniAperte As New ArrayList
            If Not IsNothing(m_LezioniAperte) Then
                For i As Integer = 0 To m_LezioniAperte.Length - 1
                    If Not al_LezioniAperte.Contains(m_LezioniAperte(i).IDLezione) Then
                        al_LezioniAperte.Add(m_LezioniAperte(i).IDLezione)
                    End If
                Next
            End If

            ' The ids are boxed Integers; ArrayList.Remove compares with Equals, so removing CInt
            ' values matches by number.
            For i As Integer = 0 To al_DaEscludere.Count - 1
                If al_LezioniAperte.Contains(CInt(al_DaEscludere(i))) Then
                    al_LezioniAperte.Remove(CInt(al_DaEscludere(i)))
                End If
            Next

            'aggiungere a al_LezioniAperte anche l'idlezione della lezione da cui vieni
            If Not al_LezioniAperte.Contains(IDLezioneUltimaStrisciata) Then
                al_LezioniAperte.Add(IDLezioneUltimaStrisciata)
            End If

            Dim counter As Integer = 0

            RetLezioniAperte = Nothing
            ' The output array is sized to the id list, and each slot is filled from the
            ' open-lesson entries whose IDLezione matches.
            ReDim RetLezioniAperte(al_LezioniAperte.Count - 1)
            For i2 As Integer = 0 To al_LezioniAperte.Count - 1
                'valorizzo le lezioni da ritornare
                'solo dalla lista delle lezioni aperte estraggo solo quelle che poterebbero essere strisciate, tipo iscritto persona
                For j2 As Integer = 0 To m_LezioniAperte.Length - 1
                    ' The outer loop follows the id list and the inner loop the open lessons, so
                    ' the order of the result follows al_LezioniAperte.
                    If m_LezioniAperte(j2).IDLezione = CInt(al_LezioniAperte(i2)) Then
                        RetLezioniAperte(counter) = m_LezioniAperte(j2)
                        counter += 1
                    End If
                Next
            Next

            ' True means the array was built; the caller still checks its length.
            Return True

        Catch ex As Exception
            Call IXVEBEX.ErrorLog.Log("GetLezioniAgibiliIDPersonaIDEdizione", ex, False, "IDPersona=" & IDPersona & _
                                                              " IDEdizione=" & IDEdizione & _
                                                              " IDLezioneUltimaStrisciata=" & IDLezioneUltimaStrisciata & _
                                                              " dtPresenze.rows.count=" & dtPresenze.Rows.Count, True, True, False)
            ' On failure, RetLezioniAperte may be partly filled; the caller turns False into error
            ' B4.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets the panel status text and colour on the ByRef UI message from the person's enrollment
    ''' flags and the event type. flgPrenotazione takes precedence, then flgConfermaPagamento; with
    ''' no enrollment row the text depends only on the event type. It returns False only after an
    ''' exception, once it has written a fallback error text.
    ''' </summary>
    Public Function SetMsgToStatoPersona(ByVal IDPersona As Integer, ByVal IDEdizione As Integer, ByVal TipoEvento As enTipoEvento, ByRef UI As UIQueueData) As Boolean

        Dim m_flgConfermaPagamento As Boolean, m_flgPrenotazione As Boolean

        Try
            SyncLock TableIscritti
                ' There is no flgDaXML filter here, so an XML enrollment and an application
                ' enrollment for the same edition together count as multiple.
                Dim m_Rows As DataRow() = TableIscritti.Select("IDPersona = " & IDPersona.ToString & "  AND  IDEdizione = " & IDEdizione.ToString)

                ' No enrollment: the message depends on the event type. A type outside these three
                ' falls through with both flags False and reaches the last branch below.
                If m_Rows.Length = 0 Then
                    Select Case TipoEvento
                        Case enTipoEvento.Gratuito
                            UI.pnlMsg = "Persona NON ISCRITTA! (Evento gratuito)"
                            UI.pnlMsgColore = System.Drawing.Color.FromArgb(106, 0, 255)
                            Return True
                        Case enTipoEvento.PagamentoPrioritaIscrizione
                            UI.pnlMsg = "Persona NON ISCRITTA! (Evento a PAGAMENTO)"
                            UI.pnlMsgColore = System.Drawing.Color.FromArgb(255, 40, 0)
                            Return True
                        Case enTipoEvento.PagamentoPrioritaPagamento
                            UI.pnlMsg = "Persona NON ISCRITTA! (Evento a PAGAMENTO)"
                            UI.pnlMsgColore = System.Drawing.Color.FromArgb(255, 40, 0)
                            Return True
                    End Select
                ElseIf m_Rows.Length > 1 Then
                    UI.pnlMsg = "ERRORE! Trovate iscrizioni multiple!"
                    UI.pnlMsgColore = System.Drawing.Color.Red
                    Return True
                Else
                    'Prendo i valori da L'iscrizione...
                    m_flgConfermaPagamento = CBool(m_Rows(0).Item("flgConfermaPagamento"))
                    m_flgPrenotazione = CBool(m_Rows(0).Item("flgPrenotazione"))
                End If
            End SyncLock

            ' A booking (waiting list) wins even when payment is confirmed; free events get the
            ' (106, 0, 255) colour and both paid types (255, 40, 0).
            If m_flgPrenotazione Then
                Select Case TipoEvento
                    Case enTipoEvento.Gratuito
                        UI.pnlMsg = "Persona in lista d'attesa! (Evento gratuito)"
                        UI.pnlMsgColore = System.Drawing.Color.FromArgb(106, 0, 255)
                        Return True
                    Case enTipoEvento.PagamentoPrioritaIscrizione
                        UI.pnlMsg = "Persona in lista d'attesa! (Evento a PAGAMENTO)"
                        UI.pnlMsgColore = System.Drawing.Color.FromArgb(255, 40, 0)
                        Return True
                    Case enTipoEvento.PagamentoPrioritaPagamento
                        UI.pnlMsg = "Persona in lista d'attesa! (Evento a PAGAMENTO)"
                        UI.pnlMsgColore = System.Drawing.Color.FromArgb(255, 40, 0)
                        Return True
                End Select
            ElseIf Not m_flgPrenotazione And m_flgConfermaPagamento Then
                UI.pnlMsg = "Iscritto con conferma di pagamento"
                UI.pnlMsgColore = System.Drawing.Color.FromArgb(0, 130, 0)
                Return True
            ElseIf Not m_flgPrenotazione And Not m_flgConfermaPagamento Then
                Select Case TipoEvento
                    Case enTipoEvento.Gratuito
                        UI.pnlMsg = "Iscritto (evento gratuito)"
                        UI.pnlMsgColore = System.Drawing.Color.FromArgb(0, 130, 0)
                        Return True
                    Case enTipoEvento.PagamentoPrioritaIscrizione
                        UI.pnlMsg = "Iscritto SENZA conferma di pagamento!"
                        UI.pnlMsgColore = System.Drawing.Color.FromArgb(255, 40, 0)
                        Return True
                    Case enTipoEvento.PagamentoPrioritaPagamento
                        UI.pnlMsg = "Iscritto SENZA conferma di pagamento!"
                        UI.pnlMsgColore = System.Drawing.Color.FromArgb(255, 40, 0)
                        Return True
                End Select
            End If
            Return True

        Catch ex As Exception
            ' The log carries no context values here, only the exception.
            ErrorLog.Log("Errore SetMsgToStatoPersona ", ex, False, "", True, True, False)

            ' The fallback text is written in its own Try, so a failure while setting it cannot
            ' escape this method.
            Try
                UI.pnlMsg = "ERRORE nella generazione dello StatoPersona!"
                UI.pnlMsgColore = System.Drawing.Color.FromArgb(255, 255, 0, 0)
            Catch exUI As Exception
                'Classic Error...
            End Try

            ' False tells the caller that the status message is the generic error text and not a
            ' real status.
            Return False
        End Try

    End Function

#End Region
End Class

End Namespace
