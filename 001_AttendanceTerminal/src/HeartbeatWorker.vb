Imports System.Threading

Partial Friend Class HeartbeatWorker

    Public Sub New()
        ' The thread is created but not started; the owner must call Start.
        NewThread = New Thread(AddressOf HeartbeatLoop)
    End Sub

    Public Property NewThread As Thread

End Class
