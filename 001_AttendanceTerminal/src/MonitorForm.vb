Partial Public Class MonitorForm

    Private _clientMonitor As ClientMonitor
    Private _hostWorker As HostWorker

    ''' <summary>
    ''' InitializeComponent must run before any control on the form is touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Starts the server and the client monitor; the log shows what the server reports.
    ''' </summary>
    Private Sub MonitorForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddHandler ServerHost.Logged, AddressOf ShowLog
        _hostWorker = New HostWorker()
        _hostWorker.NewThread.Start()
        _clientMonitor = New ClientMonitor()
        _clientMonitor.NewThread.Start()
    End Sub

    Private Sub MonitorForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler ServerHost.Logged, AddressOf ShowLog
        _hostWorker.Stop()
    End Sub

    ''' <summary>
    ''' Adds one line in its colour (an HTML colour code or name); called on the server's threads.
    ''' </summary>
    Private Sub ShowLog(colour As String, text As String)
        BeginInvoke(Sub()
                        txtLog.SelectionStart = txtLog.TextLength
                        txtLog.SelectionColor = LorbeTro.Utils.Tranfer.ToDrawingColor(colour)
                        txtLog.AppendText($"{Now:HH:mm:ss} {text}{vbLf}")
                    End Sub)
    End Sub

End Class
