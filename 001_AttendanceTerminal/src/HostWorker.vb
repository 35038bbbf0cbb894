Imports System.Threading

Partial Public Class HostWorker

    Private _serverHost As ServerHost

    Public Sub New()
        ' The thread is created but not started. As a foreground thread it keeps the process
        ' alive until RunHost returns.
        NewThread = New Thread(AddressOf RunHost)
    End Sub

    Public Property NewThread As Thread

    ''' <summary>
    ''' Starts the server; it returns once the listener is started, which works on its own threads.
    ''' </summary>
    Private Sub RunHost()
        _serverHost = New ServerHost()
        Try
            _serverHost.Start()
        Catch ex As Exception
            _serverHost.Report("ErrorColor", "The server did not start: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the server and all that it started.
    ''' </summary>
    Public Sub [Stop]()
        _serverHost?.Stop()
    End Sub

End Class
