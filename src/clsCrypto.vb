Imports System.IO
Imports System.Security.Cryptography
''' <summary>
''' Wraps one SymmetricAlgorithm chosen at construction. Encrypt and Decrypt both derive the key
''' through GetLegalKey and take the IV from the shared mvarIV field, so text only round-trips when
''' both sides use the same provider and the same key string.
''' </summary>
Friend Class clsCrypto
    Private Const CLASS_NAME As String = "clsCrypto"
    Enum Providers
        DES ' 64 bit key 
        RC2 ' Variable key length 
        Rijndael ' Variable key length 
    End Enum
#Region "-------- Atributes --------"
    ''' <summary>
    ''' Starts as 32 bytes, but GetLegalKey resizes it in place on every call, so its length at any
    ''' moment depends on the last key passed. Growing with ReDim Preserve pads with zero bytes.
    ''' </summary>
    Private mvarIV() As Byte = {&HC, &HF1, 10, 21, &H5A, 74, 11, 39, 9, &H5B, &H2D, &H4E, &HBD, &HD3, &H85, 62, &H79,
    22, &H65, 34, &H5A, 74, &H79, 39, &H5D, 9, &H2D, &H4E, 1, &HD3, 33, &HA2}
    Private mvarAlg As SymmetricAlgorithm
#End Region
#Region "-------- Constructor --------"
    ''' <summary>
    ''' A value outside the three enum members leaves mvarAlg as Nothing, and later Encrypt or
    ''' Decrypt calls then fail with NullReferenceException.
    ''' </summary>
    Friend Sub New(ByVal NetSelected As Providers)
        Select Case NetSelected
            Case Providers.DES
                mvarAlg = New DESCryptoServiceProvider
            Case Providers.RC2
                mvarAlg = New RC2CryptoServiceProvider
            Case Providers.Rijndael
                mvarAlg = New RijndaelManaged
        End Select
    End Sub
#End Region
#Region "-------- Methods --------"
    ''' <summary>
    ''' Fits the key text to the first LegalKeySizes entry: it is cut to MaxSize/8 characters, or
    ''' padded with "X" up to the smallest MinSize+n*SkipSize that holds it. For example, with
    ''' Rijndael (128 to 256 bits, skip 64), a 3-character key becomes 16 characters, a 20-character
    ''' key (160 bits) becomes 24, and a 40-character key is cut to 32.
    ''' </summary>
    Private Function GetLegalKey(ByVal Key As String) As Byte()
        Dim TempKey As String
        'Adjust Key Size to size supported by Alg
        If mvarAlg.LegalKeySizes.Length > 0 Then
            Dim keySize As Integer = mvarAlg.LegalKeySizes(0).MaxSize
            If Key.Length * 8 > keySize Then
                TempKey = Key.Substring(0, CInt(keySize / 8))
            Else
                Dim keySize2 As Integer = mvarAlg.LegalKeySizes(0).MinSize
                While Key.Length * 8 > keySize2
                    keySize2 = keySize2 + mvarAlg.LegalKeySizes(0).SkipSize
                End While
                TempKey = Key.PadRight(CInt(keySize2 / 8), "X"c)
            End If
        Else
            TempKey = Key
        End If
        'Adjust IV to size supported by Alg
        If mvarAlg.LegalBlockSizes.Length > 0 Then
            Dim mvarBlockSize As Integer = mvarAlg.LegalBlockSizes(0).MaxSize
            ' Sizes the IV to the key length in bytes, capped just below at MaxSize/8 of the first
            ' legal block size. With DES, a key such as "abc" is padded to 8 characters and the IV
            ' becomes 8 bytes.
            ReDim Preserve mvarIV(TempKey.Length - 1)
            If TempKey.Length * 8 > mvarBlockSize Then
                ReDim Preserve mvarIV(CInt(mvarBlockSize / 8 - 1))
            End If
        End If
        'Convert Key To byte() 
        Return System.Text.Encoding.ASCII.GetBytes(TempKey)
    End Function
    ''' <summary>
    ''' Non-ASCII characters in Source become "?" under ASCII encoding, so they do not survive a
    ''' round trip.
    ''' </summary>
    Friend Function Encrypt(ByVal Source As String, ByVal Key As String) As String
        Const METHOD_NAME As String = "clsCrypto_Encrypt"
        Dim btSource() As Byte
        Dim btDestination() As Byte
        Dim objMemoryStream As MemoryStream
        Dim objICryptoTransform As ICryptoTransform
        Dim objCryptoStream As CryptoStream
        'Convert message to ansi string 
        btSource = System.Text.Encoding.ASCII.GetBytes(Source)
        objMemoryStream = New MemoryStream
        btDestination = Nothing
        Try
            mvarAlg.Key = GetLegalKey(Key)
            mvarAlg.IV = mvarIV
            'Encrypt method 
            objICryptoTransform = mvarAlg.CreateEncryptor
            objCryptoStream = New CryptoStream(objMemoryStream, objICryptoTransform, CryptoStreamMode.Write)
            'Write encrypted data to the platform stream (MemoryStream)..then MemoryStream 'will receive the encrypted data 
            objCryptoStream.Write(btSource, 0, btSource.Length)
            ' Writes the final padded block. Without this call, ToArray would miss the last block.
            objCryptoStream.FlushFinalBlock()
            objCryptoStream.Close()
            'Extract encrypted source And convert it to string ("Base64" string) 
            btDestination = objMemoryStream.ToArray
            objMemoryStream.Close()
            Return Convert.ToBase64String(btDestination)
        Catch ex As Exception
            ' On any failure, the method name and exception details go to ErrorLogWrite and a
            ' message box, and execution falls through to the return below.
            ErrorLogWrite(METHOD_NAME, ex.Source + ": " + ex.GetType.ToString + "/" + ex.Message)
            MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError + ":" + ex.GetType.ToString + "/" + ex.Message + "/" + METHOD_NAME, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Convert.ToBase64String(btDestination)
    End Function
    Friend Function Decrypt(ByVal Source As String, ByVal Key As String) As String
        Dim btSource As Byte()
        Dim btKey() As Byte
        Dim btDestination() As Byte
        Dim objMemoryStream As MemoryStream
        Dim objICryptoTransform As ICryptoTransform
        Dim objCryptoStream As CryptoStream
        Dim recovered As String
        'Create a buffer And convert Source from Base64 To bytes() 
        btSource = Convert.FromBase64String(Source)
        objMemoryStream = New MemoryStream(btSource)
        btKey = GetLegalKey(Key)
        'Set the stream Size to the Byte() length 
        ReDim btDestination(btSource.Length)
        mvarAlg.Key = btKey
        mvarAlg.IV = mvarIV
        'Decrypt method 
        objICryptoTransform = mvarAlg.CreateDecryptor
        objCryptoStream = New CryptoStream(objMemoryStream, objICryptoTransform, CryptoStreamMode.Read)
        recovered = Nothing
        Try
            'Read data From the MemoryStream into the StreamReader Using the encoding scheme 
            Dim objStreamReader As New StreamReader(objCryptoStream)
            recovered = objStreamReader.ReadToEnd
            objStreamReader.Close()
            objMemoryStream.Close()
            objCryptoStream.Close()
        Catch ex As Exception
        End Try
        ' Nothing if reading failed, for example when a different key makes the padding check
        ' throw, since the Catch is empty.
        Decrypt = recovered
    End Function
#End Region
End Class
