Option Compare Text

Imports System.Data.OleDb ' Richiede il riferimento a Microsoft.Jet.Oledb.4.0 (ACE)

''' <summary>
''' Joins strings into one line and splits them back. With IncludeRevisionInfo, the first token
''' carries class and version, and the public overloads used must match the flag.
''' </summary>
Public Class TokenManager
#Region "Proprietà / Variabili / Costanti"
    ''' <summary>
    ''' The header separator and escape are fixed and independent of TokenSeparator and
    ''' TokenEscapePrefix. The header form is "RevClass.RevNumber".
    ''' </summary>
    Private Const RevInfoSeparatorChar As Char = "."
    Private Const RevInfoEscapeChar As Char = "\"
    Public TokenSeparator As Char = ";"
    Public TokenEscapePrefix As Char = "\"
    Public IncludeRevisionInfo As Boolean = False
    Public RevClass As String = ""
    Public RevNumber As Integer = 0
    Private mTokens As New ArrayList
#End Region

#Region "Metodi Pubblici"
    Public Sub New()
    End Sub

    Public Sub New(ByVal pTokenSeparator As Char, ByVal pTokenEscapePrefix As Char)
        TokenSeparator = pTokenSeparator
        TokenEscapePrefix = pTokenEscapePrefix
    End Sub

    Public Sub New(ByVal pTokenSeparator As Char, ByVal pTokenEscapePrefix As Char, ByVal pIncludeRevisionInfo As Boolean, Optional ByVal pRevClass As String = "", Optional ByVal pRevNumber As Integer = 0)
        TokenSeparator = pTokenSeparator
        TokenEscapePrefix = pTokenEscapePrefix
        IncludeRevisionInfo = pIncludeRevisionInfo
        RevClass = pRevClass
        RevNumber = pRevNumber
    End Sub


#Region "Gestione split/concatenazzione Token"
    ''' <summary>
    ''' Rimuove lo strato di scape dei separatori dei token splittati, 
    ''' È necessario impostare IncludeRevisionInfo = false
    ''' </summary>
    ''' <param name="pTokensString">Stringa dei token</param>
    ''' <param name="pTrimSplittedToken">Specifica se applica il trim dell splittedToken</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function SplitTokens(ByVal pTokensString As String, Optional pTrimSplittedToken As Boolean = False) As String()
        ' This overload would return the header as the first token without checking it, so it
        ' refuses while revision info is on.
        If IncludeRevisionInfo Then
            Throw New Exception("Per utilizzare questo everload di SplitTokens è necessario impostare IncludeRevisionInfo a FALSE, in questo modo non verranno gestite le informazioni sulla versione.")
        Else
            Return SplitTokens(pTokensString, TokenSeparator, TokenEscapePrefix, pTrimSplittedToken)
        End If
    End Function

    ''' <summary>
    ''' Rimuove lo strato di scape dei separatori  dei token splittati contenente informazioni su revisione, 
    ''' È necessario impostare IncludeRevisionInfo = true e gestire le informazioni sulla versione.
    ''' </summary>
    ''' <param name="pTokensString">Stringa dei token</param>
    ''' <param name="pMinRevNumber">Versione minima consentita</param>
    ''' <param name="pMaxRevNumber">Versione massima consentita</param>
    ''' <param name="pOutRevNumber">Restituisce la versione dei dati analizzati</param>
    ''' <param name="pTrimSplittedToken">Specifica se applica il trim dell splittedToken</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function SplitTokens(ByVal pTokensString As String, ByVal pMinRevNumber As Integer, ByVal pMaxRevNumber As Integer, ByRef pOutRevNumber As Integer, Optional pTrimSplittedToken As Boolean = False) As String()
        ' This overload expects a header as the first token and checks it against RevClass and
        ' the given version range.
        If Not IncludeRevisionInfo Then
            Throw New Exception("Per utilizzare questo everload di SplitTokens è necessario impostare IncludeRevisionInfo a TRUE e configurare/gestire le informazioni sulla versione.")
        Else
            Return SplitTokens(pTokensString, TokenSeparator, TokenEscapePrefix, RevClass, pMinRevNumber, pMaxRevNumber, pOutRevNumber, pTrimSplittedToken)
        End If
    End Function

    ''' <summary>
    ''' Concatena un array di token specificando per ogni elemento i caratteri da escapare. 
    ''' È necessario impostare IncludeRevisionInfo = false, in questo modo non verranno gestite le informazioni sulla versione.
    ''' </summary>
    ''' <param name="pTokenArray">Array contenente i token da concatenare (ad ogni token verrà applicato l'escape su ogni stringa di escape che trova con il char di escape indicato)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function ChainTokens(ByVal ParamArray pTokenArray As String()) As String
        If IncludeRevisionInfo Then
            Throw New Exception("Per utilizzare questo everload di SplitTokens è necessario impostare IncludeRevisionInfo a FALSE, in questo modo non verranno gestite le informazioni sulla versione.")
        Else
            Return ChainTokens(TokenSeparator, TokenEscapePrefix, pTokenArray)
        End If
    End Function

    ''' <summary>
    ''' Concatena un array di token specificando per ogni elemento i caratteri da escapare. 
    ''' È necessario impostare IncludeRevisionInfo = true e gestire le informazioni sulla versione.
    ''' </summary>
    ''' <param name="pTokenArray">Array contenente i token da concatenare (ad ogni token verrà applicato l'escape su ogni stringa di escape che trova con il char di escape indicato)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChainTokensWithRevInfo(ByVal ParamArray pTokenArray As String()) As String
        If Not IncludeRevisionInfo Then
            Throw New Exception("Per utilizzare questo everload di SplitTokens è necessario impostare IncludeRevisionInfo a TRUE e configurare/gestire le informazioni sulla versione.")
        Else
            Return ChainTokens(TokenSeparator, TokenEscapePrefix, RevClass, RevNumber, pTokenArray)
        End If
    End Function
#End Region


    ''' <summary>
    ''' Aggiunge i Token alla lista standard della classe
    ''' </summary>
    ''' <param name="pTokens">Token da aggiungere</param>
    ''' <remarks></remarks>
    Public Sub AddTokens(ByVal ParamArray pTokens() As String)
        For i As Integer = 0 To pTokens.Length - 1
            mTokens.Add(pTokens(i))
        Next
    End Sub

    ''' <summary>
    ''' Aggiunge il Token alla lista standard della classe
    ''' </summary>
    ''' <param name="pToken">Token da aggiungere</param>
    ''' <remarks></remarks>
    Public Sub AddToken(ByVal pToken As String)
        mTokens.Add(pToken)
    End Sub

    ''' <summary>
    ''' Svuota la lista standard della classe
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        mTokens.Clear()
    End Sub

    ''' <summary>
    ''' Ritorna la strina dei token dell'oggetto istanziato come unica stringa
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTokensString() As String
        ' With no tokens the array is empty, so the result is "" or, with revision info, the
        ' header alone.
        Dim myTokenArray(mTokens.Count - 1) As String
        Dim ris As String

        For i As Integer = 0 To mTokens.Count - 1
            ' mTokens receives values only through AddToken and AddTokens, so the cast always
            ' succeeds. A Nothing element throws later in EscapeToken's Replace.
            myTokenArray(i) = DirectCast(mTokens(i), String)
        Next

        If Me.IncludeRevisionInfo Then
            ris = Me.ChainTokens(Me.TokenSeparator, Me.TokenEscapePrefix, RevClass, RevNumber, myTokenArray)
        Else
            ris = Me.ChainTokens(Me.TokenSeparator, Me.TokenEscapePrefix, myTokenArray)
        End If
        Return ris
    End Function
#End Region

#Region "Nasconde la riga SPLIT dei token nasconda le informazioni sulla versione (rev class e rev number)"
    ''' <summary>
    ''' Splitta la stringa contenente i Token
    ''' Rimuove lo strato di scape per ogni token splittato
    ''' </summary>
    ''' <param name="pTrimSplittedToken">Specifica se applicare il trim dopo lo split, prima del rimuovimento dello strato di escape</param>
    ''' <remarks></remarks>
    Protected Overloads Shared Function SplitTokens(ByVal pTokensString As String, ByVal pTokenSeparator As Char, ByVal pTokenEscapePrefix As Char, Optional pTrimSplittedToken As Boolean = False) As String()
        ' Riceve una stringao di token separati da separatori
        ' Escapati con il primo carattere di ogni coppia
        ' Ritorna un array solo token (senza i separatori)
        ' gli escape sono rimossi
        Dim myTokenString As Char()
        Dim myToken As New System.Text.StringBuilder
        Dim mylist As New ArrayList
        Dim i As Integer
        Dim myNextEscapeIndex As Integer = -1
        Dim AddChar As Boolean
        Dim NewToken As Boolean
        Dim myTokenArray() As String

        ' A Nothing input throws here.
        myTokenString = pTokensString.ToCharArray

        ' Scandisce tutta la stringa
        For i = 0 To myTokenString.Length - 1
            ' The character after an escape character is taken literally, whatever it is. This
            ' keeps doubled escapes paired: in "\\;" the second '\' is consumed with the
            ' first, so the ';' still ends the token.
            If i = myNextEscapeIndex Then
                ' il carattere corrente è stato già elaborato, lo aggiunge al token corrente
                myToken.Append(myTokenString(i))
            Else
                AddChar = False
                NewToken = False
                ' An escape before a separator is dropped and the separator is kept as text.
                ' An escape before anything else is kept together with the next character, and
                ' UnescapeToken later collapses the doubled pair. An escape in last position
                ' stays in the token.
                If myTokenString(i) = pTokenEscapePrefix Then
                    ' Il carattere corrente è un carattere di escape
                    myNextEscapeIndex = i + 1
                    ' IF NOT è verificata la seguente condizione sono sull'ultimo carattere che è quindi parte del token corrente
                    If myTokenString.Length > i + 1 AndAlso myTokenString(i + 1) = pTokenSeparator Then
                        ' Il carattere successivo al i-esimo è il carattere separator, 
                        ' ----> il catattere i-esimo è un carattere di escape per l'i-esimo (ESCAPE)
                        ' quindi NON GLI VIENE APPLICATO DIRETTAMENTE L'ESCAPE
                        AddChar = False
                    Else
                        ' viene aggiunto questo carattere con escape successivo al token corrente
                        ' applicando SOLO l'unescape, cioè inserendo un solo pTokenEscapePrefix, 
                        ' dato che nell'inserimento verrà fatto il replace dei doppi simboli con un singolo carattere 
                        AddChar = True
                    End If
                ElseIf myTokenString(i) = pTokenSeparator Then
                    ' Il carattere corrente è un separatore e quindi rappresenta
                    ' il bordo (confine) di separazione tra due token
                    ' non deve quindi essere aggiunto a nessun token
                    AddChar = False
                    ' A separator always closes the current token, even an empty one, so
                    ' "a;;b" splits to "a", "", "b".
                    NewToken = True
                Else
                    ' Il carattere corrente è un carattere normale e va aggiunto al token corrente
                    AddChar = True
                End If

                If AddChar Then
                    ' aggiunge il carattere corrente al token corrente
                    myToken.Append(myTokenString(i))
                End If

                If NewToken Then
                    ' Aggiunge il nuovo Token all'array dei Token
                    mylist.Add(myToken.ToString)
                    ' pulisce il buffer del token corrente
                    myToken.Remove(0, myToken.Length)
                End If
            End If
        Next

        ' A trailing separator yields a final empty token, so "a;" splits back to "a" and "".
        ' An empty input yields one empty token, the same as the chain of a single empty
        ' token.
        If myToken.Length > 0 Then
            ' sono arrivato alla fine e devo aggiungere l'ultimo token
            mylist.Add(myToken.ToString)
        ElseIf myToken.Length = 0 AndAlso (myTokenString.Length = 0 OrElse myTokenString(myTokenString.Length - 1) = pTokenSeparator) Then
            ' l'ultimo carattere è un separatore
            mylist.Add(myToken.ToString)
        End If

        ' The list always holds at least one token.
        ReDim myTokenArray(mylist.Count - 1)
        For i = 0 To mylist.Count - 1
            ' rimuove l'escape dell'escaper ed effettua il TRIM, se specificato nell'input della funzione
            If pTrimSplittedToken Then
                ' Trim runs before unescaping, so edge spaces are removed even when they
                ' belonged to the original token.
                myTokenArray(i) = UnescapeToken(pTokenEscapePrefix, DirectCast(mylist(i), String).Trim)
            Else
                myTokenArray(i) = UnescapeToken(pTokenEscapePrefix, DirectCast(mylist(i), String))
            End If

        Next
        Return myTokenArray
    End Function

    ''' <summary>
    ''' Splitta la stringa contenente i Token e le indicazioni sulla revisione
    ''' Rimuove lo strato di scape per ogni token splittato 
    ''' e verifica la compatibilità della versione
    ''' </summary>
    ''' <param name="pTrimSplittedToken">Specifica se applicare il trim dopo lo split, prima del rimuovimento dello strato di escape</param>
    ''' <remarks></remarks>
    Protected Overloads Shared Function SplitTokens(ByVal pTokensString As String, ByVal pTokenSeparator As Char, ByVal pTokenEscapePrefix As Char, ByVal pRevClass As String, ByVal pMinRevNumber As Integer, ByVal pMaxRevNumber As Integer, ByRef pOutRevNumber As Integer, Optional pTrimSplittedToken As Boolean = False) As String()
        Dim myTokenArray As String()
        Dim myTmpTokenArray As String()
        Dim myRevInfo() As String
        Dim [myClass] As String
        Dim myNumber As Integer

        ' Esegue lo split iniziale
        myTokenArray = SplitTokens(pTokensString, pTokenSeparator, pTokenEscapePrefix, pTrimSplittedToken)
        ' Splitta la prima stringa che dovrebbe contenere le indicazioni sulla versione (rev class e rev number)
        myRevInfo = SplitTokens(myTokenArray(0), RevInfoSeparatorChar, RevInfoEscapeChar)

        ' The first token must be "class.number". Fewer than two parts throws
        ' IndexOutOfRangeException, a non-numeric number throws from CInt, and parts after the
        ' second are ignored.
        [myClass] = myRevInfo(0)
        myNumber = CInt(myRevInfo(1))
        ' Option Compare Text makes this comparison case-insensitive, so a header class of
        ' "abc" passes where "ABC" is expected.
        If [myClass] <> pRevClass Then
            Throw New Exception("Attenzione! Non è possibile deserializzare i dati. Tipologia di dati non corretta, Dati previsti: " & pRevClass & "  Dati rilevati: " & [myClass])
        Else
            If [myClass] = pRevClass Then
                ' Both limits are inclusive: with min 2 and max 4, versions 2, 3 and 4 pass.
                If myNumber < pMinRevNumber OrElse myNumber > pMaxRevNumber Then
                    Throw New Exception("Attenzione! Non è possibile deserializzare i dati " & [myClass] & " versione " & myNumber & "; Versione minima/massima ammessa:" & pMinRevNumber & "/" & pMaxRevNumber)
                End If
            End If
        End If
        ' This is written only after both checks pass, so on any exception the caller's
        ' variable is unchanged.
        pOutRevNumber = myNumber

        ' This drops the header token. A string holding only the header gives an upper bound
        ' of -1, which is an empty array in VB.
        ReDim myTmpTokenArray(myTokenArray.Length - 2)
        For i = 0 To myTokenArray.Length - 2
            myTmpTokenArray(i) = myTokenArray(i + 1)
        Next
        Return myTmpTokenArray
    End Function

    ''' <summary>
    ''' Concatena un array di token specificando per ogni elemento i caratteri da escapare. 
    ''' </summary>
    ''' <param name="pTokenArray">Array contenente i token da concatenare (ad ogni token verrà applicato l'escape su ogni stringa di escape che trova con il char di escape indicato)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overloads Shared Function ChainTokens(ByVal pTokenSeparator As Char, ByVal pTokenEscapePrefix As Char, ByVal ParamArray pTokenArray As String()) As String
        Dim myChainTokenString As New System.Text.StringBuilder

        ' An empty array gives "", and a single token is returned with no separator. A Nothing
        ' token throws in Replace.
        For i = 0 To pTokenArray.Length - 1

            ' Escape characters are doubled before separators are prefixed. In the other
            ' order, the escape added before each separator would itself be doubled, and
            ' SplitTokens would read it as an escaped escape followed by a real separator.
            ' With ';' and '\', the tokens "a;b" and "c\d" chain to "a\;b;c\\d".
            myChainTokenString.Append(EscapeToken(pTokenEscapePrefix, pTokenArray(i)).Replace(pTokenSeparator, pTokenEscapePrefix & pTokenSeparator))
            If pTokenArray.Length > i + 1 Then
                myChainTokenString.Append(pTokenSeparator)
            End If
        Next

        Return myChainTokenString.ToString
    End Function

    ''' <summary>
    ''' Concatena un array di token specificando per ogni elemento i caratteri da escapare e 
    ''' premette al risultato informazioni su revisione (rev class e rev number)
    ''' </summary>
    ''' <param name="pTokenArray">Array contenente i token da concatenare (ad ogni token verrà applicato l'escape su ogni stringa di escape che trova con il char di escape indicato)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overloads Shared Function ChainTokens(ByVal pTokenSeparator As Char, ByVal pTokenEscapePrefix As Char, ByVal pRevClass As String, ByVal pRevNumber As Integer, ByVal ParamArray pTokenArray As String()) As String
        ' The upper bound equals the input length, leaving one extra slot at index 0 for the
        ' header.
        Dim myRevInfoTokenArray(pTokenArray.Length) As String
        Dim myRevInfoTokenString As String

        For i = 0 To pTokenArray.Length - 1
            myRevInfoTokenArray(i + 1) = pTokenArray(i)
        Next
        ' The header chains class and number with '.' and '\', so a '.' inside RevClass is
        ' escaped. Class "ORD" version 2 gives "ORD.2", and tokens "a" and "b" then chain to
        ' "ORD.2;a;b".
        myRevInfoTokenArray(0) = ChainTokens(RevInfoSeparatorChar, RevInfoEscapeChar, pRevClass, pRevNumber.ToString)

        ' The header also passes through the outer escape layer. SplitTokens removes that
        ' layer before splitting the header, reversing the order.
        myRevInfoTokenString = ChainTokens(pTokenSeparator, pTokenEscapePrefix, myRevInfoTokenArray)

        Return myRevInfoTokenString
    End Function

    ''' <summary>
    ''' Semplifica la rimozione dello strato di escape in Import/lettura di una stringa contenente Token
    ''' prestare attenzione a non invocare questa funzione più di una volta su un token
    ''' </summary>
    ''' <param name="pTokenEscapePrefix">Carattere di escaping</param>
    ''' <param name="pToken">Token da unescape</param>
    ''' <returns>Token senza strato di escape</returns>
    ''' <remarks></remarks>
    Protected Overloads Shared Function UnescapeToken(ByVal pTokenEscapePrefix As Char, ByVal pToken As String) As String
        ' Only doubled escapes are collapsed here, because escape-before-separator pairs were
        ' already resolved by the split loop. A second call would collapse pairs that were
        ' single escapes in the original token.
        Return pToken.Replace(pTokenEscapePrefix & pTokenEscapePrefix, pTokenEscapePrefix)
    End Function

    ''' <summary>
    ''' Semplifica la rimozione dello strato di escape in Import/lettura di una stringa contenente Token
    ''' prestare attenzione a non invocare questa funzione più di una volta su un token
    ''' </summary>
    ''' <param name="pTokenEscapePrefix">Carattere di escaping</param>
    ''' <param name="pTokens">Array dei token da unescape</param>
    ''' <returns>Array dei Token senza strato di escape</returns>
    ''' <remarks></remarks>
    Protected Overloads Shared Function UnescapeToken(ByVal pTokenEscapePrefix As Char, ByVal pTokens As String()) As String()
        Dim myTokenArray(pTokens.Length - 1) As String
        For i = 0 To pTokens.Length - 1
            myTokenArray(i) = UnescapeToken(pTokenEscapePrefix, pTokens(i))
        Next
        Return myTokenArray
    End Function

    ''' <summary>
    ''' Semplifica l'applicazione di un strato di escape in Export/scrittura di un token su un file
    ''' prestare attenzione a non invocare questa funzione più di una volta su un token
    ''' </summary>
    ''' <param name="pTokenEscapePrefix">Carattere di escaping</param>
    ''' <param name="pToken">Token che necessita dello strato di escape</param>
    ''' <returns>Token con lo strato di escape applicato su se stesso</returns>
    ''' <remarks></remarks>
    Protected Overloads Shared Function EscapeToken(ByVal pTokenEscapePrefix As Char, ByVal pToken As String) As String
        ' Separators are not escaped here; ChainTokens prefixes them afterwards. "a\b" becomes
        ' "a\\b".
        Return pToken.Replace(pTokenEscapePrefix, pTokenEscapePrefix & pTokenEscapePrefix)
    End Function

    ''' <summary>
    ''' Semplifica l'applicazione di un strato di escape in Export/scrittura di un token su un file
    ''' prestare attenzione a non invocare questa funzione più di una volta su un token
    ''' </summary>
    ''' <param name="pTokenEscapePrefix">Carattere di escaping</param>
    ''' <param name="pTokens">Array dei token che necessitano dello strato di escape</param>
    ''' <returns>Array dei token con lo strato di escape applicato sugli stessi</returns>
    ''' <remarks></remarks>
    Protected Overloads Shared Function EscapeToken(ByVal pTokenEscapePrefix As Char, ByVal pTokens As String()) As String()
        Dim myTokenArray(pTokens.Length - 1) As String
        For i = 0 To pTokens.Length - 1
            myTokenArray(i) = EscapeToken(pTokenEscapePrefix, pTokens(i))
        Next
        Return myTokenArray
    End Function

#End Region
End Class

''' <summary>
''' Exports dataTableToExport to one sheet of an .xls file through OLE DB: a CREATE TABLE for
''' the sheet, then one INSERT per selected row.
''' </summary>
Friend Class UtilExcelExporter
    Public dataTableToExport As DataTable
    Public dataTableSelectFilter As String
    Public dataTableOrderBy As String
    Public askFileNameToUser As Boolean
    Public winTitle As String
    Public winFilter As String
    Public winDefaultExt As String
    Public winStartPath As String
    Public fileName As String
    Public excelDestinationTabName As String
    Public askUserToOverwriteFile As Boolean
    Public defaultOverwrite As Boolean
    Public showMessageBox As Boolean


    ' Array parallelo ai campi dei dati da esportare nella dataTableToExport e contenente i nomi dei titoli delle colonne da esportare in excel 
    ' Se il nome di una colonna è una stringa nulla (o vengono omessi valori nell'array)
    '        viene usato il nome della colonna della dataTableToExport
    ' Se l'array è nothing esporta tutti i campi con i nome uguali a quelli della dataTableToExport
    Public column_ExportedTitle As String()

    ' Array contente la lista dei campi che non devono essere esportati
    ' Se è nothing nessuna colonna viene esclusa dall'esportazione
    Public column_NotToExport As String()

    ' Se True effettua il block format delle colonne DateTime in stringhe di data, consigliato se si esporta su fogli exel 2003
    Public convertDateTimeColumnToString As Boolean

    ' Mantiene la parte time nei campi DateTime, se diversa da zero - ha valore se convertDateTimeColumnToString = True
    Public KeepTimeWhenConvertingDateTimeColumnToString As Boolean

    Public Enum enErrorType
        NoError
        GeneralError
        UserAborted
        ExportingError
        OverwriteError
        NoDataToExport
    End Enum

    Private m_errorStatus As enErrorType
    Public ReadOnly Property errorStatus() As enErrorType
        Get
            Return m_errorStatus
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal dataTableToExport As DataTable, _
                    Optional ByVal dataTableSelectFilter As String = "", _
                    Optional ByVal dataTableOrderBy As String = "", _
                    Optional ByVal excelDestinationTabName As String = "Dati Esportati", _
                    Optional ByVal askFileNameToUser As Boolean = True, _
                    Optional ByVal askUserToOverwriteFile As Boolean = True, _
                    Optional ByVal defaultOverwrite As Boolean = True, _
                    Optional ByVal showMessageBox As Boolean = True, _
                    Optional ByVal winTitle As String = "Esportazione Dati - Indicare il nome del file da salvare", _
                    Optional ByVal winFilter As String = "Microsoft Excel (*.xls)|*.xls", _
                    Optional ByVal winDefaultExt As String = "xls", _
                    Optional ByVal winStartPath As String = "", _
                    Optional ByVal fileName As String = "", _
                    Optional ByVal AutoConvertDateTimeColumnTo_YYYY_MM_DD_String As Boolean = False)

        ' Setta le variabili con le impostazioni dell'exporter
        Me.askFileNameToUser = askFileNameToUser
        Me.winTitle = winTitle
        Me.winFilter = winFilter
        Me.winDefaultExt = winDefaultExt
        Me.winStartPath = winStartPath
        Me.fileName = fileName
        Me.excelDestinationTabName = excelDestinationTabName
        Me.askUserToOverwriteFile = askUserToOverwriteFile
        Me.defaultOverwrite = defaultOverwrite
        Me.showMessageBox = showMessageBox
        Me.dataTableToExport = dataTableToExport
        Me.dataTableSelectFilter = dataTableSelectFilter
        Me.dataTableOrderBy = dataTableOrderBy

        ' Imposta la variabile che mantiene lo stato dell'exporter (a regime)
        m_errorStatus = enErrorType.NoError

        ' KeepTimeWhenConvertingDateTimeColumnToString is not a constructor parameter and
        ' stays False unless set afterwards. The title and exclusion arrays are likewise set
        ' only through their fields.
        Me.convertDateTimeColumnToString = AutoConvertDateTimeColumnTo_YYYY_MM_DD_String

    End Sub

    ''' <summary>
    ''' Returns True on success, on user cancel (UserAborted) and when some rows failed to
    ''' insert (ExportingError). Returns False for no data, an overwrite failure, a declined
    ''' provider retry and any other exception. Callers must read errorStatus to tell these
    ''' apart.
    ''' </summary>
    Public Function ExportToExcel() As Boolean
        ' Esegue l'export dei dati contenuti in "Me.DataTableToExport" 
        ' in un file excel, utilizzando le impostazioni correnti.

        Dim errMsg As System.Exception

        ' The connection is created outside the Try so the outer Catch can close it. Close on
        ' a connection that never opened has no effect.
        Dim cnSS As New OleDbConnection
        Dim cmdSS As New OleDbCommand

        Dim newValue As String
        Dim newFieldList As String


        Try
            m_errorStatus = enErrorType.NoError

            ' A table with columns but no rows still produces a sheet with only the header
            ' row.
            If IsNothing(dataTableToExport) OrElse dataTableToExport.Columns.Count = 0 Then
                If showMessageBox Then MessageBox.Show("Nessun dato da esportare. Esportazione non eseguita.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                m_errorStatus = enErrorType.NoDataToExport
                Return False
            End If

            ' Richiede all'utente il nome del file da utilizzare per l'esportazione dei dati
            If askFileNameToUser Then
                ' The dialog keeps its default OverwritePrompt, so with askUserToOverwriteFile
                ' also True the user may be asked twice about an existing file.
                Dim sd As New SaveFileDialog
                sd.Title = winTitle
                sd.Filter = winFilter
                sd.DefaultExt = winDefaultExt
                sd.InitialDirectory = winStartPath
                If sd.ShowDialog = DialogResult.OK Then
                    fileName = sd.FileName
                Else
                    fileName = ""
                    If showMessageBox Then MessageBox.Show("Esportazione annullata dall'utente.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    m_errorStatus = enErrorType.UserAborted
                    sd.Dispose()
                    ' Cancelling counts as a normal outcome: the method returns True with
                    ' UserAborted.
                    Return True
                End If
                sd.Dispose()
            End If


            ' Verifica se esiste il file chiedendo all'utente se sovrascriverlo (a meno che lo abbiamo già fatto all'inizio, 
            ' che il file non esista o che il non eseguire l'overwrite rientri nella logica di esecuzione della funzione.

            If fileName <> "" Then

                If System.IO.File.Exists(fileName) Then
                    If askUserToOverwriteFile Then
                        ' No and Cancel both count as a user abort, and the default button is
                        ' No.
                        If DialogResult.Yes = MessageBox.Show("Il file indicato esiste già. Vuoi sovvrascriverlo?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                            Try
                                ' The old file is deleted rather than reused, so the export
                                ' never writes into an existing workbook.
                                System.IO.File.Delete(fileName)
                            Catch ex As Exception
                                If showMessageBox Then MessageBox.Show("Errore nella sovrascrittura del file " & fileName & ". Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                m_errorStatus = enErrorType.OverwriteError
                                Return False
                            End Try
                        Else
                            If showMessageBox Then MessageBox.Show("Esportazione annullata dall'utente.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            m_errorStatus = enErrorType.UserAborted
                            Return True
                        End If
                    Else
                        ' defaultOverwrite matters only when the user is not asked.
                        If defaultOverwrite Then
                            Try
                                System.IO.File.Delete(fileName)
                            Catch ex As Exception
                                If showMessageBox Then MessageBox.Show("Errore nella sovrascrittura del file " & fileName & ". Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                m_errorStatus = enErrorType.OverwriteError
                                Return False
                            End Try
                        Else
                            If showMessageBox Then MessageBox.Show("Il file indicato per l'esportazione (" & fileName & ") esiste già. Esportazione Annullata.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            m_errorStatus = enErrorType.OverwriteError
                            Return False
                        End If
                    End If
                End If

                ' This must run before GetCreateString and the row loop, because both index
                ' column_ExportedTitle by column position. It rewrites the public field in
                ' place, so later calls on this instance see the filled-in and blanked titles.
                ElaborateArray()

                ' connessione al file
                Dim connectionOK As Boolean = False
                Try
                    ' HDR=YES makes the first sheet row hold column names, which is how the
                    ' bracketed titles in CREATE TABLE and INSERT address the columns. Excel
                    ' 8.0 is the .xls format the default dialog filter offers.
                    cnSS.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=""Excel 8.0;HDR=YES"""
                    cnSS.Open()
                Catch ex As Exception
                    errMsg = ex
                    ' connectionOK becomes True when Open fails. From here on a True value
                    ' means "ask to try the next provider"; it never means the connection is
                    ' usable.
                    connectionOK = True
                End Try

                ' Providers are tried in order: Jet 4.0, ACE 12.0, ACE 16.0. Each retry
                ' happens only after the user agrees, and these MsgBox prompts appear even
                ' when showMessageBox is False. Declining returns False without changing
                ' errorStatus.
                If connectionOK Then
                    If MsgBox("Attenzione!!! Si è verificato il seguente problema con Microsoft.Jet.OLEDB.4.0:" & vbCrLf & errMsg.Message & vbCrLf & vbCrLf & "Si vuote tentare l'operazione con Microsoft.ACE.OLEDB.12.0 ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        connectionOK = False
                        Try
                            cnSS.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName.Replace("\", "\\") & ";Extended Properties='Excel 8.0;HDR=Yes'"
                            cnSS.Open()
                        Catch ex As Exception
                            errMsg = ex
                            connectionOK = True
                        End Try
                    Else
                        MsgBox("Operazione interrotta.", MsgBoxStyle.Information)
                        Return False
                    End If
                End If

                If connectionOK Then
                    If MsgBox("Attenzione!!! Si è verificato il seguente problema con Microsoft.ACE.OLEDB.12.0:" & vbCrLf & errMsg.Message & vbCrLf & vbCrLf & "Si vuote tentare l'operazione con Microsoft.ACE.OLEDB.16.0 ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' ********************  NUOVA CONNESSIONE PER OFFICE16 *****************
                        connectionOK = False
                        ' The last attempt has no local Try. If it fails, the outer handler
                        ' sets GeneralError and returns False.
                        cnSS.ConnectionString = "Provider=Microsoft.ACE.OLEDB.16.0;Data Source=" & fileName.Replace("\", "\\") & ";Extended Properties='Excel 8.0;HDR=Yes'"
                        cnSS.Open()
                    Else
                        MsgBox("Operazione interrotta.", MsgBoxStyle.Information)
                        Return False
                    End If


                End If


                ' creazione foglio
                cmdSS.Connection = cnSS
                cmdSS.CommandText = GetCreateString(Me.excelDestinationTabName, Me.column_ExportedTitle, Me.dataTableToExport)
                cmdSS.ExecuteNonQuery()

                ' Riempimento del documento
                Dim selRows() As DataRow
                ' Select() with no arguments returns every row. Otherwise the filter and sort
                ' follow DataTable.Select expression syntax, and an empty filter with a sort
                ' order is allowed.
                If dataTableSelectFilter = "" And dataTableOrderBy = "" Then
                    selRows = dataTableToExport.Select()
                Else
                    selRows = dataTableToExport.Select(dataTableSelectFilter, dataTableOrderBy)
                End If
                Dim xls_maxLengthReached As Boolean = False
                For i As Integer = 0 To selRows.Length - 1

                    newFieldList = ""
                    newValue = ""
                    For j As Integer = 0 To dataTableToExport.Columns.Count - 1
                        ' Null, DBNull and empty-string cells are left out of both the column
                        ' list and the value list, so the INSERT leaves those cells blank.
                        ' Columns whose title ElaborateArray blanked are skipped the same way.
                        If Not column_ExportedTitle(j) = "" AndAlso Not IsNothing(selRows(i)(j)) AndAlso Not IsDBNull(selRows(i)(j)) AndAlso selRows(i)(j).ToString() <> "" Then
                            ' Calcola la lista delle colonne da esportare
                            newFieldList = newFieldList & " [" & column_ExportedTitle(j) & "] , "

                            ' Seleziona le colonne giuste e assembla i valori in formato Jet
                            Dim myFieldType As Type = selRows(i)(j).GetType
                            Select Case True
                                ' Only Int32 values take this branch. Long, Short, Decimal,
                                ' Boolean and other types fall to Case Else and are written as
                                ' quoted text, matching the Char(255) columns created for
                                ' them.
                                Case myFieldType Is GetType(Integer)

                                    newValue = newValue & " " & CInt(NullToZero(selRows(i)(j), 0)) & " , "

                                Case myFieldType Is GetType(Single)
                                    ' ToString uses the current culture. The replace turns a
                                    ' comma decimal separator into the point a Jet numeric
                                    ' literal needs, so "1234,5" becomes 1234.5. The default
                                    ' format has no group separators, so no other commas
                                    ' appear.
                                    newValue = newValue & " " & CSng(NullToZero(selRows(i)(j), 0)).ToString.Replace(",", ".") & " , "


                                Case myFieldType Is GetType(Double)
                                    ' This follows the same decimal-separator rule as Single.
                                    newValue = newValue & " " & CDbl(NullToZero(selRows(i)(j), 0)).ToString.Replace(",", ".") & " , "

                                Case myFieldType Is GetType(Date)
                                    If Not convertDateTimeColumnToString Then
                                        ' Without conversion, the value goes into a Date
                                        ' column as a #...# literal built in month-first
                                        ' invariant form, whatever the current culture.
                                        newValue = newValue & " #" & CDate(selRows(i)(j)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# , "
                                    Else
                                        Dim MyDateToStr As Date = CDate(selRows(i)(j))
                                        ' Time is kept only when hour, minute or second is
                                        ' non-zero. Milliseconds are ignored, so midnight plus
                                        ' a few milliseconds is written as a date only. The
                                        ' time is 24-hour with a dot before the seconds:
                                        ' "YYYY-MM-DD   hh:mm.ss", with three spaces.
                                        If KeepTimeWhenConvertingDateTimeColumnToString AndAlso (MyDateToStr.Hour <> 0 OrElse MyDateToStr.Minute <> 0 OrElse MyDateToStr.Second <> 0) Then
                                            newValue = newValue & " '" & MyDateToStr.Year.ToString("0000") & "-" & MyDateToStr.Month.ToString("00") & "-" & MyDateToStr.Day.ToString("00") & "   " & MyDateToStr.Hour.ToString("00") & ":" & MyDateToStr.Minute.ToString("00") & "." & MyDateToStr.Second.ToString("00") & "' , "
                                        Else
                                            newValue = newValue & " '" & MyDateToStr.Year.ToString("0000") & "-" & MyDateToStr.Month.ToString("00") & "-" & MyDateToStr.Day.ToString("00") & "' , "
                                        End If

                                    End If

                                Case myFieldType Is GetType(Guid)
                                    If Not IsDBNull(selRows(i)(j)) Then
                                        newValue = newValue & " '" & CType(selRows(i)(j), Guid).ToString & "' , "
                                    Else
                                        newValue = newValue & " , "
                                    End If

                                Case Else
                                    ' se il campo è una stringa più lunga di 254 caratteri viene troncata
                                    Dim myValue As String = NullToZero(selRows(i)(j), " ")
                                    ' Longer strings are cut to 200 characters plus a
                                    ' 44-character marker, 244 in all, which still fits the
                                    ' Char(255) column.
                                    If myValue.Length > 254 Then
                                        myValue = myValue.Substring(0, 200) & " <... STRINGA TROPPO LUNGA, TESTO TRONCATO!>"
                                        ' The warning appears once per export and is shown
                                        ' even when showMessageBox is False.
                                        If Not xls_maxLengthReached Then
                                            MsgBox("Attenzione! Durante l'esportazione in excel alcune stringhe di testo sono state troncate in quanto troppo lunghe!", MsgBoxStyle.Critical)
                                            xls_maxLengthReached = True
                                        End If
                                    End If
                                    ' Single quotes are doubled to stay inside the SQL text
                                    ' literal, so "l'anno" is sent as 'l''anno'. Truncation
                                    ' runs first, so the doubling never counts toward the
                                    ' 254-character limit.
                                    newValue = newValue & " '" & myValue.Replace("'", "''") & "' , "
                            End Select
                        End If
                    Next

                    ' elimina le virgole finali (concatenazione)
                    If newFieldList = "" Then Continue For
                    newFieldList = newFieldList.Substring(0, newFieldList.Length - 2)
                    ' Both lists end in " , ", and dropping the last two characters leaves a
                    ' space: " [A] ,  [B] , " becomes " [A] ,  [B] ". A row whose exported
                    ' cells are all empty leaves both lists empty and is skipped above.
                    newValue = newValue.Substring(0, newValue.Length - 2)

                    Try
                        cmdSS.CommandText = " INSERT INTO [" & excelDestinationTabName & "] ( " & newFieldList & " )  VALUES ( " & newValue & " ) "
                        cmdSS.ExecuteNonQuery()
                    Catch ex As Exception

                        ' A failed row is logged and skipped. The loop goes on, and the status
                        ' makes the final message report an error.
                        m_errorStatus = enErrorType.ExportingError
                        Call ErrorLog.Log("Errore inserimento riga", ex, False, cmdSS.CommandText, True, True, False)
                    End Try

                Next

            Else
                m_errorStatus = enErrorType.GeneralError
                Return False
            End If

            ' close connection
            cnSS.Close()

            ' m_errorStatus is reset at the start of each call, so the status checked here
            ' reflects this call only.
            If m_errorStatus = enErrorType.NoError Then
                If showMessageBox Then MessageBox.Show("Esportazione terminata con successo. Dati esportati nel file " & fileName & ".", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                If showMessageBox Then MessageBox.Show("Errore nell'esportazione dati nel file " & fileName & ".", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If

            Return True
        Catch ex As Exception
            m_errorStatus = enErrorType.GeneralError
            Call ErrorLog.Log("Errore durante l'esportazione dei dati.", ex, False, "", True, True, False)
            cnSS.Close()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Column types must match how the row loop writes values. Integer, Single and Double are
    ''' written unquoted, Date as a #literal# or as text, and everything else as quoted text in
    ''' Char(255).
    ''' </summary>
    Private Function GetCreateString(TableName As String, ColumnTitle As String(), dt As DataTable) As String
        Dim newFieldList, newValue, out As String

        newFieldList = ""
        newValue = ""

        ' The titles array must not be longer than the table's columns, because each non-empty
        ' title indexes dt.Columns by the same position. If every title is empty, the
        ' Substring below gets a negative length and throws.
        For j As Integer = 0 To ColumnTitle.Length - 1
            If Not ColumnTitle(j) = "" Then
                ' Calcola la lista delle colonne da esportare
                newFieldList = newFieldList & " [" & ColumnTitle(j) & "] "
                ' Types here come from DataColumn.DataType, while the row loop switches on
                ' each value's runtime type. The created column and the inserted literal agree
                ' when the column is typed with its values' type.
                Dim myColumnType As Type = dt.Columns(j).DataType
                Select Case True
                    Case myColumnType Is GetType(Integer)

                        newFieldList = newFieldList & " Integer , "

                    Case myColumnType Is GetType(Single)
                        newFieldList = newFieldList & " single , "


                    Case myColumnType Is GetType(Double)
                        newFieldList = newFieldList & " Double , "

                    Case myColumnType Is GetType(Date)
                        If Not convertDateTimeColumnToString Then
                            newFieldList = newFieldList & " Date , "
                        Else
                            newFieldList = newFieldList & " Char(255) , "
                        End If
                    Case Else
                        newFieldList = newFieldList & " Char(255) , "
                End Select
            End If
        Next
        out = newFieldList.Substring(0, newFieldList.Length - 2)

        ' Titles "ID" (Integer) and "Nome" (String) on tab "Dati Esportati" give: CREATE TABLE
        ' [Dati Esportati]  (  [ID]  Integer ,  [Nome]  Char(255)  ) .
        out = "CREATE TABLE [" & TableName & "]  ( " & out & " ) "

        Return out

    End Function

    Private Sub ElaborateArray()
        Dim i, k As Integer

        ' imposta il nome della colonna della tabella per le colonne con titolo nullo o mancante
        If IsNothing(column_ExportedTitle) OrElse column_ExportedTitle.Length < dataTableToExport.Columns.Count Then
            ' ReDim Preserve on Nothing creates a new array. New slots are Nothing, which VB
            ' string comparison treats as equal to "", so they take the column name below. A
            ' longer array is left as is.
            ReDim Preserve column_ExportedTitle(dataTableToExport.Columns.Count - 1)
        End If

        For i = 0 To dataTableToExport.Columns.Count - 1
            ' Empty titles become the DataColumn name first, and only then are excluded titles
            ' blanked, so an excluded column cannot get its name back.
            If column_ExportedTitle(i) = "" Then
                column_ExportedTitle(i) = dataTableToExport.Columns(i).ColumnName
            End If
        Next

        If Not IsNothing(column_NotToExport) Then
            For i = 0 To column_ExportedTitle.Length - 1
                For k = 0 To column_NotToExport.Length - 1
                    ' The match is against the export title, not the DataColumn name, and
                    ' ignores case. A renamed column must be listed here by its new title to
                    ' be left out.
                    If column_ExportedTitle(i).ToUpper = column_NotToExport(k).ToUpper Then column_ExportedTitle(i) = ""
                Next
            Next
        End If

    End Sub

End Class
