''' <summary>
''' An on-screen letter keyboard control that builds a text string from key presses and mirrors it
''' into an optional TextBox. Each letter key, plus the space and delete keys, calls TastieraClick
''' with a string: letters and the space are appended, and "CANC" removes the last character. The
''' text lives in m_TestoDigitato. Setting TestoDigitato, binding a TextBox, or pressing a key
''' copies that text into the bound TextBox when one is set. ButtonClicked reports DialogResult.None
''' for every typing key and OK or Cancel for the two confirm buttons. The host reads TestoDigitato
''' to get the result.
''' </summary>
Public Class ISIKeyboardLittle


    ' Dichiarazione evento
    Public Event ButtonClicked(ByVal ButtonKind As DialogResult)

    ' Dichiarazione proprietà
    Public Property TestoDigitato() As String
        Get
            ' The getter only returns the stored field. The Try block just routes any failure to
            ' the shared error log rather than letting it reach the caller.
            Try
                Return m_TestoDigitato
            Catch ex As Exception
                ' When this branch runs, nothing is returned explicitly, so the property yields
                ' the String default of Nothing.
                IXVEBEX.ErrorLog.Log("Errore Property TestoDigitato", ex, False, "", True, True, False)
            End Try
        End Get
        Set(ByVal TestoInModifica As String)
            ' Assigning the property replaces the whole text at once, as opposed to the
            ' character-by-character edits made in TastieraClick.
            Try
                ' The field is stored before the TextBox is touched, so TestoDigitato holds the
                ' new value even if writing to the control fails.
                m_TestoDigitato = TestoInModifica
                ' The TextBox binding is optional; with none set, only the internal field changes.
                If Not IsNothing(m_BindedTextBox) Then
                    m_BindedTextBox.Text = TestoInModifica
                End If
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property TestoDigitato", ex, False, "", True, True, False)
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Starts as String.Empty, not Nothing, so the first key press can append to it and the delete
    ''' key can read its Length without a null check.
    ''' </summary>
    Private m_TestoDigitato As String = String.Empty

    ' setter proprietà di TextBox in binding
    Public WriteOnly Property BindedTextBox() As TextBox
        Set(ByVal value As TextBox)
            ' A write-only property: once a TextBox is bound, the control keeps a reference to it
            ' and writes to it on every text change, but never reads it back.
            Try
                m_BindedTextBox = value
                If Not IsNothing(m_BindedTextBox) Then
                    ' Binding a TextBox immediately overwrites its contents with the text already
                    ' typed, passed through IXVEBEX.ISIVarie.NullToZero with "" as the second
                    ' argument. Any text the TextBox held before binding is therefore replaced.
                    m_BindedTextBox.Text = IXVEBEX.ISIVarie.NullToZero(m_TestoDigitato, "")
                End If
            Catch ex As Exception
                IXVEBEX.ErrorLog.Log("Errore Property BindedTextBox", ex, False, "", True, True, False)
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Set only through BindedTextBox. Assigning Nothing unbinds the TextBox, after which key
    ''' presses update only m_TestoDigitato.
    ''' </summary>
    Private m_BindedTextBox As TextBox

    ''' <summary>
    ''' Every failure in this control is caught and logged through IXVEBEX.ErrorLog.Log instead of
    ''' being rethrown, and that includes designer initialization here.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        Try
            InitializeComponent()
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore New", ex, False, "", True, True, False)
        End Try

    End Sub

#Region "Click Tasti"
    ''' <summary>
    ''' Letter keys are wired to MouseDown, not Click, so a character is added as soon as the button
    ''' is pressed. Holding the button down adds it only once.
    ''' </summary>
    Private Sub cmdA_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdA.MouseDown
        Try
            ' Each letter handler passes a single uppercase character. TastieraClick appends it as
            ' is, with no shift or lowercase handling.
            TastieraClick("A")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdB.MouseDown
        Try
            TastieraClick("B")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdC.MouseDown
        Try
            TastieraClick("C")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdD.MouseDown
        Try
            TastieraClick("D")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdE.MouseDown
        Try
            TastieraClick("E")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdF_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdF.MouseDown
        Try
            TastieraClick("F")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdG_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdG.MouseDown
        Try
            TastieraClick("G")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdH_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdH.MouseDown
        Try
            TastieraClick("H")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdI.MouseDown
        Try
            TastieraClick("I")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdJ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdJ.MouseDown
        Try
            TastieraClick("J")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdK.MouseDown
        Try
            TastieraClick("K")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdL.MouseDown
        Try
            TastieraClick("L")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdM_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdM.MouseDown
        Try
            TastieraClick("M")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdN_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdN.MouseDown
        Try
            TastieraClick("N")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdO_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdO.MouseDown
        Try
            TastieraClick("O")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdP_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdP.MouseDown
        Try
            TastieraClick("P")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdQ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdQ.MouseDown
        Try
            TastieraClick("Q")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdR.MouseDown
        Try
            TastieraClick("R")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdS.MouseDown
        Try
            TastieraClick("S")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdT_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdT.MouseDown
        Try
            TastieraClick("T")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdU_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdU.MouseDown
        Try
            TastieraClick("U")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdV_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdV.MouseDown
        Try
            TastieraClick("V")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdW_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdW.MouseDown
        Try
            TastieraClick("W")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdX_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdX.MouseDown
        Try
            TastieraClick("X")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdY_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdY.MouseDown
        Try
            TastieraClick("Y")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    Private Sub cmdZ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdZ.MouseDown
        Try
            TastieraClick("Z")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' The delete key sends the sentinel "CANC" rather than a character. TastieraClick compares
    ''' against this exact string, so both places must stay in step.
    ''' </summary>
    Private Sub cmdCanc_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCanc.MouseDown
        Try
            ' Example: with "AB" typed, this press leaves "A"; with an empty text, it leaves the
            ' text unchanged.
            TastieraClick("CANC")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' The space key goes through the same append path as the letters, adding a single " "
    ''' character.
    ''' </summary>
    Private Sub cmdSpazio_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSpazio.MouseDown
        Try
            TastieraClick(" ")
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Errore Tasto", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Although named MouseDown, this handler is wired to Click. It therefore fires only on a full
    ''' press and release over the button, unlike the letter keys.
    ''' </summary>
    Private Sub cmdOk_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' The OK key does not change the text. The host is expected to react to
            ' DialogResult.OK and read TestoDigitato.
            RaiseEvent ButtonClicked(DialogResult.OK)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("cmdOk_MouseDown", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Also wired to Click despite the name. It leaves the typed text intact, so clearing it on
    ''' cancel is up to whoever handles the event.
    ''' </summary>
    Private Sub cmdAnnulla_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            ' Raising Cancel only notifies the listener; the control itself takes no other action
            ' on cancel.
            RaiseEvent ButtonClicked(DialogResult.Cancel)
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("cmdAnnulla_MouseDown", ex, False, "", True, True, False)
        End Try
    End Sub

    ''' <summary>
    ''' The single point where key presses edit the text. It receives either one character or the
    ''' "CANC" sentinel from the key handlers.
    ''' </summary>
    Private Sub TastieraClick(ByVal Carattere As String)
        Try
            ' The event is raised before the text is updated. A handler that reads TestoDigitato
            ' during a DialogResult.None notification therefore sees the text as it was before
            ' this key.
            RaiseEvent ButtonClicked(DialogResult.None)

            ' Any string other than the exact "CANC" sentinel is appended whole, so a
            ' multi-character argument would add all of its characters.
            If Carattere <> "CANC" Then
                m_TestoDigitato &= Carattere
            Else
                ' The length check keeps an empty text from reaching Substring with a length of
                ' -1, which would throw.
                If m_TestoDigitato.Length > 0 Then
                    ' Keeps everything except the final character. Example: "MARIO" has length 5,
                    ' so Substring(0, 4) gives "MARI".
                    m_TestoDigitato = m_TestoDigitato.Substring(0, m_TestoDigitato.Length - 1)
                End If
            End If

            ' The TextBox is written after every key, so it always shows the full current text
            ' rather than just the last change.
            If Not m_BindedTextBox Is Nothing Then
                m_BindedTextBox.Text = m_TestoDigitato
            End If


        Catch ex As Exception
            ' If m_TestoDigitato was set to Nothing through TestoDigitato, the "CANC" branch fails
            ' on Length and ends up here. In that case the text and the TextBox stay as they were.
            IXVEBEX.ErrorLog.Log("TastieraClick", ex, False, "", True, True, False)
        End Try
    End Sub

#End Region

End Class
