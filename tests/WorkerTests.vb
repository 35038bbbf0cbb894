Imports System.IO
Imports System.Net
Imports System.Threading
Imports Attendance.Terminal
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports Xunit

''' <summary>
''' The proxy started as the program starts it, with its workers, on a temp data folder; the main
''' database is a SQL Server at 127.0.0.1 that is not there, and fails within a second.
''' </summary>
Public Class WorkerFixture
    Implements IDisposable

    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "workertests-" & Guid.NewGuid().ToString("N"))
    Public Const Url As String = "http://127.0.0.1:18143"
    Friend ReadOnly Host As New ServerHost()
    Private ReadOnly _log As New List(Of String)

    Public Sub New()
        AppState._databasePath = DataFolder
        AppState._proxyStorePath = DataFolder
        Dim store As New ProxyDataRepository(DataFolder)
        store.SetServerParameter("IPAddress", "127.0.0.1")
        store.SetServerParameter("TCPPort", "18143")
        store.SetServerParameter("LimitedCPU", "100")
        For Each p In New String()() {({"DataType", "1"}), ({"ConnSQLType", "1"}), ({"SQLServer", "127.0.0.1,18149;Connect Timeout=1"})}
            store.Update("DatabaseParameters", "ParamValue", p(1), "ParamName", p(0))
        Next
        AddHandler ServerHost.Logged, AddressOf Logged
        Host.Start()
    End Sub

    Private Sub Logged(colour As String, text As String)
        SyncLock _log
            _log.Add(text)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Waits up to 10 s for a line of the monitor's log, from the given index on, that matches;
    ''' returns its index.
    ''' </summary>
    Public Function WaitForLog(pattern As String, Optional from As Integer = 0) As Integer
        For i = 1 To 100
            SyncLock _log
                Dim index = _log.FindIndex(from, Function(l) Text.RegularExpressions.Regex.IsMatch(l, pattern))
                If index >= 0 Then Return index
            End SyncLock
            Thread.Sleep(100)
        Next
        Throw New TimeoutException(pattern)
    End Function

    Public Function Send(path As String, Optional body As String = Nothing) As String
        Using client As New WebClient()
            Return If(body Is Nothing, client.DownloadString(Url & path), client.UploadString(Url & path, body))
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler ServerHost.Logged, AddressOf Logged
        Host.Stop()
    End Sub
End Class

Public Class WorkerTests
    Implements IClassFixture(Of WorkerFixture)

    Private ReadOnly _proxy As WorkerFixture

    Public Sub New(proxy As WorkerFixture)
        _proxy = proxy
    End Sub

    Private Function Terminal(sn As String) As DeviceDataRepository
        Return New DeviceDataRepository(sn, _proxy.DataFolder)
    End Function

    <Fact>
    Public Sub AttendanceUploadIsQueuedForTheMainDatabaseWhoseFailureIsReportedWhileTheTerminalKeepsTheRows()
        Assert.Equal("OK: 2", _proxy.Send("/iclock/cdata?SN=WQ1&table=ATTLOG&Stamp=1", $"1{vbTab}2024-05-01 08:00:00{vbTab}0{vbTab}1{vbLf}2{vbTab}2024-05-01 08:01:00{vbTab}0{vbTab}1{vbLf}"))
        _proxy.WaitForLog("^Main database: AttLog not written: ")
        Assert.Equal(2, Terminal("WQ1").DCount("AttLog", "ID"))
    End Sub

    <Fact>
    Public Sub SilentTerminalIsLoggedOfflineWithADeviceLogRowAndOnlineOnItsNextRequest()
        _proxy.Send("/iclock/cdata?SN=WH1&options=all")
        Terminal("WH1").SaveOption("Delay", "1", False)
        Dim offline = _proxy.WaitForLog("^WH1: offline, last request ")
        Terminal("WH1").SaveOption("Delay", "60", False)
        _proxy.Send("/iclock/getrequest?SN=WH1")
        _proxy.WaitForLog("^WH1: online, ", offline)
        Dim log = Terminal("WH1").GetTableByStr("DeviceLog", "Select LogState, PassedTime From DeviceLog Order By ID Desc Limit 2")
        Assert.Equal({1L, 0L}, log.Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))))
        Assert.True(CLng(log.Rows(1)(1)) > 1)
    End Sub

    <Fact>
    Public Sub SyncRunWithUsersHandedInQueuesOneUserCommandPerTerminal()
        _proxy.Send("/iclock/cdata?SN=WS1&options=all")
        _proxy.Send("/iclock/cdata?SN=WS2&options=all")
        Dim sync As New SyncWorker({New UserModel With {.Pin = "42", .Name = "Ann"}}.ToList()) With {.Host = _proxy.Host}
        sync.NewThread.Start()
        sync.NewThread.Join()
        For Each sn In {"WS1", "WS2"}
            Assert.Equal($"C:1:DATA UPDATE USERINFO PIN=42{vbTab}Name=Ann{vbTab}Pri=0{vbTab}Passwd={vbTab}Card={vbTab}Grp=0{vbTab}TZ={vbTab}Verify=0{vbTab}ViceCard=" & vbLf, _proxy.Send($"/iclock/getrequest?SN={sn}"))
        Next
    End Sub

    <Fact>
    Public Sub PeriodicSyncRunsASyncEveryInterval()
        ' The interval (minutes) comes from the hidden-value stand-in: 0 here, so a run comes every tick.
        Dim periodic As New PeriodicSyncRepository With {.Host = _proxy.Host}
        Dim interval = GetType(PeriodicSyncRepository).GetField("_interval", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        interval.SetValue(periodic, 0)
        periodic.NewThread.IsBackground = True
        periodic.NewThread.Start()
        Dim started = _proxy.WaitForLog("^Periodic sync started: every 0 minutes$")
        _proxy.WaitForLog("^Sync worker started$", _proxy.WaitForLog("^Sync worker started$", started) + 1)
        interval.SetValue(periodic, 60)
    End Sub

    <Fact>
    Public Sub PollingReadsEachTerminalThroughTheSdkAndReportsOneThatCannotBeReached()
        Dim terminal As New Sockets.TcpListener(IPAddress.Loopback, 18148)
        terminal.Start()
        Try
            Dim polling As New PollingWorker With {.Host = _proxy.Host}
            polling.Machines.Add(New ZkemMachineModel With {.SerialNumber = "WP1", .IPAddress = "127.0.0.1", .Port = 18148})
            polling.Machines.Add(New ZkemMachineModel With {.SerialNumber = "WP2", .IPAddress = "127.0.0.1", .Port = 18147})
            polling.NewThread.IsBackground = True
            polling.NewThread.Start()
            _proxy.WaitForLog("^WP1 \(127.0.0.1:18148\) polled: 0 attendance records$")
            _proxy.WaitForLog("^WP2 \(127.0.0.1:18147\) not reached$")
        Finally
            terminal.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ClientMonitorDropsAManagerWhoseConnectionIsGone()
        Dim monitor As New ClientMonitor()
        monitor.NewThread.IsBackground = True
        monitor.NewThread.Start()
        Dim others = ManagerRegistry.Managers.ToArray()
        Dim mine As IManagerSocket
        Using manager As New Sockets.TcpClient("127.0.0.1", 18143)
            Dim upgrade = Text.Encoding.ASCII.GetBytes("GET / HTTP/1.1" & vbCrLf & "Host: 127.0.0.1" & vbCrLf & "Upgrade: websocket" & vbCrLf & "Connection: Upgrade" & vbCrLf &
                                                      "Sec-WebSocket-Key: dGhlIHNhbXBsZSBub25jZQ==" & vbCrLf & "Sec-WebSocket-Version: 13" & vbCrLf & vbCrLf)
            manager.GetStream().Write(upgrade, 0, upgrade.Length)
            _proxy.WaitForLog("^Manager connected from ")
            mine = ManagerRegistry.Managers.ToArray().Except(others).Single()
            Thread.Sleep(1500)
            Assert.Contains(mine, ManagerRegistry.Managers.ToArray())
        End Using
        For i = 1 To 50
            If Not ManagerRegistry.Managers.ToArray().Contains(mine) Then Return
            Thread.Sleep(100)
        Next
        Assert.DoesNotContain(mine, ManagerRegistry.Managers.ToArray())
    End Sub

End Class
