Imports System.Threading

Partial Public Class HostWorker

    Private _serverHost As ServerHost

    Public Sub New()
        ' The thread is created but not started. As a foreground thread it keeps the process
        ' alive until RunHost returns.
        NewThread = New Thread(AddressOf RunHost)
    End Sub

    Public Property NewThread As Thread

End Class
