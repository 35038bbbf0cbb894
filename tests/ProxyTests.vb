Imports System.IO
Imports System.Net
Imports System.Net.WebSockets
Imports System.Text
Imports System.Threading
Imports Attendance.Terminal
Imports LorbeTro.DeviceCommand
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports Xunit

''' <summary>
''' The proxy as the program starts it (ServerHost on its parameters' port, a temp data folder),
''' with the terminal's part played over HTTP on 127.0.0.1.
''' </summary>
Public Class ProxyFixture
    Implements IDisposable

    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "proxytests-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly BaseUrl As String = "http://127.0.0.1:18092"
    Private ReadOnly _host As New ServerHost()

    Public Sub New()
        AppState._databasePath = DataFolder
        AppState._proxyStorePath = DataFolder
        Dim store As New ProxyDataRepository(DataFolder)
        store.SetServerParameter("IPAddress", "127.0.0.1")
        store.SetServerParameter("TCPPort", "18092")
        store.SetServerParameter("LimitedCPU", "100")
        _host.Start()
        For i = 1 To 50
            Try
                Using client As New Sockets.TcpClient("127.0.0.1", 18092)
                End Using
                Exit For
            Catch ex As Sockets.SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _host.Stop()
    End Sub
End Class

Public Class ProxyTests
    Implements IClassFixture(Of ProxyFixture)

    Private ReadOnly _proxy As ProxyFixture

    Public Sub New(proxy As ProxyFixture)
        _proxy = proxy
    End Sub

    Private Function Send(path As String, Optional body As String = Nothing) As String
        Using client As New WebClient()
            Return If(body Is Nothing, client.DownloadString(_proxy.BaseUrl & path), client.UploadString(_proxy.BaseUrl & path, body))
        End Using
    End Function

    Private Function Terminal(sn As String) As DeviceDataRepository
        Return New DeviceDataRepository(sn, _proxy.DataFolder)
    End Function

    <Fact>
    Public Sub HandshakeOfANewTerminalCreatesItsFileAndAnswersItsOptions()
        Dim answer = Send("/iclock/cdata?SN=HS1&options=all&pushver=2.4.1")
        Assert.StartsWith("GET OPTION FROM: HS1", answer)
        Assert.Contains("ATTLOGStamp=0", answer)
        Assert.Contains("Delay=15", answer)
        Assert.True(File.Exists(Path.Combine(_proxy.DataFolder, "HS1", "SNHS1.db")))
    End Sub

    <Fact>
    Public Sub AttendanceUploadStoresEachLineAnswersTheCountAndAdvancesTheStamp()
        Dim answer = Send("/iclock/cdata?SN=AT1&table=ATTLOG&Stamp=9", $"1{vbTab}2024-05-01 08:00:00{vbTab}0{vbTab}1{vbLf}2{vbTab}2024-05-01 08:01:00{vbTab}0{vbTab}1{vbLf}")
        Assert.Equal("OK: 2", answer)
        Assert.Equal(2, Terminal("AT1").DCount("AttLog", "ID"))
        Assert.Equal("2024-05-01 08:01:00", Terminal("AT1").GetData("AttLog", "TimeStr", "Pin", "2"))
        Assert.Equal("9", Terminal("AT1").GetOptionValue("Stamp", False))
    End Sub

    <Fact>
    Public Sub UserOfAnOperationLogLandsInUserInfoOnce()
        Dim body = $"USER PIN=7{vbTab}Name=Ann Lee{vbTab}Pri=0{vbTab}Grp=1{vbLf}FP PIN=7{vbTab}FID=1{vbTab}Size=8{vbTab}Valid=1{vbTab}TMP=AAECAwQFBgc={vbLf}"
        Send("/iclock/cdata?SN=OP1&table=OPERLOG&OpStamp=5", body)
        Assert.Equal("OK: 2", Send("/iclock/cdata?SN=OP1&table=OPERLOG&OpStamp=6", body))
        Dim users = Terminal("OP1").GetTable("UserInfo", "*")
        Assert.Equal(1, users.Rows.Count)
        Assert.Equal("Ann Lee", users.Rows(0)("Name"))
        Assert.Equal({0, 1, 2, 3, 4, 5, 6, 7}, DirectCast(Terminal("OP1").GetData("Fingerprint", "Tmp", "Pin", "7"), Byte()).Select(Function(b) CInt(b)))
    End Sub

    <Fact>
    Public Sub QueuedCommandIsHandedOutOnceAndItsResultStored()
        Send("/iclock/cdata?SN=CM1&options=all")
        Dim queued = New Command("CM1", _proxy.DataFolder).CreateControlCommand(CommandsType.Reboot)
        Assert.Equal($"C:{queued.ID}:REBOOT" & vbLf, Send("/iclock/getrequest?SN=CM1"))
        Assert.Equal("OK", Send("/iclock/getrequest?SN=CM1"))
        Assert.Equal("OK", Send("/iclock/devicecmd?SN=CM1", $"ID={queued.ID}&Return=0&CMD=REBOOT"))
        Assert.Contains("""Return"":0", Terminal("CM1").GetData("Command", "CommandObject", "ID", queued.ID).ToString())
    End Sub

    <Fact>
    Public Sub RequestWithoutSerialNumberStoresNothing()
        Dim before = Directory.GetDirectories(_proxy.DataFolder).Length
        Dim refused = Assert.Throws(Of WebException)(Function() Send("/iclock/cdata?table=ATTLOG&Stamp=1", $"1{vbTab}2024-05-01 08:00:00"))
        Assert.Equal(HttpStatusCode.BadRequest, DirectCast(refused.Response, HttpWebResponse).StatusCode)
        Assert.Equal(before, Directory.GetDirectories(_proxy.DataFolder).Length)
    End Sub

    <Fact>
    Public Sub ManagerIsSentEachEventAndItsDeviceCommandIsQueued()
        Using manager As New ClientWebSocket()
            manager.ConnectAsync(New Uri("ws://127.0.0.1:18092/"), CancellationToken.None).Wait()
            Send("/iclock/cdata?SN=WS1&options=all")
            Dim buffer(65535) As Byte, message = ""
            Do Until message.Contains("SN=WS1")
                Dim received = manager.ReceiveAsync(New ArraySegment(Of Byte)(buffer), CancellationToken.None).Result
                message = Encoding.UTF8.GetString(buffer, 0, received.Count)
            Loop
            Assert.Equal("{""type"":""Buffer"",""data"":""RequestColor|GET /iclock/cdata?SN=WS1&options=all""}", message)
            Dim command = Encoding.UTF8.GetBytes("{""Action"":""Reboot"",""DeviceCoded"":""WS1""}")
            manager.SendAsync(New ArraySegment(Of Byte)(command), WebSocketMessageType.Text, True, CancellationToken.None).Wait()
            Dim poll = "OK"
            For i = 1 To 50
                poll = Send("/iclock/getrequest?SN=WS1")
                If poll <> "OK" Then Exit For
                Thread.Sleep(100)
            Next
            Assert.Matches("^C:\d+:REBOOT\n$", poll)
        End Using
    End Sub

End Class
