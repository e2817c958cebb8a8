Imports Microsoft.Win32

''' <summary>The library's own helpers that every other part calls: fiscal codes, crypto, similarity, log, registry.</summary>
Public Class LibraryBasicsTests

    <Fact>
    Public Sub CodiceFiscale_ComputedCodeValidatesAndAWrongCheckLetterIsRejected()
        ' Builds a fiscal code from surname, name, birth date, sex and place code, and expects the
        ' exact 16-character result whose last letter is the check character.
        Dim cf As String = CodiceFiscale.CalcolaCodiceFiscale("Rossi", "Mario", New Date(1980, 1, 1), "M", "H501")
        Assert.Equal("RSSMRA80A01H501U", cf)
        Assert.True(CodiceFiscale.ValidaCodiceFiscale(cf, False))
        ' This is the same code with only its final check letter changed from U to A, so
        ' validation must fail on the check character alone.
        Assert.False(CodiceFiscale.ValidaCodiceFiscale("RSSMRA80A01H501A", False))
        ' The day field 41 is the birth day 1 plus 40, the fiscal code's marking for women, so the
        ' sex read back is "F".
        Assert.Equal("F", CodiceFiscale.GetSesso("RSSMRA80A41H501Y", False))
    End Sub

    <Fact>
    Public Sub Crypto_EncryptThenDecryptGivesTheTextBack_AndHashesAreStandard()
        ' The text includes an accented letter, so the round trip also shows that non-ASCII
        ' characters survive encryption and decryption with the same key.
        Dim coded As String = Crypto.Encrypt("segreto è", "chiave")
        Assert.NotEqual("segreto è", coded)
        Assert.Equal("segreto è", Crypto.Decrypt(coded, "chiave"))
        ' The expected values are the uppercase hex digests of "abc", so any change in text
        ' encoding or hex case would show here.
        Assert.Equal("BA7816BF8F01CFEA414140DE5DAE2223B00361A396177A9CB410FF61F20015AD", Crypto.GenerateHashHexS(Crypto.enHashAlgorithm.SHA256, "abc"))
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", Crypto.GenerateHashHexS(Crypto.enHashAlgorithm.MD5, "abc"))
    End Sub

    <Fact>
    Public Sub StringSimilarity_LevenshteinDistance()
        ' kitten becomes sitting with three single edits: k to s, e to i, and an inserted g.
        ' Identical strings give 0.
        Assert.Equal(3, StringSimilarity.LEVcompare("kitten", "sitting"))
        Assert.Equal(0, StringSimilarity.LEVcompare("corso", "corso"))
    End Sub

    <Fact>
    Public Sub ErrorLog_BothCallShapesAppendToTheRegisteredFile()
        ' A GUID in the file name keeps runs and other tests from writing to the same log.
        Dim file As String = Path.Combine(Path.GetTempPath(), "ixvebex-" & Guid.NewGuid.ToString("N") & ".log")
        ' Dialogs are off so the log calls complete without waiting for a user.
        ErrorLog.ShowDialogs = False
        ErrorLog.AddLogFile(file)
        ErrorLog.Log(New InvalidOperationException("primo errore"), False, "descrizione uno", True, True)
        ' the 7-argument title-first form, called unqualified inside the library, resolves to ReallyCommonCommand.Log
        ReallyCommonCommand.Log("Titolo due", New ArgumentException("secondo errore"), False, "", False, True, False)
        ' All three calls append to the one registered file, so reading it once afterwards must
        ' find the distinct text each call passed.
        ErrorLog.LogMessage("solo messaggio")
        Dim text As String = IO.File.ReadAllText(file)
        Assert.Contains("descrizione uno", text)
        Assert.Contains("primo errore", text)
        Assert.Contains("Titolo due", text)
        Assert.Contains("secondo errore", text)
        Assert.Contains("solo messaggio", text)
    End Sub

    <Fact>
    Public Sub Utils_OtherNamesShareTheFilters()
        ' The ISIVarie and Utils names must filter in the same way. Numerico keeps only digits, so
        ' "COM 3" gives "3". MantieniLettere drops the digits from "RSSMRA80". AllAllowed returns
        ' the input unchanged.
        Assert.Equal("3", ISIVarie.StringFilter("COM 3", ISIVarie.FilterType.Numerico, ""))
        Assert.Equal("RSSMRA", Utils.StringFilter("RSSMRA80", Utils.FilterType.MantieniLettere, ""))
        Assert.Equal("COM 3", Utils.StringFilter("COM 3", Utils.FilterType.AllAllowed, ""))
    End Sub

    <Fact>
    Public Sub Utils_AdjustComboBoxWidth_KeepsTheChosenItem()
        Using c As New Windows.Forms.ComboBox
            c.Items.AddRange({"uno", "una voce molto più lunga delle altre", "tre"})
            c.SelectedIndex = 0
            Dim changes As Integer = 0
            ' The handler is attached after the selection is set, so it counts only changes made
            ' by AdjustComboBoxWidth. Widening to fit the long item must neither reset index 0 nor
            ' raise the event.
            AddHandler c.SelectedIndexChanged, Sub() changes += 1
            Utils.AdjustComboBoxWidth(c)
            Assert.Equal(0, c.SelectedIndex)
            Assert.Equal(0, changes)
        End Using
    End Sub

    <Fact>
    Public Sub ISIRegistry_WhatTheDatabaseChooserWritesIsWhatTheStartReads()
        ' The write uses the Rilevazione_Presenze key with the AlboDatabasePath entry, and the
        ' read uses the Cartelle key with the AlboDbPath entry. The test expects both pairs to
        ' reach the same stored value.
        Assert.True(ISIRegistry.SetISIKey(ISIRegistry.Chiavi.Rilevazione_Presenze, ISIRegistry.vociReg.AlboDatabasePath, "/tmp/albo/"))
        Assert.Equal("/tmp/albo/", ISIRegistry.GetISIKey(ISIRegistry.Chiavi.Cartelle, ISIRegistry.vociReg.AlboDbPath))
    End Sub

    <Fact>
    Public Sub Resources_TheLibraryImagesLoad()
        ' The resources are looked up by base name in the assembly that contains ErrorLog. The
        ' 64x64 image must be 64 pixels wide.
        Dim rm As New Resources.ResourceManager("IXVEBEX.Resources", GetType(ErrorLog).Assembly)
        Assert.Equal(64, CType(rm.GetObject("_64x64"), Drawing.Bitmap).Width)
        Assert.IsType(Of Drawing.Bitmap)(rm.GetObject("stop_42"))
    End Sub
End Class
