' Stand-in for the online licence server that the manager's activation asks (these machines have
' none): it always refuses, and grants no activation code.
Public Class LicenseServer
    ''' <summary>
    ''' The activation code granted for the terminal, or "" with the refusal in message.
    ''' </summary>
    Public Function Activate(serialNumber As String, deviceCode As String, ByRef message As String) As String
        message = $"The licence server refused the activation of {serialNumber}."
        Return ""
    End Function
End Class
