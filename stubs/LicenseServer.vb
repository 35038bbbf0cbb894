' Stand-in for the online licence server that the manager's activation asks (these machines have
' none): it always refuses, grants no activation code and accepts none typed.
Public Class LicenseServer
    ''' <summary>
    ''' The activation code granted for the terminal, or "" with the refusal in message.
    ''' </summary>
    Public Function Activate(serialNumber As String, deviceCode As String, ByRef message As String) As String
        message = $"The licence server refused the activation of {serialNumber}."
        Return ""
    End Function

    ''' <summary>
    ''' Whether the activation code typed for the terminal is valid; if not, the refusal in message.
    ''' </summary>
    Public Function Verify(serialNumber As String, deviceCode As String, activatedCode As String, ByRef message As String) As Boolean
        message = $"The licence server refused the activation code of {serialNumber}."
        Return False
    End Function
End Class
