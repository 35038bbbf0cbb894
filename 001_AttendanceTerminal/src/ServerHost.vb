Imports System.Threading
Imports LorbeTro.Server
Imports LorbeTro.Utils
Imports Newtonsoft.Json

Partial Public Class ServerHost

    Private _listener As IWiseListener
    Private _serverThread As Thread
    Private _isRunning As Boolean
    Private _pollingWorker As PollingWorker
    Private _syncWorker As SyncWorker
    Private _periodicSync As PeriodicSyncRepository
    Private _heartbeatWorker As HeartbeatWorker
    ''' <summary>
    ''' Shared, so every ServerHost instance sees one start time.
    ''' </summary>
    Private Shared _startTime As Date

    ''' <summary>
    ''' This thread is not created by ServerHost itself; it stays Nothing until it is assigned.
    ''' </summary>
    Public Property NewThread As Thread

    ''' <summary>
    ''' Raised for each event that the proxy reports: its colour (an HTML colour code or name, from
    ''' the server parameter that names the kind of event) and its text.
    ''' </summary>
    Public Shared Event Logged As Action(Of String, String)

    Private _proxy As ProxyMainRepository
    Private _parameters As Dictionary(Of String, String)

    ''' <summary>
    ''' Reads the server parameters from the proxy's store and starts the listener on their port.
    ''' </summary>
    Public Sub Start()
        _startTime = Now
        _proxy = New ProxyMainRepository()
        _parameters = _proxy.GetServerParameters().ToDictionary(Function(p) p.ParamName, Function(p) p.ParamValue)
        WseShared.LimitedCPU = Check.ParserInt(_parameters("LimitedCPU"))
        Dim value = Function(name As String, fallback As String) If(_parameters.ContainsKey(name), _parameters(name), fallback)
        Dim info As New ServerInfomation With {
            .IPAddress = _parameters("IPAddress"), .Port = Check.ParserInt(_parameters("TCPPort")),
            .IsSSL = Check.ParserBool(_parameters("IsSSL")), .ServerName = _parameters("ServerName"),
            .Company = _parameters("Company"), .Developer = _parameters("Developer"),
            .LimitedCPU = WseShared.LimitedCPU, .BufferSize = Check.ParserInt(value("BufferSize", "65536")),
            .ReceiveTimeout = Check.ParserInt(value("ReceiveTimeout", "0")), .SendTimeout = Check.ParserInt(value("SendTimeout", "0")),
            .TimeOutWebsocket = Check.ParserBool(value("TimeOutWebsocket", "0"))}
        _listener = New WiseListener(info)
        AddHandler _listener.OnContext, AddressOf OnContext
        AddHandler _listener.OnError, Sub(sender, e) Report("ErrorColor", e.Message)
        _isRunning = True
        Report("RequestColor", $"{info.ServerName}: listener started on port {info.Port}")
        StartWorkers()
    End Sub

    ''' <summary>
    ''' A manager's WebSocket joins the managers that are sent each event; any other request is a
    ''' terminal's, served by an HttpRequestHandler.
    ''' </summary>
    Private Sub OnContext(sender As Object, e As ContextEventArgs)
        Dim request = e.Context.Request
        If request.IsWebSocketRequest Then
            ManagerRegistry.Add(New ManagerSocket(request, Me))
            Report("RequestColor", $"Manager connected from {request.RemoteEndPoint}")
            Return
        End If
        Try
            Dim handler As New HttpRequestHandler With {.Request = request, .Host = Me}
            handler.Handle()
        Catch ex As Exception
            Report("ErrorColor", $"{request.RawUrl}: {ex.Message}")
        Finally
            request.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the text in the monitor in the colour that the server parameter named by kind holds
    ''' (RequestColor, ErrorColor, AttlogColor, ...), and sends it to every connected manager.
    ''' </summary>
    Friend Sub Report(kind As String, text As String)
        Dim colour As String = Nothing
        If _parameters Is Nothing OrElse Not _parameters.TryGetValue(kind, colour) Then colour = "Black"
        RaiseEvent Logged(colour, text)
        ' To the managers as TextPayload: {"type":"Buffer","data":"<kind>|<text>"}, kind being the
        ' name of the event's colour parameter, e.g. "AttlogColor|A1 ATTLOG: 1 2024-05-01 08:00:00".
        ManagerRegistry.SendToAll(JsonConvert.SerializeObject(New With {.type = "Buffer", .data = kind & "|" & text}))
    End Sub

    ''' <summary>
    ''' Stops the listener; requests that are being served end on their own.
    ''' </summary>
    Public Sub [Stop]()
        _isRunning = False
        _listener?.Stop()
    End Sub
End Class
