Option Strict Off
Option Explicit On

''' <summary>
''' Recognises a badge in the tracks a reader hands over and keeps its fields in LastReadedFields.
''' The tracks are keyed as the readers build them: 1 to 3 for a magnetic stripe (SerialPortReader,
''' with the sentinels %, ;, + and ? already taken off), 0 for the data block of a Mifare 1k card
''' (SerialPortReaderMifare1k). The formats known:
''' - magnetic badge: track 1 is the fiscal code followed by SURNAME, two spaces and NAME
'''   ("RSSMRA80A01H501UROSSI  MARIO"); a track 2, if any, holds the badge number.
''' - health card (tessera sanitaria), only when the option ReadTesserinoSanitario is on: track 1 as
'''   above, track 2 the card number, which starts with 80380 (the Italian health service's issuer).
''' - Mifare 1k card, only when the option BadgeContactlessMifare is on: the block holds the fiscal code.
''' The fiscal code must pass CodiceFiscale.ValidaCodiceFiscale. Track 1 needs a name after the code, so
''' a bare 16-character line (the health card's barcode) is left to ISIBarcode.
''' </summary>
Public Class ISIBadge

    Public Structure BadgeFields
        Public CodiceFiscale As String
        Public Cognome As String
        Public Nome As String
        Public CodiceFiscaleLettoDaTesserinoSanitario As Boolean 'True quando il codice fiscale viene dal tesserino sanitario
        Public Overrides Function ToString() As String
            ' Serve come debug per mostrare il dump
            Return "- BadgeFields -" & vbCrLf & _
                   "BadgeFields: CodiceFiscale = " & CodiceFiscale & vbCrLf & _
                   "BadgeFields: Cognome = " & Cognome & vbCrLf & _
                   "BadgeFields: Nome = " & Nome & vbCrLf & _
                   "BadgeFields: CodiceFiscaleLettoDaTesserinoSanitario = " & CodiceFiscaleLettoDaTesserinoSanitario & vbCrLf
        End Function
    End Structure

    Dim LunghezzaCodiceFiscale As Integer = 16
    Dim PrefissoNumeroTesserinoSanitario As String = "80380"

    Dim m_LastReadedFields As BadgeFields

    ''' <summary>
    ''' A copy of the fields of the last riconosciFormato call; a refused read leaves them blank.
    ''' </summary>
    Public ReadOnly Property LastReadedFields() As BadgeFields
        Get
            LastReadedFields = m_LastReadedFields
        End Get
    End Property

    ''' <summary>
    ''' True when the tracks hold one of the formats above. Anything else, or an error, gives False.
    ''' </summary>
    Public Function riconosciFormato(ByVal tracce As Hashtable) As Boolean
        'Resetto la struttura che conterrà i dati riconosciuti
        m_LastReadedFields = New BadgeFields With {.CodiceFiscale = "", .Cognome = "", .Nome = ""}
        Try
            Dim CodiceFiscale As String
            If tracce.ContainsKey(0) Then
                ' Badge contactless Mifare 1k: il blocco letto è il codice fiscale
                CodiceFiscale = tracce(0).ToString.Trim.ToUpper
                If Not (CodiceFiscale.Length = LunghezzaCodiceFiscale AndAlso IXVEBEX.CodiceFiscale.ValidaCodiceFiscale(CodiceFiscale, False) AndAlso ReadMifare1k()) Then Return False
                m_LastReadedFields.CodiceFiscale = CodiceFiscale
                Return True
            End If

            If Not tracce.ContainsKey(1) Then Return False
            Dim Traccia1 As String = tracce(1).ToString.Trim.ToUpper
            If Traccia1.Length <= LunghezzaCodiceFiscale Then Return False
            CodiceFiscale = Traccia1.Substring(0, LunghezzaCodiceFiscale)
            Dim Nominativo As String = Traccia1.Substring(LunghezzaCodiceFiscale).Trim
            If Not Nominativo.Any(Function(c) Char.IsLetter(c)) OrElse Not IXVEBEX.CodiceFiscale.ValidaCodiceFiscale(CodiceFiscale, False) Then Return False

            ' Il numero del tesserino sanitario (traccia 2) distingue la tessera sanitaria dal badge
            Dim TesserinoSanitario As Boolean = tracce.ContainsKey(2) AndAlso tracce(2).ToString.Trim.StartsWith(PrefissoNumeroTesserinoSanitario)
            If TesserinoSanitario AndAlso Not ReadTesserinoSanitario() Then Return False

            ' "DE LUCA  ANNA MARIA": the surname ends at the first double space
            Dim Separatore As Integer = Nominativo.IndexOf("  ")
            m_LastReadedFields.CodiceFiscale = CodiceFiscale
            m_LastReadedFields.Cognome = If(Separatore < 0, Nominativo, Nominativo.Substring(0, Separatore))
            m_LastReadedFields.Nome = If(Separatore < 0, "", Nominativo.Substring(Separatore).Trim)
            m_LastReadedFields.CodiceFiscaleLettoDaTesserinoSanitario = TesserinoSanitario
            Return True
        Catch ex As Exception
            IXVEBEX.ErrorLog.Log("Eccezione in riconosciFormato Badge", ex, False, m_LastReadedFields.ToString, True, False, False)
            m_LastReadedFields = New BadgeFields With {.CodiceFiscale = "", .Cognome = "", .Nome = ""}
            Return False
        End Try
    End Function

    Private Shared mReadTesserinoSanitarioFirstRun As Boolean = True
    Private Shared mReadTesserinoSanitarioCache As Boolean = False
    ''' <summary>
    ''' The option is read from the database on the first call, or when pResetCache is True.
    ''' </summary>
    Public Shared Function ReadTesserinoSanitario(Optional pResetCache As Boolean = False) As Boolean
        If mReadTesserinoSanitarioFirstRun = True Or pResetCache = True Then
            mReadTesserinoSanitarioCache = CBool(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "ReadTesserinoSanitario", "False", False))
            mReadTesserinoSanitarioFirstRun = False
        End If
        Return mReadTesserinoSanitarioCache
    End Function

    Private Shared mReadMifare1kFirstRun As Boolean = True
    Private Shared mReadMifare1kCache As Boolean = False
    ''' <summary>
    ''' The BadgeContactlessMifare option, cached like ReadTesserinoSanitario.
    ''' </summary>
    Public Shared Function ReadMifare1k(Optional pResetCache As Boolean = False) As Boolean
        If mReadMifare1kFirstRun = True Or pResetCache = True Then
            mReadMifare1kCache = CBool(ISIADOLibs.ISIOpzioni.GetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "BadgeContactlessMifare", "False", False))
            mReadMifare1kFirstRun = False
        End If
        Return mReadMifare1kCache
    End Function

End Class
