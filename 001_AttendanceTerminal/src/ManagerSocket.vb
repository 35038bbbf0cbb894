Imports LorbeTro.Models
Imports LorbeTro.Server
Imports Newtonsoft.Json

''' <summary>
''' A manager connected over WebSocket to the proxy's port. It is sent each event that the proxy
''' reports (ServerHost.Report); what it sends back is a DeviceCommand,
''' {"Action":"Reboot","DeviceCoded":"<serial number>"}, which queues that command (a CommandsType
''' name) for the terminal.
''' </summary>
Friend Class ManagerSocket
    Inherits WebSocket
    Implements IManagerSocket

    Private ReadOnly _host As ServerHost

    Public Sub New(request As IHttpRequest, host As ServerHost)
        MyBase.New(request)
        _host = host
    End Sub

    Public Sub SendText(message As String) Implements IManagerSocket.Send
        Send(message, 1)
    End Sub

    ''' <summary>
    ''' False once the connection is closed, by either side, or a send has failed.
    ''' </summary>
    Public ReadOnly Property Connected As Boolean Implements IManagerSocket.Connected
        Get
            Return Request.SocketClient.Connected
        End Get
    End Property

    Private Sub OnDeviceCommand(sender As Object, e As MessageEventArgs) Handles MyBase.Message
        Try
            Dim command = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(e.Data)
            Dim device As New MachineOptionsRepository(command("DeviceCoded"))
            Dim created = device.Command.CreateControlCommand(CType([Enum].Parse(GetType(CommandsType), command("Action"), True), CommandsType))
            _host.Report("CreateCmdColor", $"{device.SerialNumber}: {created.CommandValue}")
        Catch ex As Exception
            _host.Report("ErrorColor", $"Manager's command {e.Data}: {ex.Message}")
        End Try
    End Sub
End Class

Partial Friend Module ManagerRegistry

    Friend Sub Add(item As IManagerSocket)
        SyncLock _syncRoot
            Managers.Add(item)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Sends the message to every connected manager; one that is gone is left for the client
    ''' monitor to drop.
    ''' </summary>
    Friend Sub SendToAll(message As String)
        SyncLock _syncRoot
            For Each item In Managers
                Try
                    item.Send(message)
                Catch ex As Exception
                End Try
            Next
        End SyncLock
    End Sub

End Module
