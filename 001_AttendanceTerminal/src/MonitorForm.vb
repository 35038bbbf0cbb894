Partial Public Class MonitorForm

    Private _clientMonitor As ClientMonitor
    Private _hostWorker As HostWorker

    ''' <summary>
    ''' InitializeComponent must run before any control on the form is touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
