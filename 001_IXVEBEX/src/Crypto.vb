Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Public Class Crypto

    Const ERR_NO_CONTENT As String = "No content was provided"
    Const ERR_INVALID_PROVIDER As String = "An invalid cryptographic provider was specified for this method"
    Public Const cKeyDerivationIteration As Integer = 1000

    Private Shared mSalt As Byte() = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

    '************************************************************************************************************************
    ' 0. Rfc 2898 - utilizzato per derivare chiave e vettore di iniziaizzazione da una password in chiaro
    '************************************************************************************************************************

    ''' <summary>
    ''' Utilizzato per copiare i dati da VB6 a VB.NET
    ''' </summary>
    ''' <param name="pEncryptedText"></param>
    ''' <param name="pCodingKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Decrypt(ByVal pEncryptedText As String, ByVal pCodingKey As String) As String

        'Decodifico da Base64 in Byte()
        Dim encryptedData As Byte() = Convert.FromBase64String(pEncryptedText)

        'Ricavo chiave e VI da stringa cpwd in ingresso
        Dim derive = New Rfc2898DeriveBytes(pCodingKey, mSalt)

        'Decripto
        Dim decryptedData() As Byte = Decrypt(encryptedData, _
                            derive.GetBytes(32), _
                            derive.GetBytes(16))

        Return (Encoding.Unicode.GetString(decryptedData))
    End Function

    ''' <summary>
    ''' Utilizzato per copiare i dati da VB6 a VB.NET
    ''' </summary>
    ''' <param name="pClearText"></param>
    ''' <param name="pCodingKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Encrypt(ByVal pClearText As String, ByVal pCodingKey As String) As String


        Dim clearData As Byte() = Encoding.Unicode.GetBytes(pClearText)
        Dim derive = New Rfc2898DeriveBytes(pCodingKey, mSalt)
        Dim encryptedData() As Byte = Encrypt(clearData, derive.GetBytes(32), derive.GetBytes(16))

        'Codifica in Base 64 per essere trasportato su file
        Return Convert.ToBase64String(encryptedData)

    End Function

#Region " Esempio Encrypt and Decrypt usando Strings "

    ''' <summary>
    ''' Encrypt a string using Rijndael encryption
    ''' </summary>
    ''' <param name="pPlainText">The plain text to encrypt</param>
    ''' <param name="pKey_HexEncoded">The key to encrypt with</param>
    ''' <param name="pInitializationVector_Hexencoded">The initialization vector to use along with Rijndael.</param>
    ''' <returns>The encrypted text in hex format</returns>
    ''' <remarks>You can use the GenerateRandomInitializationVector128bit() and Derive256bitKey() 
    ''' methods to generate values for your Initialization Vector and Key</remarks>
    Public Shared Function Encrypt(ByVal pPlainText As String, ByVal pKey_HexEncoded As String, ByVal pInitializationVector_Hexencoded As String) As String
        'Encode the string into bytes using UTF8
        'Note: UTF8 handles a wide array of characters
        Dim plainData As Byte() = Encoding.UTF8.GetBytes(pPlainText)
        Dim keyBytes = DecodeHexStringToBytes(pKey_HexEncoded)
        Dim IVBytes = DecodeHexStringToBytes(pInitializationVector_Hexencoded)

        'Encrypt the bytes and
        'return the encrypted data as a hex encoded string
        Return EncodeBytesToHexString(Encrypt(plainData, keyBytes, IVBytes))
    End Function

    ''' <summary>
    ''' Decrypt an AES encrypted string, encoded in hex
    ''' </summary>
    ''' <param name="pEncryptedData_HexEncoded">The encrypted string to decrypt, hex encoded</param>
    ''' <param name="pKey_HexEencoded">The key to use to decrypt</param>
    ''' <param name="pInitializationVector_HexEncoded">The initialization vector to decrypt.</param>
    ''' <returns>The decrypted string</returns>
    ''' <remarks></remarks>
    Public Shared Function Decrypt(ByVal pEncryptedData_HexEncoded As String, ByVal pKey_HexEencoded As String, ByVal pInitializationVector_HexEncoded As String) As String
        'Convert our data from hex to byte array
        Dim encryptedData As Byte() = DecodeHexStringToBytes(pEncryptedData_HexEncoded)
        Dim keyBytes = DecodeHexStringToBytes(pKey_HexEencoded)
        Dim IVBytes = DecodeHexStringToBytes(pInitializationVector_HexEncoded)

        'Decrypt the byte array
        Dim plainData As Byte() = Decrypt(encryptedData, keyBytes, IVBytes)

        'Return the string
        Return Encoding.UTF8.GetString(plainData)
    End Function

#End Region

#Region " Wrapper Functions for Encrypt and Decrypt "

    Private Shared Function Decrypt(ByVal pEncryptedData As Byte(), ByVal pKey As Byte(), ByVal pIV As Byte()) As Byte()
        'Stream to hold the decrypted data
        Dim stream As New System.IO.MemoryStream

        'The algorithm we will use
        Using m As Rijndael = Rijndael.Create()

        'Set the padding because we do not want the default padding otherwise we have to always pass in the same length data to decrypt
        m.Padding = PaddingMode.ISO10126

        'Set the key and IV
        m.Key = pKey
        m.IV = pIV

        'The stream to read the decrypted bytes - decrypt during the write stage
        Using decryptor As ICryptoTransform = m.CreateDecryptor()
        Using cs As New CryptoStream(stream, decryptor, CryptoStreamMode.Write)

        'Write the bytes to be decrypted to the CryptoStream
        cs.Write(pEncryptedData, 0, pEncryptedData.Length)
        cs.Close()
        End Using
        End Using
        End Using

        Return (stream.ToArray())
    End Function

    Private Shared Function Encrypt(ByVal pClearData As Byte(), ByVal pKey As Byte(), ByVal pIV As Byte()) As Byte()
        'Stream to hold the encrypted data
        Dim stream As New MemoryStream

        'The algorithm we will use
        Dim m As Rijndael = Rijndael.Create()

        'Set the padding because we do not want the default padding
        'otherwise we have to always pass in the same length data
        'to encrypt
        m.Padding = PaddingMode.ISO10126

        'Set the key and IV
        m.Key = pKey
        m.IV = pIV

        'The stream to read the encrypted bytes - encrypt during the write stage
        Dim cs As New CryptoStream(stream, m.CreateEncryptor(), CryptoStreamMode.Write)

        'Write the bytes to be encrypted to the CryptoStream
        cs.Write(pClearData, 0, pClearData.Length)
        cs.Close()

        'Return the byte array
        Return stream.ToArray()


    End Function

#End Region

#Region "Esempio Hashing"

    Public Enum enHashAlgorithm
        MD5
        RIPEMD160
        SHA1
        SHA256
        SHA384
        SHA512
    End Enum


    Public Shared Function GenerateHashS(ByVal pHashAlgorithm As enHashAlgorithm, _
                                         ByVal pString As String) As String
        Dim aHash As String = String.Empty

        If pString.Equals(String.Empty) = False Then

            'Return the value in a Base64 string
            aHash = Convert.ToBase64String(GenerateHashB(pHashAlgorithm, pString))
        End If

        Return aHash
    End Function


    Public Shared Function GenerateHashHexS(ByVal pHashAlgorithm As enHashAlgorithm, _
                                      ByVal pString As String) As String


        Dim bytHash As Byte() = GenerateHashB(pHashAlgorithm, pString)

        Dim aHash As String = ""

        Dim i As Integer

        For i = 0 To bytHash.Length - 1
            aHash &= bytHash(i).ToString("X2")
        Next

        Return aHash

    End Function

    Public Shared Function GenerateHashB(ByVal pHashAlgorithm As enHashAlgorithm, _
                                         ByVal pString As String) As Byte()

        If pString Is Nothing OrElse pString.Equals(String.Empty) Then Throw New CryptographicException(ERR_NO_CONTENT)

        'Use input string to calculate the hash
        Dim objHash As System.Security.Cryptography.HashAlgorithm = Nothing

        Select Case pHashAlgorithm
            Case enHashAlgorithm.SHA1
                objHash = New SHA1CryptoServiceProvider()
            Case enHashAlgorithm.SHA256
                objHash = New SHA256Managed()
            Case enHashAlgorithm.SHA384
                objHash = New SHA384Managed()
            Case enHashAlgorithm.SHA512
                objHash = New SHA512Managed()
            Case enHashAlgorithm.MD5
                objHash = New MD5CryptoServiceProvider()
            Case enHashAlgorithm.RIPEMD160
                objHash = New RIPEMD160Managed()
            Case Else
                Throw New CryptographicException(ERR_INVALID_PROVIDER)

        End Select
        Try
            Dim aHash As Byte() = ComputeHash(objHash, pString)
            objHash.Clear()
            Return aHash
        Finally
            objHash.Clear()
        End Try

    End Function

    Private Shared Function ComputeHash(ByVal Provider As System.Security.Cryptography.HashAlgorithm, ByVal plainText As String) As Byte()

        'Convert from string to byte - using a UTF-8 encoding so that unicode 
        'characters are supported.
        Dim bytValue() As Byte = Provider.ComputeHash(System.Text.Encoding.UTF8.GetBytes(plainText))

        'Clear the buffer from the provider
        Provider.Clear()

        Return (bytValue)

    End Function

#End Region


    ''' <summary>
    ''' Decodes a byte array into a utf8 encoded string.
    ''' </summary>
    ''' <param name="pBytes">The bytes to decode.</param>
    ''' <returns>The UTF8 encoded string</returns>
    ''' <remarks>
    ''' This has been exposed in code that uses byte arrays 
    ''' so we can expose string usage for sake of completeness.
    ''' When using a string with the security classes, 
    ''' you will always want to use UTF8.  UTF8 handles 
    ''' a wide range of characters.
    ''' </remarks>
    Public Shared Function DecodeBytesToUtf8String(ByVal pBytes As Byte()) As String
        Return Encoding.UTF8.GetString(pBytes)
    End Function

    ''' <summary>
    ''' Encodes a utf8 encoded string to a byte array.
    ''' </summary>
    ''' <param name="pString">The string to encode.</param>
    ''' <returns>The bytes that represent the provided utf8 encoded string.</returns>
    ''' <remarks>
    ''' This has been exposed in code that uses byte arrays 
    ''' so we can expose string usage for sake of completeness.
    ''' When using a string with the security classes, 
    ''' you will always want to use UTF8.  UTF8 handles 
    ''' a wide range of characters.
    ''' </remarks>
    Public Shared Function EncodeUtf8StringToBytes(ByVal pString As String) As Byte()
        Return Encoding.UTF8.GetBytes(pString)
    End Function

    ''' <summary>
    ''' Encodes a byte array to a Base64 encoded string.
    ''' </summary>
    ''' <param name="pBytes">The bytes to encode.</param>
    ''' <returns>The Base64 encoded string.</returns>
    ''' <remarks>
    ''' Both base64 and hex are provided as common ways of 
    ''' dealing with byte arrays as strings
    ''' </remarks>
    Public Shared Function EncodeBytesToBase64string(ByVal pBytes As Byte()) As String
        Return System.Convert.ToBase64String(pBytes)
    End Function

    ''' <summary>
    ''' Decodes a base64 encoded string into a byte array.
    ''' </summary>
    ''' <param name="pString">The string to decode.</param>
    ''' <returns>The bytes of the base64 decoded string.</returns>
    ''' <remarks>
    ''' Both base64 and hex are provided as common ways of 
    ''' dealing with byte arrays as strings
    ''' </remarks>
    Public Shared Function DecodeBase64stringToBytes(ByVal pString As String) As Byte()
        Return System.Convert.FromBase64String(pString)
    End Function

    ''' <summary>
    ''' Converts an array of bytes to a string of hex characters.
    ''' </summary>
    ''' <param name="bytes">Array of bytes to convert.</param>
    ''' <returns>String of hex characters representing array of bytes passed.</returns>
    ''' <remarks>
    ''' This allows byte arrays to turn into a hex string representation
    ''' </remarks>
    Public Shared Function EncodeBytesToHexString(ByVal bytes() As Byte) As String

        Dim sb As StringBuilder = New StringBuilder
        Dim i As Integer

        For i = 0 To bytes.Length - 1
            sb.AppendFormat("{0:X2}", bytes(i))
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Converts a string of hex characters to a byte array.
    ''' </summary>
    ''' <param name="Hex">String of hex characters to convert to array of bytes.</param>
    ''' <returns>Array of bytes which matches the provided hex string.</returns>
    ''' <remarks>
    ''' This allows us to store a byte array in the database as a hex string.
    ''' </remarks>
    Public Shared Function DecodeHexStringToBytes(ByVal Hex As String) As Byte()
        Dim numberChars As Integer = CInt(Hex.Length / 2)
        Dim bytes(numberChars - 1) As Byte
        Dim tempString As String
        Dim i As Integer

        For i = 0 To numberChars - 1
            tempString = Hex.Substring(i * 2, 2)

            bytes(i) = CByte(Integer.Parse(tempString, Globalization.NumberStyles.HexNumber))
        Next

        Return bytes
    End Function

#Region "   Salt  "
    ''''' <summary>
    ''''' Creates a random salt that will be used to encrypt your own salt.
    ''''' </summary>
    ''''' <returns>The random salt.</returns>
    ''''' <remarks>
    ''''' Salt is a random set of bytes that gets mixed in to your 
    ''''' data (password) prior to hashing or encryption.  
    ''''' It is used to increase the cryptographic security of your byte data.
    ''''' </remarks>
    Public Shared Function GenerateRandomSaltForKeyDerivation() As Byte()
        Dim rand As New Random
        Return GenerateRandomBytesVector(rand.Next(8, 50))
    End Function

    Public Shared Function GenerateRandomInitializationVector128bit() As Byte()
        Return GenerateRandomBytesVector(16) '128 bit.
    End Function

    Public Shared Function GenerateRandomInitializationVector192bit() As Byte()
        Return GenerateRandomBytesVector(24) '192 bit.
    End Function


    Public Shared Function GenerateRandomInitializationVector256bit() As Byte()
        Return GenerateRandomBytesVector(32) '256 bit.
    End Function

    ''' <summary>
    ''' Generates a random vector of byte data with specified lenght.
    ''' </summary>
    ''' <param name="pLength">The length of the salt to generate.</param>
    ''' <returns>The random salt.</returns>
    ''' <remarks>
    ''' Salt is a random set of bytes that gets mixed in to your 
    ''' password prior to encryption.  It is used to increase 
    ''' the cryptographic security of your byte data.
    ''' </remarks>
    Public Shared Function GenerateRandomBytesVector(ByVal pLength As Integer) As Byte()
        Dim returnValue() As Byte

        If pLength > 1 Then
            ReDim returnValue(pLength - 1)
        Else
            ReDim returnValue(0)
        End If

        Dim rng As New RNGCryptoServiceProvider
        rng.GetBytes(returnValue)

        'Return the bytes.
        Return returnValue
    End Function
#End Region

#Region "  Key Derivation "

    ''''' <summary>
    ''''' Derives a key from a string password or pharse.
    ''''' </summary>
    ''''' <param name="pTextPassword">The string to derive a key from.</param>
    ''''' <param name="pDerivedKeyLength">
    ''''' Length of the key to create from the string.  
    ''''' You would use size of your algorithm (128, 192, 256...) / byteLength (8 byte = 64-bit) to determine
    ''''' the correct key length.
    ''''' </param>
    ''''' <returns>The derived "random" key.</returns>
    ''''' <remarks>
    ''''' This algorithm derives a key from a specific text string (like a password)
    ''''' for use in the symmetric encryption algorithm process.  
    ''''' You could potentially use this prior to encryption to turn a simple password 
    ''''' string into a key to encrypt the data to.
    ''''' </remarks>
    Private Shared Function DeriveKeyFromTextPassword(ByVal pTextPassword As String, ByVal pDerivedKeyLength As Integer, ByVal pSaltBytes As Byte()) As Byte()

        Dim keyDerivationFunction As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(pTextPassword, pSaltBytes, cKeyDerivationIteration)

        'Generate a key based on a password.
        Return keyDerivationFunction.GetBytes(pDerivedKeyLength)

    End Function

#Region "   Generazione chiavi secondo legenda Symetric.. "
    'Lunghezze:
    '   128bit (16bytes)
    '   192bit (24bytes)
    '   256bit (32bytes)
    ''''''' <summary>
    ''''''' Derives a 128bit key from a simple text password.
    ''''''' </summary>
    ''''''' <param name="pTextPassword">The textual password to derive 128 bits of "random" key from.</param>
    ''''''' <returns>A "random" key derived from the text password.</returns>
    ''''''' <remarks>
    ''''''' This is useful for generating a 128bit key from a simple password or text pahse.  
    ''''''' You could use this before encrypting a byte array or string to convert your text 
    ''''''' password into a key which could be used to encrypt the data with.
    ''''''' </remarks>
    Public Shared Function Derive128bitKey(ByVal pTextPassword As String, ByVal pSaltBytes As Byte()) As Byte()
        Return DeriveKeyFromTextPassword(pTextPassword, 128 \ 8, pSaltBytes)
    End Function

    ''''''' <summary>
    ''''''' Derives a 192bit key from a simple text password.
    ''''''' </summary>
    ''''''' <param name="pTextPassword">The textual password to derive 192 bits of "random" key from.</param>
    ''''''' <returns>A "random" key derived from the text password.</returns>
    ''''''' <remarks>
    ''''''' This is useful for generating a 192bit key from a simple password or text pahse.  
    ''''''' You could use this before encrypting a byte array or string to convert your text 
    ''''''' password into a key which could be used to encrypt the data with.
    ''''''' </remarks>
    Public Shared Function Derive192bitKey(ByVal pTextPassword As String, ByVal pSaltBytes As Byte()) As Byte()
        Return DeriveKeyFromTextPassword(pTextPassword, 192 \ 8, pSaltBytes)
    End Function

    ''''''' <summary>
    ''''''' Derives a 256bit key from a simple text password.
    ''''''' </summary>
    ''''''' <param name="pTextPassword">The textual password to derive 256 bits of "random" key from.</param>
    ''''''' <returns>A "random" key derived from the text password.</returns>
    ''''''' <remarks>
    ''''''' This is useful for generating a 256bit key from a simple password or text pahse.  
    ''''''' You could use this before encrypting a byte array or string to convert your text 
    ''''''' password into a key which could be used to encrypt the data with.
    ''''''' </remarks>
    Public Shared Function Derive256bitKey(ByVal pTextPassword As String, ByVal pSaltBytes As Byte()) As Byte()
        Return DeriveKeyFromTextPassword(pTextPassword, 256 \ 8, pSaltBytes)
    End Function
#End Region

#End Region

    ''' <summary>
    ''' Genera hash del pstring facendo un ciclo per pIterationsCount
    ''' </summary>
    ''' <param name="pString"></param>
    ''' <param name="pSalt"></param>
    ''' <param name="pIterationsCount"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetStringHash256iterations(ByVal pString As String, ByVal pSalt As String, ByVal pIterationsCount As Integer) As String

        Dim aHash As String = ""
        Dim i As Integer
        For i = 1 To pIterationsCount
            aHash = GenerateHashHexS(enHashAlgorithm.SHA256, aHash & pSalt & pString)
        Next
        Return aHash

    End Function

End Class
