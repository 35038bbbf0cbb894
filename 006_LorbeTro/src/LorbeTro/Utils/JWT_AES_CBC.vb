Imports JWT
Imports JWT.Algorithms
Imports JWT.Serializers
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json

Namespace LorbeTro.Utils
Public Class JWT_AES_CBC
    Private Const KeySize As Integer = 16 ' Key size in bytes (128 bits)
    Private Const SaltSize As Integer = 32   ' Größe des Salts (32 Bytes)
    Private Const NonceSize As Integer = 12  ' Empfohlene Größe des Nonce (12 Bytes für GCM)

    Public Property Key As Byte()
    Public Property IV As Byte()
    Public Function EncryptJWT(data As String) As String
        Using aes As New AesManaged()
            ' Verschlüsseln der Daten
            Dim encryptor As ICryptoTransform = aes.CreateEncryptor(Key, IV)
            Dim encryptedContent As String
            Using ms As New MemoryStream()
                Using cryptoStream As New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
                    Using swEncrypt As New StreamWriter(cryptoStream)
                        swEncrypt.Write(data)
                    End Using
                    encryptedContent = Convert.ToBase64String(ms.ToArray())
                End Using
            End Using

            ' Create PayLoadJson: the data alone, as the reader holds Key and IV itself.
            Dim json As String = "{""Data"":""" & encryptedContent & """}"


            Dim algorithm As JWT.Algorithms.IJwtAlgorithm = New HMACSHA256Algorithm()
            Dim serializer As JWT.IJsonSerializer = New JsonNetSerializer()
            Dim urlEncoder As JWT.IBase64UrlEncoder = New JwtBase64UrlEncoder()
            Dim encoder As IJwtEncoder = New JwtEncoder(algorithm, serializer, urlEncoder)
            ' The payload goes as a JSON object, signed with Key.
            Return encoder.Encode(JsonConvert.DeserializeObject(json), Key)
        End Using

    End Function

    Public Function DecryptJWT(jwt As String) As String

        Dim serializer = New JsonNetSerializer()
        Dim provider = New UtcDateTimeProvider()
        Dim validator As IJwtValidator = New JwtValidator(serializer, provider)
        Dim urlEncoder As IBase64UrlEncoder = New JwtBase64UrlEncoder()
        Dim algorithm As IJwtAlgorithm = New HMACSHA256Algorithm()
        Dim decoder As IJwtDecoder = New JwtDecoder(serializer, validator, urlEncoder, algorithm)
        Dim json = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(decoder.Decode(jwt, Key, True))

        Dim keyB64 = Convert.ToBase64String(Key)
        Dim ivB64 = Convert.ToBase64String(IV)

        Dim encryptedData = json("Data")

        Me.Key = Convert.FromBase64String(keyB64)
        Me.IV = Convert.FromBase64String(ivB64)
        Using aes As New AesManaged()
            aes.Key = Convert.FromBase64String(keyB64)
            aes.IV = Convert.FromBase64String(ivB64)
            Dim decryptor As ICryptoTransform = aes.CreateDecryptor(aes.Key, aes.IV)

            Using ms As New MemoryStream(Convert.FromBase64String(encryptedData))
                Using cryptoStream As New CryptoStream(ms, decryptor, CryptoStreamMode.Read)
                    Using srDecrypt As New StreamReader(cryptoStream)
                        Return srDecrypt.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using
    End Function
End Class

Public Class SpartModel
    Public Property Key() As Byte()
    Public Property IV() As Byte()
    Public Property Data() As Byte()
End Class

End Namespace
