' Extends MachineModel with polling through the zkemkeeper SDK. Poll connects to IPAddress and
' Port, reads every general log record into an AttLogModel, and disconnects. PollingWorker calls
' it each minute.
Imports LorbeTro.Models

Friend Class ZkemMachineModel
    Inherits MachineModel

    Private _device As zkemkeeper.CZKEMClass

    Public Sub New()
        MyBase.MachineID = EmbeddedPayload.mg(37112)
    End Sub

    ''' <summary>
    ''' Connects through the SDK, reads the terminal's attendance records and disconnects; Nothing
    ''' when the terminal cannot be reached.
    ''' </summary>
    Friend Function Poll() As List(Of AttLogModel)
        ' The SDK object is created on the first poll and reused after that.
        If _device Is Nothing Then _device = New zkemkeeper.CZKEMClass
        ' Nothing means the terminal was not reached, and PollingWorker reports it that way; a
        ' failed read still returns an empty list.
        If Not _device.Connect_Net(IPAddress, Port) Then Return Nothing
        Dim logs As New List(Of AttLogModel)
        Dim pin As String = "", verify, state, year, month, day, hour, minute, second, workcode As Integer
        If _device.ReadGeneralLogData(MachineID) Then
            Do While _device.SSR_GetGeneralLogData(MachineID, pin, verify, state, year, month, day, hour, minute, second, workcode)
                ' Date and time parts are zero-padded, so hour 8, minute 5, second 3 end as
                ' 08:05:03.
                logs.Add(New AttLogModel With {.Pin = pin, .TimeStr = $"{year:0000}-{month:00}-{day:00} {hour:00}:{minute:00}:{second:00}", .Status = state, .Verify = verify, .Workcode = workcode})
            Loop
        End If
        _device.Disconnect()
        Return logs
    End Function

End Class
