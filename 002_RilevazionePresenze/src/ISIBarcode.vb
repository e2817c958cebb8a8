' Classifies a scanned barcode string by its trimmed length and characters, splits it into numeric
' identifiers, a card code or a fiscal code, and keeps the result in a per-instance BarcodeFields
' record that callers read through LastReadedFields after calling riconosciFormato. Each call on a
' non-Nothing string resets that record, so it reflects only the latest input. Identifiers that
' don't belong to the recognised format are marked with -1 or "-1". The sixteen-character format
' is accepted only when a database option is enabled, and ReadTesserinoSanitario caches that
' option in shared fields. Rejections and exceptions are logged with a dump of the record and
' reported as False.
Option Strict Off
Option Explicit On 
Imports IXVEBEX.ISIConstants

Public Class ISIBarcode

    ''' <summary>
    ''' BarcodeUnknow is set by the constructor and by each rejection branch of riconosciFormato.
    ''' </summary>
    Public Enum enTipoBarcode
        BarcodeApplicativo
        BarcodePortale
        BarcodeXML
        BarcodeEAN13
        BarcodeTesserinoSanitario
        BarcodeUnknow
    End Enum

    ''' <summary>
    ''' This is a value type, so LastReadedFields hands out a copy, and changing the returned fields
    ''' doesn't touch the parser's state.
    ''' </summary>
    Public Structure BarcodeFields
        Public IDEdizione As Integer
        Public IDPersona As Integer
        Public PortaleIDIscrizione As Integer
        Public NumPrenotazioneXML As Integer
        Public CodiceTessera As String
        Public CodiceFiscale As String        'Usato nel caso il barcode letto è quello del tesserino sanitario. In quel caso il codice fiscale letto “E’ quel dato” (e non da usare come chiave di ricerca).
        Public CodiceFiscaleLettoDaTesserinoSanitario As Boolean 'Imposta a true in caso il codice fiscale sia stato letto da tesserino sanitario e non da altro formato (per evitare che questo dato possa essere usato (erroneamente) nella determinazione della persona che ha generato la timbratura)
        ''' <summary>
        ''' Holds the trimmed input and is stored before classification, so the logged dump shows it
        ''' even when the format is rejected.
        ''' </summary>
        Public RawBarcodeData As String
        Public BarcodeType As enTipoBarcode
        ''' <summary>
        ''' Builds the multi-line dump passed as the detail text of every log call in
        ''' riconosciFormato; BarcodeType is not among the printed fields.
        ''' </summary>
        Public Overrides Function ToString() As String
            '
            ' Serve come debug per mostrare il dump
            '
            Dim oStringBuilder As New System.Text.StringBuilder("")

            Try
                oStringBuilder.Append("- BarcodeFields -" & vbCrLf)
                oStringBuilder.Append("BarcodeFields: IDEdizione = " & IDEdizione & vbCrLf)
                oStringBuilder.Append("BarcodeFields: IDPersona = " & IDPersona & vbCrLf)
                oStringBuilder.Append("BarcodeFields: PortaleIDIscrizione = " & PortaleIDIscrizione & vbCrLf)
                oStringBuilder.Append("BarcodeFields: NumPrenotazioneXML = " & NumPrenotazioneXML & vbCrLf)
                oStringBuilder.Append("BarcodeFields: CodiceTessera = " & CodiceTessera & vbCrLf)
                oStringBuilder.Append("BarcodeFields: CodiceFiscale = " & CodiceFiscale & vbCrLf)
                oStringBuilder.Append("BarcodeFields: CodiceFiscaleLettoDaTesserinoSanitario = " & CodiceFiscaleLettoDaTesserinoSanitario & vbCrLf)
                oStringBuilder.Append("BarcodeFields: RawBarcodeData = " & RawBarcodeData & vbCrLf)

                ToString = oStringBuilder.ToString
            Catch ex As Exception
                ' If an append fails, the text gathered up to that point is still returned,
                ' prefixed with an error marker.
                ToString = "BarcodeFields: Errore Nel ToString: " & oStringBuilder.ToString
            End Try
        End Function
    End Structure

    ''' <summary>
    ''' The format is chosen by these lengths alone: 6+8=14 digits for the application format, 10
    ''' for the portal, 6+6=12 for XML, 16 for the health card, plus the literal 13 for EAN-13.
    ''' Since the five totals differ, no two Case branches can match the same input.
    ''' </summary>
    Dim LunghezzaIDEdizione As Integer = 6
    Dim LunghezzaIDPersona As Integer = 8
    Dim LunghezzaBarcodePortale As Integer = 10
    Dim LunghezzaNumPrenotazioneXML As Integer = 6
    Dim LunghezzaBarcodeTesserinoSanitario As Integer = 16

    ''' <summary>
    ''' Overwritten by each riconosciFormato call and readable only through LastReadedFields.
    ''' </summary>
    Dim m_LastReadedFields As BarcodeFields

    Public ReadOnly Property LastReadedFields() As BarcodeFields
        Get
            LastReadedFields = m_LastReadedFields
        End Get
    End Property

    Public Sub New()
        'Imposto un codice non valido
        m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
    End Sub

    ''' <summary>
    ''' Returns True and fills m_LastReadedFields only when the trimmed length matches a known
    ''' format and the content passes its check. For example, "00012300004567" (14 digits) gives
    ''' IDEdizione 123 and IDPersona 4567, with the other identifiers set to -1.
    ''' </summary>
    Public Function riconosciFormato(ByVal Barcode As String) As Boolean
        '
        ' Funzione per riconoscere formato barcode.
        '
        Try
            ' A Nothing argument fails here, before the reset below, so the catch logs it and
            ' LastReadedFields still holds the previous read.
            Barcode = Barcode.Trim

            'Resetto la struttura che conterrà i dati riconosciuti
            m_LastReadedFields = New BarcodeFields
            m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
            m_LastReadedFields.RawBarcodeData = Barcode

            'Riconosco il TipoBarcode dalla lunghezza e valorizzo la struttura con l'informazione necessaria.
            Select Case Barcode.Length
                Case LunghezzaIDEdizione + LunghezzaIDPersona
                    ' The digits-only match keeps CInt from failing on letters and ensures both
                    ' substrings fall inside the string; an eight-digit IDPersona is at most
                    ' 99999999, well within Integer.
                    If System.Text.RegularExpressions.Regex.IsMatch(Barcode.Trim, "^\d{" & CStr(LunghezzaIDEdizione + LunghezzaIDPersona) & "}$") Then
                        m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeApplicativo
                        m_LastReadedFields.IDEdizione = CInt(Barcode.Substring(0, LunghezzaIDEdizione))
                        m_LastReadedFields.IDPersona = CInt(Barcode.Substring(LunghezzaIDEdizione))

                        m_LastReadedFields.NumPrenotazioneXML = -1
                        m_LastReadedFields.PortaleIDIscrizione = -1
                        m_LastReadedFields.CodiceTessera = "-1"
                        Return True
                    End If
                    m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
                    IXVEBEX.ErrorLog.Log("Errore riconosciFormato Barcode Applicativo", Nothing, False, m_LastReadedFields.ToString, False, False, False)
                    Return False

                ' Ten digits can exceed Integer.MaxValue (2147483647): "3000000000" makes CInt
                ' throw, and the method returns False through the exception log instead of the
                ' portal rejection log.
                Case LunghezzaBarcodePortale
                    If System.Text.RegularExpressions.Regex.IsMatch(Barcode.Trim, "^\d{" & CStr(LunghezzaBarcodePortale) & "}$") Then
                        m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodePortale
                        m_LastReadedFields.PortaleIDIscrizione = CInt(Barcode.Trim)

                        m_LastReadedFields.IDEdizione = -1
                        m_LastReadedFields.IDPersona = -1
                        m_LastReadedFields.NumPrenotazioneXML = -1
                        m_LastReadedFields.CodiceTessera = "-1"
                        Return True
                    End If
                    m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
                    IXVEBEX.ErrorLog.Log("Errore riconosciFormato Barcode Portale ISI", Nothing, False, m_LastReadedFields.ToString, False, False, False)
                    Return False

                ' Uses the same split as the application format but with a six-digit tail:
                ' "000123000045" gives IDEdizione 123 and NumPrenotazioneXML 45.
                Case LunghezzaIDEdizione + LunghezzaNumPrenotazioneXML
                    If System.Text.RegularExpressions.Regex.IsMatch(Barcode.Trim, "^\d{" & CStr(LunghezzaIDEdizione + LunghezzaNumPrenotazioneXML) & "}$") Then
                        m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeXML
                        m_LastReadedFields.IDEdizione = CInt(Barcode.Substring(0, LunghezzaIDEdizione))
                        m_LastReadedFields.NumPrenotazioneXML = CInt(Barcode.Substring(LunghezzaIDEdizione))

                        m_LastReadedFields.IDPersona = -1
                        m_LastReadedFields.PortaleIDIscrizione = -1
                        m_LastReadedFields.CodiceTessera = "-1"
                        Return True
                    End If
                    m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
                    IXVEBEX.ErrorLog.Log("Errore riconosciFormato Barcode XML", Nothing, False, m_LastReadedFields.ToString, False, False, False)
                    Return False

                Case 13 'Barcode ADC-TV
                    If System.Text.RegularExpressions.Regex.IsMatch(Barcode.Trim, "^\d{13}$") Then
                        m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeEAN13
                        ' Keeps zero-based characters 6 to 11 as text, skipping the first six
                        ' digits and the last one, so leading zeros survive: "1234567890128" gives
                        ' "789012".
                        m_LastReadedFields.CodiceTessera = Barcode.Trim.Substring(6, 6)

                        m_LastReadedFields.IDEdizione = -1
                        m_LastReadedFields.IDPersona = -1
                        m_LastReadedFields.NumPrenotazioneXML = -1
                        m_LastReadedFields.PortaleIDIscrizione = -1
                        Return True
                    End If
                    m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
                    IXVEBEX.ErrorLog.Log("Errore riconosciFormato Barcode ADC-TV", Nothing, False, m_LastReadedFields.ToString, False, False, False)
                    Return False

                ' With the option off, a 16-character input falls through to the generic failure
                ' below without any content check.
                Case LunghezzaBarcodeTesserinoSanitario 'Barcode tesserino sanitario
                    If ReadTesserinoSanitario() Then
                        ' Upper-casing normalises the stored fiscal code, but the validator below
                        ' still receives the trimmed text in its original case.
                        Dim tmpCodiceFiscale As String = Barcode.Trim.ToUpper
                        ' The cheap checks run first and AndAlso stops at the first failure: all
                        ' 16 characters must be letters or digits, and at least 9 must be letters,
                        ' before ValidaCodiceFiscale is consulted.
                        If tmpCodiceFiscale.Length = LunghezzaBarcodeTesserinoSanitario AndAlso _
                            IXVEBEX.Utils.StringFilter(tmpCodiceFiscale, IXVEBEX.Utils.FilterType.DistilLetterAndDigit, "").Length = LunghezzaBarcodeTesserinoSanitario AndAlso _
                            IXVEBEX.Utils.StringFilter(tmpCodiceFiscale, IXVEBEX.Utils.FilterType.MantieniLettere, "").Length >= 9 AndAlso _
                            IXVEBEX.CodiceFiscale.ValidaCodiceFiscale(Barcode.Trim, False) Then

                            m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeTesserinoSanitario
                            m_LastReadedFields.CodiceFiscale = tmpCodiceFiscale
                            m_LastReadedFields.CodiceFiscaleLettoDaTesserinoSanitario = True

                            ' Unlike the other formats, CodiceTessera is set to an empty string
                            ' here rather than "-1".
                            m_LastReadedFields.CodiceTessera = ""
                            m_LastReadedFields.IDEdizione = -1
                            m_LastReadedFields.IDPersona = -1
                            m_LastReadedFields.NumPrenotazioneXML = -1
                            m_LastReadedFields.PortaleIDIscrizione = -1
                            Return True
                        End If
                        ' Reached when the option is on but the text fails one of the checks
                        ' above.
                        m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
                        IXVEBEX.ErrorLog.Log("Errore riconosciFormato Barcode", Nothing, False, m_LastReadedFields.ToString, False, False, False)
                        Return False
                    End If
                    ' With the option off, CodiceTessera is left Nothing from the reset, and the
                    ' failure is logged under the generic message.
                    m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
                    m_LastReadedFields.PortaleIDIscrizione = -1
                    m_LastReadedFields.IDEdizione = -1
                    m_LastReadedFields.IDPersona = -1
                    m_LastReadedFields.NumPrenotazioneXML = -1
                    IXVEBEX.ErrorLog.Log("Errore riconosciFormato Barcode generico", Nothing, False, m_LastReadedFields.ToString, False, False, False)
                    Return False

                ' Covers every other length, including an empty or blank string, which trims to
                ' length 0.
                Case Else
                    m_LastReadedFields.BarcodeType = enTipoBarcode.BarcodeUnknow
                    m_LastReadedFields.PortaleIDIscrizione = -1
                    m_LastReadedFields.IDEdizione = -1
                    m_LastReadedFields.IDPersona = -1
                    m_LastReadedFields.NumPrenotazioneXML = -1
                    IXVEBEX.ErrorLog.Log("Errore riconosciFormato Barcode generico", Nothing, False, m_LastReadedFields.ToString, False, False, False)
                    Return False
            End Select

        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Eccezione in riconosciFormato Barcode", ex, False, m_LastReadedFields.ToString, True, False, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' These fields are shared by every ISIBarcode instance, so the option is looked up
    ''' successfully at most once per process unless a caller passes pResetCache.
    ''' </summary>
    Private Shared mReadTesserinoSanitarioFirstRun As Boolean = True
    Private Shared mReadTesserinoSanitarioCache As Boolean = False
    ''' <summary>
    ''' Returns the cached flag, and the option lookup defaults to "False". An exception from the
    ''' lookup, or from CBool on a non-boolean value, is not caught here; inside riconosciFormato it
    ''' ends in that method's catch.
    ''' </summary>
    Friend Shared Function ReadTesserinoSanitario(Optional pResetCache As Boolean = False) As Boolean
        'Controllo l'opzione per vedere se abilitare la lettura del barcode sabine. (Sono quello del tesserino sanitario)

        If mReadTesserinoSanitarioFirstRun = True Or pResetCache = True Then
            'Serve per Ottimizzare la lettura così non faccio SQL su Opzione ed uso la cache
            mReadTesserinoSanitarioCache = CBool(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "ReadTesserinoSanitario", "False", False))
            ' Cleared only after the lookup succeeds, so a failed read is retried on the next
            ' call.
            mReadTesserinoSanitarioFirstRun = False
        End If
        Return mReadTesserinoSanitarioCache

    End Function

End Class
