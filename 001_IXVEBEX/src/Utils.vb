' Shared helpers for a WinForms front end: converting database values that may be Nothing or
' DBNull, filtering and truncating strings, sizing DataGrid columns and ComboBox drop-downs,
' reading process owners and OS data through WMI, probing the registry, checking version rows in
' an SQL options table, and generating random strings. Most methods stand alone; the few internal
' calls are TruncateLongString to NullToString, IntToNull to IsNullOrNothing,
' IsNullOrNothingOrEmptyString to IsNullableWithoutValue, GetCurrentProcessOwner to
' GetProcessOwner, GetDotNetInfo to CheckFor45PlusVersion, and the short GenerateRandomString
' overload to the long one. The only state kept between calls is the Static Random inside
' GenerateRandomString. Option Compare Text makes every = and Like string comparison in the file
' case-insensitive, though String.Equals and IndexOf calls are not affected. Many methods catch
' errors, log them and return a fallback value instead of throwing.
Option Compare Text

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.io
Imports System.Text
Imports System.Runtime.Serialization
Imports System.Management
Imports System.Data.DataView
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Globalization

''' <summary>
''' Holds only Shared members and two enums, so callers use it without creating an instance; the two
''' subclasses at the end expose the same members under other names.
''' </summary>
Public Class Utils

  '********************************************************************
  ' Imposta tutti i controlli del form classico ad un cursore specifico
  '********************************************************************
  Public Shared Sub SetCursor(ByRef parForm As System.Windows.Forms.Form, ByVal parCursor As System.Windows.Forms.Cursor)

    ' parForm (form) :form da modificare
    ' parCursor (cursor) :cursore desiderato
    parForm.Cursor = parCursor
    ' Only the form's direct children are visited; controls placed inside a container such as a
    ' panel are not reached by this loop.
    For Each c As Control In parForm.Controls
      c.Cursor = parCursor
    Next

  End Sub

  ''' <summary>
  ''' Makes a deep copy by serializing the whole object graph to memory and reading it back, so
  ''' every object reachable from o must be serializable. Any serialization error propagates to the
  ''' caller.
  ''' </summary>
  Public Shared Function CloneObject(ByVal o As Object) As Object

    'Clone an object
    Dim stream As New MemoryStream
    Dim formatter As New BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone))

    formatter.Serialize(stream, o)
    ' The stream position sits at the end after Serialize; rewinding to 0 lets Deserialize read
    ' from the first byte written.
    stream.Seek(0, SeekOrigin.Begin)
    CloneObject = formatter.Deserialize(stream)
    stream.Close()

  End Function


  '*********************************************************************************************
  ' Controlla Variabile Null e torna il Null come NullValue o come 0
  '*********************************************************************************************
  Public Shared Function NullToZero(ByVal obj As Object, Optional ByVal zeroValue As Object = "") As Object

    ' Nothing and DBNull both give zeroValue, which defaults to an empty string rather than a
    ' number, so a caller wanting 0 must pass it. Any other value is returned unchanged and
    ' unconverted.
    If IsNothing(obj) Then
      'from emty database records
      'IsNothing is used when you want to test a reference directly
      NullToZero = zeroValue
    ElseIf IsDBNull(obj) Then
      'from rs recordset
      NullToZero = zeroValue
    Else
      NullToZero = obj
    End If

  End Function

  '*********************************************************************************************
  ' Controlla Variabile Null e torna il Null come NullValue o come 0
  '*********************************************************************************************
  Public Shared Function NullToString(ByVal obj As Object, Optional ByVal zeroValue As String = "") As String

    ' Same Nothing/DBNull handling as NullToZero, but the result is always a String; the default
    ' fallback is empty.
    If IsNothing(obj) Then
      'from emty database records
      'IsNothing is used when you want to test a reference directly
      NullToString = zeroValue
    ElseIf IsDBNull(obj) Then
      'from rs recordset
      NullToString = zeroValue
    Else
      ' CStr uses the current culture for numbers and dates, so 1.5 may become "1,5" on an Italian
      ' system.
      NullToString = CStr(obj)
    End If

  End Function

  '*********************************************************************************************
  ' Controlla Variabile Null e torna il Null come NullValue o come 0
  '*********************************************************************************************
  Public Shared Function NullToBool(ByVal obj As Object, Optional ByVal zeroValue As Boolean = False) As Boolean

    If IsNothing(obj) Then
      'from emty database records
      'IsNothing is used when you want to test a reference directly
      NullToBool = zeroValue
    ElseIf IsDBNull(obj) Then
      'from rs recordset
      NullToBool = zeroValue
    Else
      ' CBool turns any nonzero number into True and accepts the strings "True" and "False"; other
      ' text throws InvalidCastException.
      NullToBool = CBool(obj)
    End If

  End Function

  '*********************************************************************************************
  ' Controlla Variabile Null e torna il Null come NullValue o come 0
  '*********************************************************************************************
  Public Shared Function NullToInteger(ByVal obj As Object, Optional ByVal zeroValue As Integer = -1, Optional ByVal EmptyStringIsLikeNull As Boolean = False) As Integer

    ' The default fallback is -1, not 0, so an omitted zeroValue lets callers tell a missing value
    ' from a stored 0.
    If IsNothing(obj) Then
      'from emty database records
      'IsNothing is used when you want to test a reference directly
      NullToInteger = zeroValue
    ElseIf IsDBNull(obj) Then
      'from rs recordset
      NullToInteger = zeroValue
    ElseIf EmptyStringIsLikeNull AndAlso obj.ToString = "" Then
      ' Reached only when EmptyStringIsLikeNull is set and the value's text is empty. Without the
      ' flag an empty string goes on to CInt and throws.
      NullToInteger = zeroValue
    Else
      ' CInt rounds half to even: 2.5 gives 2 and 3.5 gives 4. Non-numeric text throws
      ' InvalidCastException.
      NullToInteger = CInt(obj)
    End If

  End Function

  '*********************************************************************************************
  ' Controlla Variabile Null e torna il Null come zeroValue (0 se omesso)
  '*********************************************************************************************
  Public Shared Function NullToDouble(ByVal obj As Object, Optional ByVal zeroValue As Double = 0) As Double
    ' Same null handling as the other converters, but the fallback defaults to 0.
    If IsNothing(obj) OrElse IsDBNull(obj) Then Return zeroValue
    Return CDbl(obj)
  End Function

  ''' <summary>
  ''' Decimal version of NullToDouble; the fallback defaults to 0.
  ''' </summary>
  Public Shared Function NullToDecimal(ByVal obj As Object, Optional ByVal zeroValue As Decimal = 0) As Decimal
    If IsNothing(obj) OrElse IsDBNull(obj) Then Return zeroValue
    Return CDec(obj)
  End Function


  '*********************************************************************************************
  ' Controlla Variabile Null e torna il Null come NullValue o come 0
  '*********************************************************************************************
  Public Shared Function NullToDate( _
                ByVal obj As Object, _
                Optional ByVal zeroValue As Date = #12:00:00 AM#) As Date

    ' The default fallback is a time-only date literal, which VB reads as midnight of 1 January
    ' year 1, the same value as Date.MinValue.
    If IsNothing(obj) Then
      'from emty database records
      'IsNothing is used when you want to test a reference directly
      NullToDate = zeroValue
    ElseIf IsDBNull(obj) Then
      'from rs recordset
      NullToDate = zeroValue
    Else
      NullToDate = CDate(obj)
    End If

  End Function


  '*********************************************************************************************
  'Verifica se l'oggetto è Nothing oppure DBNull
  '*********************************************************************************************
  Public Shared Function IsNullOrNothing(ByVal pObj As Object) As Boolean
    ' Checks the type rather than comparing with DBNull.Value, which gives the same result because
    ' DBNull has a single instance.
    Return pObj Is Nothing OrElse TypeOf pObj Is System.DBNull
  End Function

  '*********************************************************************************************
  'Verifica se l'oggetto è Nothing oppure DBNull oppure l'oggetto è un campo Empty o di lung 0
  '*********************************************************************************************
  Public Shared Function IsNullOrNothingOrEmptyString(ByVal pObj As Object) As Boolean

    ' OrElse stops at the first true test, so IsNullableWithoutValue is only reached with a
    ' non-Nothing object. Strings of only spaces also count as empty because of the Trim test; for
    ' example "   " gives True.
    Return pObj Is Nothing OrElse TypeOf pObj Is System.DBNull OrElse IsNullableWithoutValue(pObj) OrElse ( _
                  TypeOf pObj Is String AndAlso (CType(pObj, String) = String.Empty OrElse CType(pObj, String).Trim = ""))

  End Function

  '*********************************************************************************************
  'Verifica se l'oggetto Nullable(of T) sia Nullable senza valore
  '*********************************************************************************************
  Public Shared Function IsNullableWithoutValue(ByVal pObj As Object) As Boolean
    ' pObj must not be Nothing because GetType is called on it directly. Returns True only when
    ' the type is generic with exactly one type argument equal to the Nullable type and its
    ' HasValue property reads False; every other object gives False.
    If pObj.GetType.IsGenericType AndAlso pObj.GetType.GetGenericArguments.Length = 1 AndAlso pObj.GetType.GetGenericArguments(0) Is GetType(Nullable) Then
      Return Not CBool(pObj.GetType.GetProperty("HasValue", GetType(Boolean)).GetValue(pObj, Nothing))
    End If
    Return False
  End Function

  ''' <summary>
  ''' Usato per gestire tutti gli int che possono assumere valore null per esempio del db
  ''' </summary>
  ''' <param name="pIntValue">Campo int del db in formato Obj</param>
  ''' <param name="pConvertToNullIfLessThanOrEqualTo">converti value in stringNull se è minore uguale a pConvertToNullIfLessThanOrEqualTo.
  ''' int tipicamente uguale a 0 e -1</param>
  ''' <param name="pNullString">Ritorna pNullString se pIntValue minore o uguale a pConvertToNullIfLessThanOrEqualTo</param>
  ''' <returns>pNullString oppure il valore come stringa</returns>
  ''' <remarks></remarks>
  Public Shared Function IntToNull(ByVal pIntValue As Object, ByVal pConvertToNullIfLessThanOrEqualTo As Integer, Optional ByVal pNullString As String = "NULL") As String

    ' Builds SQL-ready text: Nothing or DBNull gives pNullString, which is "NULL" by default.
    If IsNullOrNothing(pIntValue) Then
      Return pNullString

    ElseIf IsNumeric(pIntValue) Then

      ' For example, IntToNull(0, 0) gives "NULL" and IntToNull(5, 0) gives "5". The limit is
      ' checked on the CInt-rounded value, but the text returned is the original, so "3.7" with
      ' limit 3 returns "3.7".
      If CInt(pIntValue) <= pConvertToNullIfLessThanOrEqualTo Then
        Return pNullString
      Else
        Return CStr(pIntValue)
      End If

    Else
      ' Non-numeric input is treated as a caller error and thrown rather than logged.
      Throw New Exception("Impossibile utilizzare la funzione IntToNull ad un valore on numerico, pIntValue = '" & pIntValue.ToString & "'")
    End If
  End Function

  '*********************************************************************************************
  'Convert array of obj in string
  '*********************************************************************************************
  Public Shared Function Obj2String(ByVal ParamArray obj() As Object) As String

    ' Joins arguments as name/value pairs for log text. Errors are logged and give an empty
    ' string.
    Try
      Dim j As Integer
      Dim S As New StringBuilder

      If IsNothing((obj)) Then
        Return ""
      End If

      If obj.Length = 0 Then
        Return ""
      End If

      For j = 0 To obj.Length - 1
        If Not IsNothing(obj(j)) Then
          S.Append(obj(j).ToString)
        End If

        ' Even positions get " = '" and odd positions get "',  ". For example, ("Id", 5, "Name",
        ' "x") gives "Id = '5',  Name = 'x',  ". A Nothing element adds no text, but its separator
        ' is still written.
        If j Mod 2 = 1 Then
          S.Append("',  ")
        Else
          S.Append(" = '")
        End If

      Next

      Return S.ToString

    Catch ex As System.Exception
      ' Logging here keeps a failure while building diagnostic text from reaching the caller.
      Call ErrorLog.Log("Errore in Obj2String", ex, False, "", True, True, False)
      Return ""
    End Try

  End Function


  ''' <summary>
  ''' Only shows an information box when the credit count passes the limit for the configured type
  ''' code; it neither blocks nor changes the value. The type code is read again for each branch.
  ''' </summary>
  Public Shared Sub EvaluateEventTotalCredits(ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal nrCredits As Integer, Optional eventType As String = Nothing)

    Try
      ' Under Option Compare Text, both this code comparison and the Like pattern below ignore
      ' case, so "Seminario base" matches.
      If FpcConfig.GetCodTipoOrdine(dbConn, False, Nothing) = "ASS" Then
        ' A Nothing eventType is compared as an empty string, so it never matches and no warning
        ' is shown.
        If eventType Like "seminario*" Then
          If nrCredits > 4 Then
            MsgBox("Attenzione!!! Il numero di Crediti Formativi Professionali inseriti per il seminario supera il tetto massimo previsto dal regolamento (4 CFP)", _
            MsgBoxStyle.Information)
          End If
        End If
      ElseIf FpcConfig.GetCodTipoOrdine(dbConn, False, Nothing) = "AVV" Then
        ' Any event above 24 credits triggers the warning here, whatever its eventType.
        If nrCredits > 24 Then
          MsgBox("Attenzione!!! Il numero di Crediti Formativi Professionali inseriti per l'evento supera il tetto massimo previsto dal regolamento (24 CFP)", _
                 MsgBoxStyle.Information)
        End If
      End If
    Catch ex As Exception
      ' Errors from reading the configuration or showing the box are logged and swallowed, so the
      ' caller never sees them.
      ErrorLog.Log(ex, False, "", True, True)
    End Try

  End Sub

  ''' <summary>
  ''' Returns True as soon as the first listed name has its settings key under the current user's
  ''' registry hive; it returns False only after all seven names are checked.
  ''' </summary>
  Public Shared Function CheckForAlboInstalled() As Boolean

    Dim RegUtils As New RegistryUtilsCurrentUser
    Dim RegistryPath As String

    Dim arAlboList As String() = {"OrdArchitetti", "OrdCommEC", "OrdIngegneri", "CollGeometri", "CollPerInd", "OrdConsLav", "OrdDottComm"}

    For Each albo As String In arAlboList

      ' Builds the relative path of each name's DBSECTION key, which is then checked with
      ' RegistryUtilsCurrentUser.ExistRegKey.
      RegistryPath = "Software\VB and VBA Program Settings\" & albo & "\DBSECTION"
      If RegUtils.ExistRegKey(RegistryPath) Then
        Return True
      End If

    Next

    Return False
  End Function

  ''' <summary>
  ''' Starts from True, so any type code other than the two checked here returns True.
  ''' </summary>
  Public Shared Function CategoriaConPraticanti(ByVal dbConn As System.Data.OleDb.OleDbConnection) As Boolean
    Dim bRet As Boolean = True

    Try
      ' String.Equals compares case-sensitively and ignores Option Compare Text, so "arc" would
      ' not match here.
      If (FpcConfig.GetCodTipoOrdine(dbConn, False, Nothing).Equals("ARC")) Then
        bRet = False
      ElseIf (FpcConfig.GetCodTipoOrdine(dbConn, False, Nothing).Equals("ING")) Then
        bRet = False
      End If

      Return bRet
    Catch ex As System.Exception
      Throw
    End Try
  End Function

    ''' <summary>
    ''' Explicit values 0 to 2, so the numbers stay fixed if members are reordered.
    ''' </summary>
    Public Enum esitoVerificaVersionePortale
        enVersioneCompatibile = 0
        enVersioneNonCompatibile = 1
        enErroreDiConnessione = 2
    End Enum

    ''' <summary>
    ''' Reads the Portale/Versione row from Z_Opzioni and compares it with ISIConstants.webVersion.
    ''' Every exception, including a missing row or a non-numeric value, is reported as
    ''' enErroreDiConnessione.
    ''' </summary>
    Public Shared Function CheckVersionePortale(myConn As SqlConnection) As esitoVerificaVersionePortale
        Dim ConnOpen As Boolean

        Try

            'Apre connessione
            '------------------
            If myConn.State <> ConnectionState.Open Then
                myConn.Open()
                ' ConnOpen records that this method opened the connection, so only a connection it
                ' opened is closed; a connection the caller already had open is left open.
                ConnOpen = True
            Else
                ConnOpen = False
            End If

            Dim dt As New DataTable
            Dim da As New SqlDataAdapter
            Dim command As New SqlCommand
            Dim versionePortale As Integer

            command.Connection = myConn
            command.CommandType = CommandType.Text
            command.CommandText = "SELECT  [Gruppo], [Nome], [Descrizione], [Valore]   " & _
                                  "  FROM    [Z_Opzioni]                                  " & _
                                  "  WHERE  [Gruppo] = 'Portale' AND " & _
                                  " [Nome] = 'Versione'  "
            da.SelectCommand = command
            da.FillSchema(dt, SchemaType.Source)
            da.Fill(dt)

            ' Rows(0) throws when no matching row exists, which sends control to the Catch block.
            ' Assigning Valore to an Integer converts it implicitly.
            versionePortale = dt.Rows(0)("Valore")

            ' Any difference, higher or lower, counts as incompatible.
            If ISIConstants.webVersion <> versionePortale Then
                Return esitoVerificaVersionePortale.enVersioneNonCompatibile
            Else
                Return esitoVerificaVersionePortale.enVersioneCompatibile
            End If


        Catch ex As Exception
      Call ErrorLog.Log("Errore nella verifica della versione del portale", ex, False, "", False, True, False)
      Try
        ' Closing is wrapped in its own Try so a failure while closing cannot replace the error
        ' result.
        If ConnOpen Then myConn.Close()
      Catch
      End Try
      ' The Finally block below still runs after this Return.
      Return esitoVerificaVersionePortale.enErroreDiConnessione
        Finally
            Try
                ' Runs on both the success and the error path, so the connection opened here is
                ' closed whichever result is returned.
                If ConnOpen Then myConn.Close()
            Catch

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Returns the Formazione/Versione value from Z_Opzioni as text, or an empty string when the
    ''' row is missing or an error occurs.
    ''' </summary>
    Public Shared Function GetFPCUpdateOnlineVersion(myConn As SqlConnection) As String

        Dim dt As New DataTable
        Dim da As New SqlDataAdapter
        Dim command As New SqlCommand
        Dim versioneFormazione As String = ""
        Dim ConnOpen As Boolean

        Try

            If myConn.State <> ConnectionState.Open Then
                myConn.Open()
                ConnOpen = True
            Else
                ConnOpen = False
            End If

            command.Connection = myConn
            command.CommandType = CommandType.Text
            command.CommandText = "SELECT [Gruppo], [Nome], [Descrizione], [Valore] FROM [Z_Opzioni] WHERE ([Gruppo] = 'Formazione') AND ([Nome] = 'Versione')"

            da.SelectCommand = command
            da.FillSchema(dt, SchemaType.Source)
            da.Fill(dt)

            ' Unlike CheckVersionePortale, a missing row is checked for and gives an empty string
            ' instead of an exception.
            If dt.Rows.Count > 0 Then versioneFormazione = dt.Rows(0)("Valore").ToString

            If ConnOpen Then myConn.Close()
            Return versioneFormazione

        Catch ex As Exception
            ' Errors are logged and not rethrown; the caller gets whatever value was read so far,
            ' normally empty.
            ReallyCommonCommand.Log(ex, False, "", True, True)
            Try
                If ConnOpen Then myConn.Close()
            Catch

            End Try
            Return versioneFormazione
        End Try
    End Function

  ''' <summary>
  ''' Members have implicit values in declaration order: the Remove group is 0 to 9, the Distil
  ''' group 10 to 19, and AllAllowed is 20. Inserting a member in the middle shifts every value
  ''' after it.
  ''' </summary>
  Public Enum FilterType
    'remove
    RemoveControl_ButKeepCrLfTab
    RemoveControl
    RemoveDigit
    RemoveLetter
    RemoveLetterAndDigit
    RemovePunctation
    RemoveSeparator
    RemoveSymbol
    RemoveWhiteSpace
    ''' <summary>
    ''' Uses the characters in StringFilter's ArrayOfCharToRemove argument as the set to drop.
    ''' </summary>
    RemoveCustomCharArray

    'Distil
    DistilControl
    DistilDigit
    DistilLetter
    DistilLetterAndDigit
    DistilLetterAndDigitAndUnderscore
    DistilPunctation
    DistilSeparator
    DistilSymbol
    DistilWhiteSpace
    ''' <summary>
    ''' Uses the same ArrayOfCharToRemove argument, but as the set of characters to keep.
    ''' </summary>
    DistilCustomCharArray

    'nessun filtro
    AllAllowed

    'altri nomi
    Numerico = DistilDigit
    ''' <summary>
    ''' These aliases share the value of DistilDigit or DistilLetter, so StringFilter handles them
    ''' in the same Case branch.
    ''' </summary>
    Numbers = DistilDigit
    MantieniNumeri = DistilDigit
    MantieniLettere = DistilLetter

  End Enum
  '********************************************************************
  'StringFilter
  '********************************************************************
  ' If FilterAction = DistilCustomCharArray OrElse RemoveCustomCharArray Then the ArrayOfCharToRemove has to be setted
  '********************************************************************
  Public Shared Function StringFilter(ByVal st As String _
                               , ByVal FilterAction As FilterType _
                               , Optional ByVal ArrayOfCharToRemove As String = "") As String

    ' Distil actions keep only the characters that pass the test; Remove actions keep only the
    ' ones that fail it. For example, ("A-1 b2", DistilDigit) gives "12" and ("A-1 b2",
    ' RemoveDigit) gives "A- b".
    Dim rValue As New StringBuilder

    Try

      For i As Integer = 0 To st.Length - 1
        ' The Select is evaluated for each character. A FilterAction value with no Case appends
        ' nothing, so the result is an empty string.
        Select Case FilterAction
          'Distil
        Case FilterType.DistilControl
          If Char.IsControl(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilDigit
          If Char.IsDigit(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilLetter
          If Char.IsLetter(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilLetterAndDigit
          If Char.IsLetterOrDigit(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilLetterAndDigitAndUnderscore
          ' Under Option Compare Text this Char-to-String comparison ignores case, which makes no
          ' difference for the underscore.
          If Char.IsLetterOrDigit(st.Chars(i)) OrElse (st.Chars(i) = "_") Then rValue.Append(st.Chars(i))
        Case FilterType.DistilPunctation
          If Char.IsPunctuation(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilSeparator
          If Char.IsSeparator(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilSymbol
          If Char.IsSymbol(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilWhiteSpace
          If Char.IsWhiteSpace(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.DistilCustomCharArray
          ' IndexOf(Char) compares ordinally and case-sensitively, so a custom set "ab" keeps "a"
          ' but not "A".
          If ArrayOfCharToRemove.IndexOf(st.Chars(i)) <> -1 Then rValue.Append(st.Chars(i))

          ' Remove
        Case FilterType.RemoveControl_ButKeepCrLfTab
          ' Drops control characters other than CR, LF and Tab, so line breaks and tabs survive
          ' while other control characters are removed.
          If Not (Char.IsControl(st.Chars(i)) AndAlso st.Chars(i) <> vbCr AndAlso st.Chars(i) <> vbLf AndAlso st.Chars(i) <> vbTab) Then _
            rValue.Append(st.Chars(i))
        Case FilterType.RemoveControl
          If Not Char.IsControl(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemoveDigit
          If Not Char.IsDigit(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemoveLetter
          If Not Char.IsLetter(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemoveLetterAndDigit
          If Not Char.IsLetterOrDigit(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemovePunctation
          If Not Char.IsPunctuation(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemoveSeparator
          If Not Char.IsSeparator(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemoveSymbol
          If Not Char.IsSymbol(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemoveWhiteSpace
          If Not Char.IsWhiteSpace(st.Chars(i)) Then rValue.Append(st.Chars(i))
        Case FilterType.RemoveCustomCharArray
          ' With an empty ArrayOfCharToRemove nothing matches, so the input comes back unchanged.
          If ArrayOfCharToRemove.IndexOf(st.Chars(i)) = -1 Then rValue.Append(st.Chars(i))
        Case FilterType.AllAllowed
          rValue.Append(st.Chars(i))

        End Select
      Next

      Return rValue.ToString

    Catch ex As System.Exception
      ' A Nothing input fails on st.Length and ends here; the error is logged with the arguments
      ' and an empty string is returned.
      Call ErrorLog.Log("Errore nel filtraggio della stringa", ex, False, "St='" & st & _
               "   FilterAction=" & FilterAction.ToString & "'   Ar='" & ArrayOfCharToRemove & "'", True, True, False)
      Return ""
    End Try

  End Function

  '********************************************************************
  ' StringRemoveDoubleChar
  '********************************************************************
  ' toglie tutti i caratteri ripetuti secondo un carattere 
  '********************************************************************
  Public Shared Function StringRemoveDoubleChar(ByVal st As String, ByVal Carattere As Char) As String

    ' Collapses each run of Carattere into one occurrence. The character kept is the first of the
    ' run, in its original case.
    Dim rValue As New StringBuilder

    Try

      Dim i As Integer
      ' Starts True so the first matching character of the string is kept.
      Dim lastCharIsNot_ As Boolean = True 'in modo da aggiungere il primo

      For i = 0 To st.Length - 1
        ' Comparing uppercase forms ignores case. For example, ("xXxy", "x") gives "xy", and
        ' ("a__b_", "_") gives "a_b_".
        If Char.ToUpper(st.Chars(i)) = Char.ToUpper(Carattere) Then
          If lastCharIsNot_ Then
            rValue.Append(st.Chars(i))
            lastCharIsNot_ = False
          End If
        Else
          lastCharIsNot_ = True
          rValue.Append(st.Chars(i))
        End If
      Next

      Return rValue.ToString

    Catch ex As System.Exception
      Call ErrorLog.Log("Errore StringRemoveDoubleChar", ex, False, "St='" & st & _
           "' Carattere ='" & Carattere & "'", True, True, False)
      Return ""
    End Try

  End Function

  '********************************************************************
  'AutoSizeGridColumns
  '********************************************************************
  ' Se pHideEmptyCol=True nasconde tutte le colonne vuote della grid
  ' MaxEvaluatedCell numerò massimo di celle da valutare, per velocizzare le prestazioni, ma tenedo bene in mente che ad un maggior numero di righe
  ' si hanno maggiori probabilità che tutte le colonne siano valorizzate, viceversa se pari a -1 valuta tutte le celle della grid
  '********************************************************************
  Public Shared Sub AutoSizeGridColumns(ByRef dg As System.Windows.Forms.DataGrid, _
                                        ByVal pHideEmptyCol As Boolean, _
                                        Optional ByVal MaxEvaluatedCell As Integer = 3000)

    'Le colonne vanno rese invisibili cercando la stringa più lunga
    Dim LastLenght As Integer 'Controllo lunghezza dell'ultima colonna analizzata
    ' Each slot holds the widest measured text in pixels for one column. dg.DataSource must be a
    ' DataTable and TableStyles(0) must have one column style per table column in the same order,
    ' or the casts and indexes below throw.
    Dim ColWidth() As Integer    'Stringa più lunga di ogni colonna
    Dim r, c As Integer
    Dim t As Integer 'Numero di colonne in cui dividere tutto
    Dim Total As Integer 'numero di record analizzati
    Dim g As Graphics

    ' A grid with no data source is left unchanged.
    If dg.DataSource Is Nothing Then Exit Sub
    g = Graphics.FromHwnd(dg.Handle)

    ' t is the last column index, so a table with 11 columns gives t = 10.
    t = CType(dg.DataSource, DataTable).Columns.Count - 1
    ReDim ColWidth(t)
    For c = 0 To t
      ColWidth(c) = 0
    Next c

    Total = 0
    ' Rows are counted through DefaultView, so only the rows visible through its filter are
    ' measured.
    For r = 0 To CType(dg.DataSource, DataTable).DefaultView.Count - 1
      For c = 0 To t
        If dg.Item(r, c).ToString = "" Then
          LastLenght = 0
        Else
          LastLenght = CInt(g.MeasureString(dg.Item(r, c).ToString(), dg.Font).Width)
        End If

        If LastLenght > ColWidth(c) Then
          ColWidth(c) = LastLenght
        End If

      Next c


      ' When empty columns are being hidden the cell limit is ignored, because a column can only
      ' be judged empty after every row is read. Total grows by t per row: with t = 10 and the
      ' default 3000, measuring stops after 300 rows; a negative limit measures every row.
      If Not pHideEmptyCol Then
        Total = Total + t
        If Total >= MaxEvaluatedCell And MaxEvaluatedCell >= 0 Then Exit For
      End If

    Next r

    For c = 0 To t

      ' A column whose cells all measured 0 is hidden both by its mapping and by setting its style
      ' width to 0.
      If ColWidth(c) = 0 And pHideEmptyCol Then
        'Nasconde la colonna quando è vuota
        CType(dg.DataSource, DataTable).Columns(c).ColumnMapping = System.Data.MappingType.Hidden

        'Nasconde pure la larghezza
        dg.TableStyles(0).GridColumnStyles(c).Width = 0
      Else
        'NOTA: la larghezza dell'intestazione può ampliare i valori minimi delle colonne estendendosi sulla colonna successive, anche se è quella nascosta
        LastLenght = CInt(g.MeasureString(dg.TableStyles(0).GridColumnStyles(c).HeaderText.ToString(), dg.Font).Width + 20)
        ' The header width plus 20 pixels acts as a minimum, so short data never makes a column
        ' narrower than its title.
        If LastLenght > ColWidth(c) Then
          ColWidth(c) = LastLenght
        End If

        'Mi tiene conto anche della larghezza delle celle highlited
        If ColWidth(c) <= 344 Then
          ' Widths up to 344 get 4 pixels added; anything wider is capped at 350. For example, 120
          ' becomes 124 and 400 becomes 350.
          dg.TableStyles(0).GridColumnStyles(c).Width = ColWidth(c) + 4
        Else
          dg.TableStyles(0).GridColumnStyles(c).Width = 350
        End If

      End If
    Next c

    g.Dispose()


  End Sub

  ''' <summary>
  ''' Centers within the primary screen's working area, which leaves out the taskbar. For example,
  ''' an 800x600 control in a 1920x1040 area at (0,0) gives (560,220). A control larger than the
  ''' area gets a negative offset.
  ''' </summary>
  Public Shared Function getControlPositionOnCenterScreen(ByVal control As Control) As Point

    Dim dimension As Rectangle
    Dim x As Integer
    Dim y As Integer

    dimension = Screen.PrimaryScreen.WorkingArea

    ' "/" divides as floating point, and assigning to Integer rounds half to even, so an odd
    ' difference such as 5 / 2 = 2.5 becomes 2.
    x = ((dimension.Width - control.Width) / 2)
    y = ((dimension.Height - control.Height) / 2)

    Return New Point(dimension.X + x, dimension.Y + y)

  End Function

  '*********************************************************************************************
  'AdjustComboBoxWidth: Dropdown automatico di width
  '*********************************************************************************************
  Public Shared Sub AdjustComboBoxWidth(ByVal c As System.Windows.Forms.ComboBox)

    'Dropdown automatico di width
    Dim x As Integer
    ' maxwidth starts at 30 pixels, so the measured drop-down width is never below 30.
    Dim maxwidth As Single = 30 '30 very less width
    Dim VelocitaManuale = 0
    Dim VelocitaDownloadEasy = 1

    'Parametro da settare per attivare la feature: parametro che dice se modificare o no la larghezza della combobox

    Dim VelocitaDownload = 0

    ' Adds room for the vertical scroll bar only when the list holds more items than the drop-down
    ' shows at once.
    Dim vScrollBarSize As Integer = If(c.Items.Count > c.MaxDropDownItems, SystemInformation.VerticalScrollBarWidth, 0)

    Dim l1 As New Windows.Forms.Label
    l1.AutoSize = True

    ' VelocitaDownload is 0, the same value as VelocitaManuale, so the measuring branch always
    ' runs.
    If VelocitaDownload = VelocitaManuale Then

      For x = 0 To c.Items.Count - 1

        'From: http://support.microsoft.com/kb/816573/it
        l1.Font = c.Font
        ' Each item's display text is read without changing the current selection.
        l1.Text = c.GetItemText(c.Items(x))

        Dim g As Graphics = Nothing
        ' A Graphics object is created and disposed for each item. The temporary auto-size label
        ' only supplies the font for measuring.
        g = l1.CreateGraphics()

        If maxwidth < g.MeasureString(l1.Text, l1.Font).Width + vScrollBarSize Then
          maxwidth = g.MeasureString(l1.Text, l1.Font).Width + vScrollBarSize
        End If
        g.Dispose()
      Next

      Dim nMaxWidth As Integer = Convert.ToInt32(maxwidth)
      ' The drop-down starts at the combo's own width and only grows, so it is never narrower than
      ' the control.
      c.DropDownWidth = c.Width
      If c.DropDownWidth < nMaxWidth Then
        c.DropDownWidth = nMaxWidth
      End If

    End If
    l1.Dispose()


  End Sub

  '*********************************************************************************************
  'GetPureDate: ritorna la data senza nessuna ora, dall'oggetto data in input
  '*********************************************************************************************
  Public Shared Function GetPureDate(ByVal pDate As DateTime) As DateTime

    ' Keeps year, month and day at midnight. The new value has Kind Unspecified whatever the
    ' input's Kind was.
    Return New DateTime(pDate.Year, pDate.Month, pDate.Day)

  End Function

  '*********************************************************************************************
  'TruncateLongString: crop a string if larger than  pMaxStringLenght
  '*********************************************************************************************
  Public Shared Function TruncateLongString(ByVal pInputString As String, ByVal pMaxStringLength As Integer, Optional ByVal pCharAddedInPlaceOfCut As String = "...") As String

    ' Turns Nothing into an empty string, so a Nothing input returns "".
    pInputString = Utils.NullToString(pInputString, "")
    If pInputString.Length <= pMaxStringLength Then
      Return pInputString
    Else
      ' The result is exactly pMaxStringLength long. For example, ("abcdefghij", 6) gives
      ' "abc...". pMaxStringLength must be at least the suffix length, or Substring gets a
      ' negative length and throws.
      Return pInputString.Substring(0, pMaxStringLength - pCharAddedInPlaceOfCut.Length) & pCharAddedInPlaceOfCut
    End If

  End Function

  '20160527
  ' ''*********************************************************************************************
  ' ''Verifica se esiste un processo di dato nome appartenente all'utente specificato
  ' ''*********************************************************************************************
  Public Shared Function ExistProcess(ByVal pProcessName As String, ByVal pDomainName As String, ByVal pUserName As String) As Boolean

    ' Create query string.
    Dim query_string As String _
        = "Select * from Win32_Process " _
        & "Where Name = """ & Replace(Replace(pProcessName, "\", "\\"), """", "\""") & """"
    ' Backslashes and double quotes in the name are escaped so they stay inside the quoted WQL
    ' string literal.
    Dim q As New ManagementObjectSearcher(query_string)

    Dim process_members As ManagementObjectCollection = q.Get
    For Each process As ManagementObject In process_members
      Dim userparam() As String = {String.Empty, String.Empty}

      'If we do not have admin privilege, then we get an 
      'invocation target exception
      If Convert.ToInt32(process.InvokeMethod("GetOwner", userparam)) = 0 Then
        ' GetOwner fills the argument array: index 0 receives the user and index 1 the domain. A
        ' return value of 0 means the lookup succeeded; processes whose owner cannot be read are
        ' skipped.
        Dim domain As String = userparam(1)
        Dim user As String = userparam(0)

        ' Domain and user are both compared after trimming and uppercasing, so differences in case
        ' or surrounding spaces do not matter.
        If domain.ToUpper.Trim = pDomainName.ToUpper.Trim AndAlso user.ToUpper.Trim = pUserName.ToUpper.Trim Then Return True
      End If
    Next
    Return False

  End Function


  '20160527
  ' ''*********************************************************************************************
  ' ''Ritorna l'owner del primo processo di dato nome
  ' ''*********************************************************************************************
  Public Shared Function GetProcessOwner(ByVal pProcessName As String) As String

    ' Create query string.
    Dim query_string As String _
        = "Select * from Win32_Process " _
        & "Where Name = """ & Replace(Replace(pProcessName, "\", "\\"), """", "\""") & """"
    Dim q As New ManagementObjectSearcher(query_string)

    Dim process_members As ManagementObjectCollection = q.Get
    For Each process As ManagementObject In process_members
      Dim userparam() As String = {String.Empty, String.Empty}

      'If we do not have admin privilege, then we get an 
      'invocation target exception
      If Convert.ToInt32(process.InvokeMethod("GetOwner", userparam)) = 0 Then
        Dim domain As String = userparam(1)
        Dim user As String = userparam(0)

        Return domain & "\" & user
      End If
    Next
    Return ""

  End Function


  '********************************************************************
  'ExistProcess(pProcessId): Controllo se il processo di dato id appartiene all'utente specificato
  '********************************************************************
  Public Shared Function ExistProcess(ByVal pProcessId As Integer, ByVal pDomainName As String, ByVal pUserName As String) As Boolean

    ' Create query string.
    Dim query_string As String _
        = "Select * from Win32_Process " _
        & "Where ProcessID = " & pProcessId
    ' The id is an Integer, so it goes into the query without escaping; at most one process can
    ' match.
    Dim q As New ManagementObjectSearcher(query_string)

    Dim process_members As ManagementObjectCollection = q.Get
    For Each process As ManagementObject In process_members
      Dim userparam() As String = {String.Empty, String.Empty}

      'If we do not have admin privilege, then we get an 
      'invocation target exception
      If Convert.ToInt32(process.InvokeMethod("GetOwner", userparam)) = 0 Then
        Dim domain As String = userparam(1)
        Dim user As String = userparam(0)

        If domain.ToUpper.Trim = pDomainName.ToUpper.Trim AndAlso user.ToUpper.Trim = pUserName.ToUpper.Trim Then Return True
      End If
    Next
    Return False

  End Function


  '********************************************************************
  'GetProcessOwner(pProcessId)
  '********************************************************************
  ' Ritorna l'owner del processo di dato pProcessId
  '********************************************************************
  Public Shared Function GetProcessOwner(ByVal pProcessId As Integer) As String

    ' Create query string.
    Dim query_string As String _
        = "Select * From Win32_Process " _
        & "Where ProcessID = " & pProcessId
    ' Same lookup as the by-name overload, but by process id; an unknown id or a failed owner
    ' lookup gives an empty string.
    Dim q As New ManagementObjectSearcher(query_string)

    Dim process_members As ManagementObjectCollection = q.Get
    For Each process As ManagementObject In process_members
      Dim userparam() As String = {String.Empty, String.Empty}

      'If we do not have admin privilege, then we get an 
      'invocation target exception
      If Convert.ToInt32(process.InvokeMethod("GetOwner", userparam)) = 0 Then
        Dim domain As String = userparam(1)
        Dim user As String = userparam(0)

        Return domain & "\" & user
      End If
    Next
    Return ""

  End Function


  '20160831
  Public Shared Function GetCurrentProcessOwner() As String
    ' Looks up the running process by its own id through the by-id GetProcessOwner.
    Return GetProcessOwner(Process.GetCurrentProcess.Id)
  End Function

  '20170504
  Public Shared Function GetWindowsVersion() As String
    Try

      Dim wmiCaption As String = ""
      Dim wmiVers As String = ""

      ' Only Name, Version, OSArchitecture and BuildNumber are read from the result below.
      Dim wmiQuery As String = "Select Name, Version, ServicePackMajorVersion, ServicePackMinorVersion, BuildNumber, OSArchitecture, OperatingSystemSKU  from Win32_OperatingSystem"

      Dim searchProcedure As New ManagementObjectSearcher(wmiQuery)

      For Each item As ManagementObject In searchProcedure.Get
        ' The caption is overwritten and the version text appended for each instance returned, so
        ' the result reflects every row although a single instance is normal.
        wmiCaption = item("Name").ToString()
        wmiVers = wmiVers & "v" & item("Version").ToString()
        wmiVers = wmiVers & " x" & item("OSArchitecture").ToString().Replace("bit", "").Trim()
        wmiVers = wmiVers & " build " & item("BuildNumber").ToString()
      Next item

      If wmiCaption.Contains("|") = True Then
        ' The Name property holds extra fields after a "|" separator; only the text before the
        ' first "|" is kept.
        wmiCaption = wmiCaption.Substring(0, wmiCaption.IndexOf("|", 0))
      End If

      Return (wmiCaption & " - " & wmiVers)

    Catch ex As Exception
      ReallyCommonCommand.Log(ex, False, "", True, False)
      Return "<Errore>"
    End Try
  End Function

  '20170504
  Public Shared Function GetDotNetInfo() As String

    ' See https://msdn.microsoft.com/en-us/library/hh925568(v=vs.110).aspx

    Try
      ' Reads the 32-bit registry view of the local machine. A missing key gives Nothing, which
      ' the check below handles; Using disposes the key when one is opened.
      Using ndpKey As Microsoft.Win32.RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\")
        If ndpKey IsNot Nothing AndAlso ndpKey.GetValue("Release") IsNot Nothing Then
          ' The numeric Release value is mapped to a version label by CheckFor45PlusVersion.
          Return (".Net " & CheckFor45PlusVersion(CInt(ndpKey.GetValue("Release"))))
        Else
          Return (".Net 4.5 or later is not detected.")
        End If
      End Using
    Catch ex As Exception
      ReallyCommonCommand.Log(ex, False, "", True, False)
      Return "<Errore>"
    End Try
  End Function

  ' Checking the version using >= enables forward compatibility.
  Public Shared Function CheckFor45PlusVersion(releaseKey As Integer) As String

    ' Thresholds are tested from the highest down and the first match wins. For example, 461814
    ' fails the first test, passes 461808 and returns "4.7.2". Values below the last threshold
    ' fall through to the final message.
    If releaseKey >= 528040 Then
      Return "4.8 or later"
    ElseIf releaseKey >= 461808 Then
      Return "4.7.2"
    ElseIf releaseKey >= 461308 Then
      Return "4.7.1"
    ElseIf releaseKey >= 460798 Then
      Return "4.7"
    ElseIf releaseKey >= 394802 Then
      Return "4.6.2"
    ElseIf releaseKey >= 394254 Then
      Return "4.6.1"
    ElseIf releaseKey >= 393295 Then
      Return "4.6"
    ElseIf releaseKey >= 379893 Then
      Return "4.5.2"
    ElseIf releaseKey >= 378675 Then
      Return "4.5.1"
    ElseIf releaseKey >= 378389 Then
      Return "4.5"
    End If

    ' This code should never execute. A non-null release key should mean that 4.5 or later is installed.
    Return "No 4.5 or later version detected"
  End Function

  '20170517
  Public Shared Function GetFpcVersion(pMainAssembly As System.Reflection.Assembly) As String
    Try
      Dim myVer As System.Diagnostics.FileVersionInfo
      myVer = System.Diagnostics.FileVersionInfo.GetVersionInfo(pMainAssembly.Location)
      Return (myVer.FileVersion)
    Catch ex As Exception
      ReallyCommonCommand.Log(ex, False, "", True, False)
      Return "0.0.0.0"
    End Try
  End Function

  '20170517
  Public Shared Function GetComputerNameHash() As String
    Try
      Dim defaultString As String = System.Environment.MachineName.Trim
      Dim md5Instance As MD5 = MD5.Create
      Dim stringOutput As StringBuilder = New StringBuilder()
      Dim md5Hash() As Byte
      ' The trimmed machine name is hashed as UTF-8 with MD5, so the same name always yields the
      ' same value.
      md5Hash = md5Instance.ComputeHash(Encoding.UTF8.GetBytes(defaultString))
      For Each element In md5Hash
        ' "X2" writes each byte as two uppercase hex digits, so the 16-byte hash becomes a
        ' 32-character string.
        stringOutput.Append(element.ToString("X2"))
      Next
      Return stringOutput.ToString
    Catch ex As Exception
      ReallyCommonCommand.Log(ex, False, "", True, False)
      Return "##########"
    End Try
  End Function

  ''' <summary>
  ''' Short overload that always produces a random string of letters and digits, not a pronounceable
  ''' one.
  ''' </summary>
  Public Shared Function GenerateRandomString(ByVal pLength As Byte, ByVal pDontUse_0OIL_Chars As Boolean) As String
    Return GenerateRandomString(pLength, pDontUse_0OIL_Chars, False)
  End Function

  Public Shared Function GenerateRandomString(ByVal pLength As Byte, ByVal pDontUse_0OIL_Chars As Boolean, ByVal pGenerateStringaPronunciabile As Boolean) As String

    ' Static keeps a single Random alive across calls and across both overloads, so calls made
    ' close together do not get the same seed.
    Static rnd As New Random

    If pGenerateStringaPronunciabile Then
      Dim sb As New StringBuilder
      Dim AddVowelChars As Func(Of String) = _
        Function() As String
          ' Next's upper bound is exclusive: with the flag set only 1 to 3 are drawn, giving a, e
          ' or u; without it 1 to 5, which adds o and i.
          Select Case rnd.Next(1, If(pDontUse_0OIL_Chars, 4, 6))
            Case 1
              Return "a"
            Case 2
              Return "e"
            Case 3
              Return "u"
            Case 4
              Return "o"
            Case 5
              Return "i"
          End Select
          Return "X"
        End Function

      Dim AddConsonantChars As Func(Of String) = _
        Function() As String
          Dim retVal As String
          ' With the flag set only 1 to 14 are drawn, so "l" is left out; without it 1 to 15 are
          ' possible.
          Select Case rnd.Next(1, If(pDontUse_0OIL_Chars, 15, 16))
            Case 1
              retVal = "q"
            Case 2
              retVal = "r"
            Case 3
              retVal = "t"
            Case 4
              retVal = "p"
            Case 5
              retVal = "s"
            Case 6
              retVal = "d"
            Case 7
              retVal = "f"
            Case 8
              retVal = "g"
            Case 9
              retVal = "z"
            Case 10
              retVal = "c"
            Case 11
              retVal = "v"
            Case 12
              retVal = "b"
            Case 13
              retVal = "n"
            Case 14
              retVal = "m"
            Case 15
              retVal = "l"
            Case Else
              retVal = "X"
          End Select
          Return retVal
        End Function

      Dim IsVowel As Func(Of String, Boolean) = _
        Function(ByVal pChar As String) As Boolean
          pChar = pChar.ToLower
          Return pChar = "a" OrElse pChar = "e" OrElse pChar = "i" OrElse pChar = "o" OrElse pChar = "u"
        End Function

      ' The first character is a vowel or a consonant with equal chance.
      If rnd.Next(2) = 0 Then sb.Append(AddVowelChars()) Else sb.Append(AddConsonantChars())

      ' pLength is a Byte, so it must be at least 1; after this decrement it holds the number of
      ' characters still to add.
      pLength -= 1s
      If pLength >= 2 Then
        ' Adds one character per step: a consonant after a vowel, a vowel after two consonants or
        ' after a single leading consonant, and after vowel-consonant a vowel 91 times in 100
        ' (Next(0, 100) returns 0 to 99, and 0 to 90 counts).
        For i = pLength To 1 Step -1
          If IsVowel(sb.Chars(sb.Length - 1)) Then
            sb.Append(AddConsonantChars())
          ElseIf (sb.Length - 2 >= 0) Then
            If IsVowel(sb.Chars(sb.Length - 2)) Then
              ' rnd.Next(0, 100) returns 0 to 99, so the test passes for 91 of the 100 values.
              If rnd.Next(0, 100) <= 90 Then
                sb.Append(AddVowelChars())
              Else
                sb.Append(AddConsonantChars())
              End If
            Else
              sb.Append(AddVowelChars())
            End If
          Else
            sb.Append(AddVowelChars())
          End If
        Next
      ElseIf pLength = 1 Then
        sb.Append(AddConsonantChars())
      End If

      Return sb.ToString()

    Else

      Dim cryptoRnd As New System.Security.Cryptography.RNGCryptoServiceProvider
      ' pLength bytes from the cryptographic generator decide each character in turn.
      Dim B(pLength - 1) As Byte
      Dim C(pLength - 1) As Char
      cryptoRnd.GetBytes(B)

      For I As Integer = 0 To pLength - 1
        Dim iValue As Integer
        ' Bytes 129 to 255 become uppercase letters, for example 200 Mod 26 = 18 gives 65 + 18 =
        ' "S". Bytes 0 to 128 become digits, for example 57 Mod 10 = 7 gives "7".
        If B(I) > 128 Then
          iValue = 65 + (B(I) Mod 26) 'lettere
        Else
          iValue = 48 + (B(I) Mod 10) 'numeri 0-9
        End If
        C(I) = Chr(iValue)
        ' The swaps below move characters only to other letters, so the length and the
        ' letters-and-digits range stay the same.
        If pDontUse_0OIL_Chars Then
          ' Replacements: "0" becomes "A", "O" becomes "P", "I" becomes "H", "J" becomes "K", "L" becomes "M".
          Select Case C(I)
            Case "0"
              C(I) = "A"
            Case "O"
              C(I) = "P"
            Case "I"
              C(I) = "H"
            Case "J"
              C(I) = "K"
            Case "L"
              C(I) = "M"
          End Select
        End If
      Next

      Return New String(C)
    End If

  End Function

  '20180522
  Public Shared Function ToTitleCase(ByVal pString As String) As String

    'Actually the .ToLower is a problem only for string that predominately in UPPERCASE characters
    Return New Globalization.CultureInfo("it-IT", False).TextInfo.ToTitleCase(pString)


  End Function

  '20181101
  Public Shared Function CreateDictionary(Of Tkey, Tvalue)(ByVal pStubTypeKey As Tkey, ByVal pStubTypeValue As Tvalue) As Dictionary(Of Tkey, Tvalue)
    'Creazione di un oggetto strong type di tipo dictionary
    'Da: https://stackoverflow.com/questions/986448/how-to-create-dictionary-of-type-object-in-vb-net

    Dim retVal As New Dictionary(Of Tkey, Tvalue)

    ' The two stub arguments only let the compiler infer Tkey and Tvalue; their values are ignored
    ' and the dictionary comes back empty. For example, CreateDictionary("k", 0) returns an empty
    ' Dictionary(Of String, Integer).
    Return retVal

  End Function


End Class

''' <summary>Utils sotto gli altri nomi con cui lo chiamano i file (membri condivisi ed enum ereditati).</summary>
Public Class ISIVarie
  Inherits Utils
End Class

''' <summary>
''' Another empty subclass, so the shared members and enums of Utils can also be reached under this
''' name.
''' </summary>
Public Class VELVOVOVarie
  Inherits Utils
End Class
