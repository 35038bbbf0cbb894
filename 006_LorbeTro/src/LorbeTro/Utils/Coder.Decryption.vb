Imports System.Security.Cryptography
Imports System.Text

Namespace LorbeTro.Utils
Partial Public Class Coder

    ''' <summary>
    ''' Decodes the base64 text and decrypts it with a 16-byte key derived from Password and
    ''' SaltKey, while SaltIV's ASCII bytes serve directly as the IV.
    ''' </summary>
    Public Function DecryptString(ByVal cipherText As String) As String
        If Check.IsNullOrEmpty(cipherText) Then Return String.Empty

        ' Instantiate Encoding
        Dim useEncode = Encoding.ASCII

        ' Convert Salt Keys
        Dim saltKeyBytes = useEncode.GetBytes(SaltKey)
        ' Convert Password
        Dim keyBytes As New Rfc2898DeriveBytes(Password, saltKeyBytes)
        ' Convert Salt IV
        Dim saltIVBytes = useEncode.GetBytes(SaltIV)

        ' Input that is not valid base64 throws FormatException here.
        Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

        ' 128 / 8 yields 16, so the derived key is 128 bits long.
        Return Decrypt(cipherTextBytes, keyBytes.GetBytes(128 / 8), saltIVBytes)
    End Function

End Class
End Namespace
