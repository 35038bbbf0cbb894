Imports System.Threading

Partial Public Class PollingWorker

    Private _enabled As Boolean
    Private _syncRoot As Object

    Public Sub New()
        _enabled = EmbeddedPayload.mg(36964) <> 0
        _syncRoot = New Object
        ' The thread is created but not started. As a foreground thread it keeps the process
        ' alive until PollLoop returns.
        NewThread = New Thread(AddressOf PollLoop)
    End Sub

    Public Property NewThread As Thread

End Class
