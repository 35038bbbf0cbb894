' Once a second, removes from ManagerRegistry.Managers every manager whose Connected is False,
' under the registry's lock. The loop never ends; MonitorForm starts this thread as a background
' thread, so it does not hold the process open.
Imports System.Threading

Partial Friend Class ClientMonitor

    Private _syncRoot As Object

    Public Sub New()
        _syncRoot = New Object
        NewThread = New Thread(AddressOf WatchClients)
    End Sub

    Public Property NewThread As Thread

    ''' <summary>
    ''' Every second, drops the connected managers whose connection is gone.
    ''' </summary>
    Private Sub WatchClients()
        Do
            ManagerRegistry.DropGone()
            Thread.Sleep(1000)
        Loop
    End Sub

End Class

Partial Friend Module ManagerRegistry

    Friend Sub DropGone()
        SyncLock _syncRoot
            Managers.RemoveAll(Function(item) Not item.Connected)
        End SyncLock
    End Sub

End Module
