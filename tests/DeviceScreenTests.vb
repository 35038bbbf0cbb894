Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Activation
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports Xunit

''' <summary>
''' The device screens' jobs (issue 9) through ServerFormDefaults, the class their forms call, since
''' the forms need a display. Each terminal is made as the proxy makes it on its first request.
''' </summary>
Public Class DeviceScreenTests
    Implements IDisposable

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "DeviceScreenTests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _devices As ServerFormDefaults

    Public Sub New()
        For Each sn In {"B2", "A1"}
            Dim terminal As New DeviceDataRepository(sn, _dir)
        Next
        _devices = New ServerFormDefaults(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Directory.Exists(_dir) Then Directory.Delete(_dir, True)
    End Sub

    <Fact>
    Public Sub SavedOptionsAreWhatTheProxyReads()
        Dim terminal As New DeviceDataRepository("A1", _dir)
        _devices.SaveOptions("A1", New Dictionary(Of String, String) From {{"TransFlag", "100000000001"}, {"Delay", "30"}})
        Assert.Equal("100000000001", terminal.GetOptionValue("TransFlag", False))
        Assert.Equal("30", terminal.GetOptionValue("Delay", False))
        Assert.Equal("30", _devices.GetOptions("A1").Single(Function(o) o.OptionName = "Delay").OptionValue)
        _devices.SetStatusOfAll(1)
        Assert.All(_devices.GetSerialNumbers(), Sub(sn) Assert.Equal("1", New DeviceDataRepository(sn, _dir).GetOptionValue("Status", False)))
    End Sub

    <Fact>
    Public Sub TheTreeListsTheTerminalsWithAFileAndADeletedOneIsGone()
        Directory.CreateDirectory(Path.Combine(_dir, "NoFile"))
        Assert.Equal({"A1", "B2"}, _devices.GetSerialNumbers())
        Assert.True(_devices.DeleteDevice("A1"))
        Assert.False(Directory.Exists(Path.Combine(_dir, "A1")))
        Assert.Equal({"B2"}, _devices.GetSerialNumbers())
    End Sub

    <Fact>
    Public Sub AddFormsSaveOnlyWhatTheirCheckAccepts()
        Assert.False(_devices.SaveMac("A1", "00:17:61:12:34:5"))
        Assert.True(_devices.SaveMac("A1", "00:17:61:12:34:56"))
        Assert.False(_devices.SaveProductionTime("A1", "not a date"))
        Assert.True(_devices.SaveProductionTime("A1", "2020-03-04 05:06:07"))
        Assert.False(_devices.SaveParameter("A1", "NoValue="))
        Assert.True(_devices.SaveParameter("A1", "~DeviceName=Gate"))
        Dim options = _devices.GetOptions("A1").ToDictionary(Function(o) o.OptionName, Function(o) o.OptionValue)
        Assert.Equal("00:17:61:12:34:56", options("MAC"))
        Assert.Equal("2020-03-04 05:06:07", options("ProductTime"))
        Assert.Equal("Gate", options("~DeviceName"))
        Assert.False(options.ContainsKey("NoValue"))
    End Sub

    <Fact>
    Public Sub ActivationCodesGoInTheActivationTableAndTheLicenceServerRefuses()
        _devices.SaveActivation("A1", "DEV-1", "")
        _devices.SaveActivation("A1", "DEV-1", "ACT-1")
        Dim rows = New DeviceDataRepository("A1", _dir).GetTable("Activation", "*").Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal("ACT-1", rows(0)("ActivatedCode"))
        Dim message As String = Nothing
        Assert.False(_devices.ActivateOnline("B2", message))
        Assert.Contains("refused", message)
        Assert.Null(_devices.GetActivation("B2"))
    End Sub

    <Fact>
    Public Sub ARedownloadIsOneQueuedCommandAndDeleteAllEmptiesTheTable()
        Dim command = _devices.GetCommand("A1")
        command.CreateCommandByTime(CommandsType.QueryAttLog, "2024-05-01 00:00:00", "2024-05-02 00:00:00")
        Dim queued = New DeviceDataRepository("A1", _dir).GetTableByStr("Command", "Select CAST(CommandValue AS TEXT) AS V From Command")
        Assert.Equal("C:1:DATA QUERY ATTLOG StartTime=2024-05-01 00:00:00" & vbTab & "EndTime=2024-05-02 00:00:00", queued.Rows.Cast(Of DataRow).Single()("V"))
        command.DeleteAllCommands()
        Assert.Equal(0, New DeviceDataRepository("A1", _dir).GetTable("Command", "*").Rows.Count)
    End Sub

    <Fact>
    Public Sub TheProxysAddressGoesToTheCheckedTerminalsOnly()
        Dim listener As New TcpListener(IPAddress.Loopback, 18127)
        listener.Start()
        Try
            TerminalSetup.Port = 18127
            Dim received = Task.Run(Function()
                                        Using client = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream())
                                            Return reader.ReadToEnd()
                                        End Using
                                    End Function)
            Dim machines As New List(Of FoundDeviceModel) From {
                New FoundDeviceModel With {.IPAddress = "127.0.0.1", .IsChecked = True},
                New FoundDeviceModel With {.IPAddress = "127.0.0.1"}}
            _devices.SendServerAddress(machines, New List(Of ServerParameterModel) From {
                New ServerParameterModel With {.ParamName = "IPAddress", .ParamValue = "127.0.0.1"},
                New ServerParameterModel With {.ParamName = "TCPPort", .ParamValue = "18121"}})
            Assert.Equal("ServerAddress=127.0.0.1" & vbLf & "ServerPort=18121" & vbLf, received.Result)
            Assert.Equal("Sent 127.0.0.1:18121", machines(0).Note)
            Assert.Null(machines(1).Note)
        Finally
            listener.Stop()
        End Try
    End Sub
End Class
