Imports System.IO
Imports ISIADOLibs
Imports RilevazionePresenze

''' <summary>ISIBadge on the tracks the readers hand over, with the reader options in a local Z_Opzioni.</summary>
Public Class ISIBadgeTests
    Implements IDisposable

    Private Const CF As String = "RSSMRA80A01H501U"
    ''' <summary>
    ''' Each instance gets its own temporary database name, so the file the constructor creates and
    ''' Dispose deletes belongs to this test alone. The "N" format gives 32 hex digits with no
    ''' dashes.
    ''' </summary>
    Private ReadOnly dbFile As String = Path.Combine(Path.GetTempPath(), "badge-" & Guid.NewGuid.ToString("N") & ".mdb")
    Private ReadOnly badge As New ISIBadge

    Public Sub New()
        IXVEBEX.ErrorLog.ShowDialogs = False
        File.WriteAllBytes(dbFile, New Byte() {})
        ' The connection goes into the shared Principale field, and both option writes in Opzioni
        ' pass that same connection.
        Principale.PresenzeDbISIConn = New ISIConn(ISIConn.enConnectionType.OLEDb, ISIConn.enConnectionPolicy.EntireApplication,
                                                   "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbFile, ISIConn.enUpdatePolicy.immediate, 30)
        ' The options table is created by hand because the file starts empty, and Opzioni writes
        ' into Z_Opzioni before any test runs.
        IXVEBEX.SQLUtils.ExecSqlCommand("CREATE TABLE Z_Opzioni (Gruppo TEXT(50), Nome TEXT(50), Descrizione TEXT(255), Valore TEXT(255), ValoreMemo MEMO)", Principale.PresenzeDbISIConn.getConnection)
        ' Every test starts with both reader options off. The health-card and Mifare reads are
        ' refused until a test turns their option on.
        Opzioni(False, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The connection is closed first, so the file is no longer in use when it is deleted.
        Principale.PresenzeDbISIConn.CloseConnection()
        File.Delete(dbFile)
    End Sub

    ''' <summary>
    ''' Stores both flags, then calls the two ISIBadge option readers with True.
    ''' HealthCard_OnlyWithItsOption relies on this: the same read is refused before this call and
    ''' accepted after it.
    ''' </summary>
    Private Sub Opzioni(ByVal tesserinoSanitario As Boolean, ByVal mifare As Boolean)
        ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "ReadTesserinoSanitario", tesserinoSanitario.ToString, "", " ", False)
        ISIOpzioni.SetValoreOpzioni(Principale.PresenzeDbISIConn, "RilevazionePresenze", "BadgeContactlessMifare", mifare.ToString, "", " ", False)
        ISIBadge.ReadTesserinoSanitario(True)
        ISIBadge.ReadMifare1k(True)
    End Sub

    ''' <summary>
    ''' Builds a track-number-to-text table from alternating arguments: Tracce(1, "a", 2, "b") gives
    ''' {1: "a", 2: "b"}. An odd count fails on tracks(i + 1), and a repeated key fails in
    ''' Hashtable.Add.
    ''' </summary>
    Private Shared Function Tracce(ParamArray tracks As Object()) As Hashtable
        Dim h As New Hashtable
        For i As Integer = 0 To tracks.Length - 1 Step 2
            h.Add(tracks(i), tracks(i + 1))
        Next
        Return h
    End Function

    <Fact>
    Public Sub MagneticBadge_FiscalCodeSurnameAndName()
        ' Track 1 carries the code in lower case, then surname and name separated by two spaces.
        ' The code is expected in upper case, and the single spaces inside "DE LUCA" and "ANNA
        ' MARIA" are kept.
        Assert.True(badge.riconosciFormato(Tracce(1, "rssmra80a01h501uDE LUCA  ANNA MARIA", 2, "000123")))
        Dim f = badge.LastReadedFields
        Assert.Equal(CF, f.CodiceFiscale)
        Assert.Equal("DE LUCA", f.Cognome)
        Assert.Equal("ANNA MARIA", f.Nome)
        Assert.False(f.CodiceFiscaleLettoDaTesserinoSanitario)
    End Sub

    <Fact>
    Public Sub HealthCard_OnlyWithItsOption()
        Dim tessera = Tracce(1, CF & "ROSSI  MARIO", 2, "80380000000000012345")
        Assert.False(badge.riconosciFormato(tessera))
        ' A refused read leaves the code empty rather than keeping an earlier value.
        Assert.Equal("", badge.LastReadedFields.CodiceFiscale)

        Opzioni(True, False)
        Assert.True(badge.riconosciFormato(tessera))
        Assert.Equal(CF, badge.LastReadedFields.CodiceFiscale)
        Assert.Equal("ROSSI", badge.LastReadedFields.Cognome)
        Assert.True(badge.LastReadedFields.CodiceFiscaleLettoDaTesserinoSanitario)
    End Sub

    <Fact>
    Public Sub Mifare1kBlock_OnlyWithItsOption()
        ' Track 0 holding a bare code is the contactless block, which is refused while its option
        ' is off.
        Assert.False(badge.riconosciFormato(Tracce(0, CF)))

        Opzioni(False, True)
        Assert.True(badge.riconosciFormato(Tracce(0, CF)))
        Assert.Equal(CF, badge.LastReadedFields.CodiceFiscale)
        ' The block carries only the code, so the surname stays empty.
        Assert.Equal("", badge.LastReadedFields.Cognome)
        Assert.False(badge.riconosciFormato(Tracce(0, "RSSMRA80A01H501X")))   ' wrong check letter
    End Sub

    <Fact>
    Public Sub MalformedReads_AreRefusedAndLeaveNoFields()
        ' Both options are on, so every refusal below comes from the shape of the tracks and not
        ' from an option.
        Opzioni(True, True)
        Assert.True(badge.riconosciFormato(Tracce(1, CF & "ROSSI  MARIO")))
        Assert.False(badge.riconosciFormato(Tracce(1, CF)))                           ' the health card's barcode: left to ISIBarcode
        ' The refusal just above has cleared the code left by the accepted read.
        Assert.Equal("", badge.LastReadedFields.CodiceFiscale)
        Assert.False(badge.riconosciFormato(Tracce(1, CF & "12345")))                 ' no name
        Assert.False(badge.riconosciFormato(Tracce(1, "RSSMRA80A01H501XROSSI  MARIO")))  ' wrong check letter
        Assert.False(badge.riconosciFormato(Tracce(2, CF & "ROSSI  MARIO")))           ' no track 1
        ' An empty table and Nothing are both refused without an exception.
        Assert.False(badge.riconosciFormato(New Hashtable))
        Assert.False(badge.riconosciFormato(Nothing))
        Assert.Equal("", badge.LastReadedFields.Cognome)
    End Sub

End Class
