Imports System.Threading

Partial Friend Class ClientMonitor

    Private _syncRoot As Object

    Public Sub New()
        _syncRoot = New Object
        ' The thread is created but not started; the owner must call Start.
        NewThread = New Thread(AddressOf WatchClients)
    End Sub

    Public Property NewThread As Thread

End Class
