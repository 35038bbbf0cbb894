Imports System.Security.Cryptography
Imports System.Text

Namespace LorbeTro.Utils
Partial Public Class Coder

    Public Function EncryptString(ByVal plainText As String) As String
        If Check.IsNullOrEmpty(plainText) Then Return String.Empty

        ' Instantiate Encoding
        Dim useEncode = Encoding.ASCII

        ' Convert Salt Keys
        Dim saltKeyBytes = useEncode.GetBytes(SaltKey)
        ' Convert Password
        Dim keyBytes As New Rfc2898DeriveBytes(Password, saltKeyBytes)
        ' Convert Salt IV
        Dim saltIVBytes = useEncode.GetBytes(SaltIV)

        Return Convert.ToBase64String(Encrypt(plainText, keyBytes.GetBytes(128 / 8), saltIVBytes))
    End Function

End Class
End Namespace
