Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports LorbeTro.Utils

''' <summary>
''' Finds the terminals on the proxy's LAN for the home page: the hosts of the /24 of the proxy's
''' IPAddress parameter that answer a ping and have a hardware address (LANHelper).
''' </summary>
Friend Class LanDeviceScanner
    Implements IFoundDeviceScanner

    Public Function FormatDeviceEndpoint(subNet As String, port As Integer) As String Implements IFoundDeviceScanner.FormatDeviceEndpoint
        Return $"{subNet}:{port}"
    End Function

    ''' <summary>Each terminal found, noted with the proxy's endpoint that it is to push to.</summary>
    Public Function ScanDevices() As List(Of FoundDeviceModel) Implements IFoundDeviceScanner.ScanDevices
        Dim parameters = New ProxyDataRepository(AppState.DataDirectory).GetServerParameters().ToDictionary(Function(p) p.ParamName, Function(p) p.ParamValue)
        Dim address = parameters("IPAddress")
        Dim prefix = address.Substring(0, address.LastIndexOf("."c))
        Return LANHelper.ScanAllDevicesOnLAN($"{prefix}.1-{prefix}.254").
            Select(Function(d) New FoundDeviceModel With {.IPAddress = d.Key.ToString(), .MAC = Tranfer.ToString(d.Value, ":"),
                .Note = FormatDeviceEndpoint(address, Check.ParserInt(parameters("TCPPort")))}).ToList()
    End Function
End Class
