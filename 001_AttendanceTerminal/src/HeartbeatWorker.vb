Imports System.Threading
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Utils

Partial Friend Class HeartbeatWorker

    Public Sub New()
        ' The thread is created but not started; the owner must call Start.
        NewThread = New Thread(AddressOf HeartbeatLoop)
    End Sub

    Public Property NewThread As Thread

    Public Property Host As ServerHost

    ''' <summary>
    ''' Every second while the server runs: a terminal is online while its last request is no older
    ''' than its Delay option (seconds). Each change of state is reported and written to the
    ''' terminal's DeviceLog: the time, the state (1 online, 0 offline) and the seconds since the
    ''' terminal's last request. A terminal whose file is gone by its turn (deleted from the manager)
    ''' is skipped, so that the heartbeat never makes its file again.
    ''' </summary>
    Private Sub HeartbeatLoop()
        Host.Report("RequestColor", "Heartbeat worker started")
        Do While Host.IsRunning
            For Each sn In ServerHost.Terminals()
                If Not IO.File.Exists(IO.Path.Combine(AppState._databasePath, sn, $"SN{sn}.db")) Then Continue For
                Try
                    Dim device As New MachineOptionsRepository(sn)
                    Dim passed = CInt((Now - device.LastEventTime).TotalSeconds)
                    Dim state = If(passed <= device.Delay, 1, 0)
                    Dim last = device.GetTableByStr("DeviceLog", "Select LogState From DeviceLog Order By ID Desc Limit 1")
                    If last.Rows.Count > 0 AndAlso Check.ParserInt(last.Rows(0)(0)) = state Then Continue For
                    device.AddNew("DeviceLog", {"LogTime", "LogState", "PassedTime"}, {DateSupport.GetDateTimeString(Now), state, passed})
                    Host.Report(If(state = 1, "RequestColor", "ErrorColor"), $"{sn}: {If(state = 1, "online", "offline")}, last request {passed} s ago")
                Catch ex As Exception
                    Host.Report("ErrorColor", $"{sn}: heartbeat: {ex.Message}")
                End Try
            Next
            Thread.Sleep(1000)
        Loop
    End Sub

End Class

''' <summary>
''' The DeviceLog table of a terminal's file.
''' </summary>
Friend Class DeviceLogRepository
    Inherits DeviceDataRepository

    Public Sub New(serialNumber As String)
        MyBase.New(serialNumber, AppState._databasePath)
    End Sub
End Class
