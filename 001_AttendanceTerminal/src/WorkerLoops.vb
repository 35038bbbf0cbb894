Imports LorbeTro.LocalDatabase

' The loops that the workers' threads run. Their bodies come with the workers (main database,
' sync, heartbeat, polling, client monitor); until then each returns at once.

Partial Friend Class ClientMonitor
    Private Sub WatchClients()
    End Sub
End Class

Partial Friend Class HeartbeatWorker
    Private Sub HeartbeatLoop()
    End Sub
End Class

Partial Friend Class SyncWorker
    Private Sub SyncLoop()
    End Sub
End Class

Partial Public Class PollingWorker
    Private Sub PollLoop()
    End Sub
End Class

Partial Friend Class PeriodicSyncRepository
    Private Sub PeriodicLoop()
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
