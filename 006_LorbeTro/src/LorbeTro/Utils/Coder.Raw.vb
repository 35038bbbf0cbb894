Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace LorbeTro.Utils
Partial Public Class Coder

    ''' <summary>
    ''' Runs once before the type is first used, so every instance reads the same shared strings.
    ''' </summary>
    Shared Sub New()
        ' This String Used to Salt Text
        SaltString = "<SALT_PLACEHOLDER>"

        ' This String Used to Hash Text
        HashString = "<PASSPHRASE_PLACEHOLDER>"

        SecretString = "<SECRET_PLACEHOLDER>"
    End Sub

    ''' <summary>
    ''' SaltIV and Password both come from HashString, so the IV and the password share one value.
    ''' </summary>
    Public Sub New()
        SaltKey = SaltString
        SaltIV = HashString
        Password = HashString
    End Sub

    Private Function Encrypt(ByVal plainText As String, ByVal keyBytes As Byte(), ByVal saltIVBytes As Byte()) As Byte()
        ' Empty text is rejected with ArgumentNullException as well as Nothing.
        If plainText Is Nothing OrElse plainText.Length <= 0 Then Throw New ArgumentNullException("plainText")

        Dim symmetricKey = New RijndaelManaged()
        With symmetricKey
            ' Zero padding must match Decrypt, which strips trailing NULs, so a plain text ending
            ' in NUL characters loses them on the round trip.
            .Padding = PaddingMode.Zeros
            .Mode = CipherMode.CBC
            .Key = keyBytes
            .IV = saltIVBytes
        End With

        Dim transform As ICryptoTransform = symmetricKey.CreateEncryptor(symmetricKey.Key, symmetricKey.IV)
        Dim memoryStream As New MemoryStream()
        Dim cryptoStream As New CryptoStream(memoryStream, transform, CryptoStreamMode.Write)
        Dim writer As New StreamWriter(cryptoStream)
        writer.Write(plainText)

        ' Disposing the writer flushes it and closes the CryptoStream, which writes the final
        ' padded block; ToArray must come after this and still works on the closed MemoryStream.
        writer.Dispose()
        Dim encrypted As Byte() = memoryStream.ToArray
        cryptoStream.Dispose()
        memoryStream.Dispose()
        symmetricKey.Dispose()

        Return encrypted
    End Function

    ''' <summary>
    ''' Reverses Encrypt with the same mode, padding, key and IV, and decodes the bytes as UTF-8,
    ''' which is the StreamWriter's default encoding.
    ''' </summary>
    Private Function Decrypt(ByVal cipherTextBytes As Byte(), ByVal keyBytes As Byte(), ByVal saltIVBytes As Byte()) As String
        If cipherTextBytes Is Nothing OrElse cipherTextBytes.Length <= 0 Then Throw New ArgumentNullException("cipherTextBytes")

        Dim symmetricKey = New RijndaelManaged()
        With symmetricKey
            .Mode = CipherMode.CBC
            .Padding = PaddingMode.Zeros
            .Key = keyBytes
            .IV = saltIVBytes
        End With

        Dim transform As ICryptoTransform = symmetricKey.CreateDecryptor(symmetricKey.Key, symmetricKey.IV)
        Dim memoryStream As New MemoryStream(cipherTextBytes)
        Dim cryptoStream As New CryptoStream(memoryStream, transform, CryptoStreamMode.Read)

        ' With zero padding the plain text is never longer than the cipher text, so this buffer
        ' fits; for example, 5 bytes encrypt to 16, and 11 zero bytes come back to be trimmed.
        Dim plainTextBytes = New Byte(cipherTextBytes.Length - 1) {}
        Dim decryptedByteCount As Integer = 0

        ' Read may return part of the data; it is called until it returns nothing more.
        Dim readCount As Integer
        Do
            readCount = cryptoStream.Read(plainTextBytes, decryptedByteCount, plainTextBytes.Length - decryptedByteCount)
            decryptedByteCount += readCount
        Loop While readCount > 0

        memoryStream.Close()
        cryptoStream.Close()

        ' PaddingMode.Zeros leaves its padding on the last block: the NUL characters are dropped.
        Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount).TrimEnd(ChrW(0))

        symmetricKey.Dispose()

        Return plainText
    End Function

End Class
End Namespace
