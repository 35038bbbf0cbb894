Namespace LorbeTro.Models
    ''' <summary>
    ''' A terminal found on the LAN, one row of the manager's "Devices in LAN" list.
    ''' </summary>
    Public Class FoundDeviceModel
        Public Property IsChecked As Boolean
        Public Property IPAddress As String
        Public Property MAC As String
        Public Property Note As String
    End Class
End Namespace
