Imports System.Security.Cryptography

Namespace LorbeTro.Utils
Partial Public Class Coder

    ''' <summary>
    ''' These are filled once by the shared constructor in Coder.Raw.vb.
    ''' </summary>
    Private Shared SaltString As String
    Private Shared HashString As String
    Private Shared SecretString As String

    ''' <summary>
    ''' Set per instance from the shared strings; DecryptString turns them into ASCII bytes.
    ''' </summary>
    Private Property SaltKey As String
    Private Property SaltIV As String
    Private Property Password As String

End Class
End Namespace
