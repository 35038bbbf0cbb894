Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Activation
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports Xunit

''' <summary>
''' The device screens' jobs (issue 9) through their forms, on a data folder of their own with two
''' terminals made as the proxy makes them on their first request; the windows need a display (the
''' tests run under xvfb-run).
''' </summary>
Public Class DeviceScreenTests
    Inherits DataFolderTests

    Public Sub New()
        For Each sn In {"B2", "A1"}
            Dim terminal As New DeviceDataRepository(sn, _dir)
        Next
    End Sub

    ''' <summary>Once a modal window that answer accepts is open, answer acts on it.</summary>
    Private Shared Sub Answer(answer As Func(Of Form, Boolean))
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim modal = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                                   If modal IsNot Nothing AndAlso answer(modal) Then timer.Dispose()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Clicks Yes (or OK) in the message box that is open (Mono's MessageBox is a form).</summary>
    Private Shared Function ClickYes(box As Form) As Boolean
        Dim yes = box.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "OK")
        yes?.PerformClick()
        Return yes IsNot Nothing
    End Function

    Private Function OptionOf(sn As String, name As String) As String
        Return New DeviceDataRepository(sn, _dir).GetOptionValue(name, False)
    End Function

    Private Function Rows(sn As String, table As String) As DataRowCollection
        Return New DeviceDataRepository(sn, _dir).GetTable(table, "*").Rows
    End Function

    <Fact>
    Public Sub DeviceSettingsShowTheFirstTerminalAndSaveItsOptionsWhereTheProxyReadsThem()
        Using form As New DeviceSettingsForm()
            form.Show()
            PumpUntil(Function() form.txtSerialNumber.Text = "A1")
            Assert.Equal({"A1", "B2"}, form.tvDeviceTree.VisibleNodes.Select(Function(n) n.Name))
            Assert.Equal(15, form.Delay)
            Assert.Equal(7, form.TimeZoneIndex)
            form.chkOpLog.Checked = False
            form.Delay = 30
            form.btUpdateParams.PerformClick()
            Assert.Equal("101111111111", OptionOf("A1", "TransFlag"))
            Assert.Equal("30", OptionOf("A1", "Delay"))
            form.cmdDisconnectAll.PerformExecute()
            Assert.Equal({"1", "1"}, {OptionOf("A1", "Status"), OptionOf("B2", "Status")})
            Assert.Equal(1, form.StatusIndex)
        End Using
    End Sub

    <Fact>
    Public Sub TheInfoQueryIsQueuedDeleteAllEmptiesTheCommandsAndDeleteRemovesTheFolder()
        Using form As New DeviceSettingsForm()
            form.Show()
            PumpUntil(Function() form.txtSerialNumber.Text = "A1")
            Answer(AddressOf ClickYes)
            form.btGetProducTimeAndMac.PerformClick()
            Assert.Equal(1, Rows("A1", "Command").Count)
            Answer(AddressOf ClickYes)
            form.btDeleteAllCommand.PerformClick()
            Assert.Equal(0, Rows("A1", "Command").Count)
            Answer(AddressOf ClickYes)
            form.btDelete.PerformClick()
            Assert.False(Directory.Exists(Path.Combine(_dir, "A1")))
            Assert.Equal({"B2"}, form.tvDeviceTree.VisibleNodes.Select(Function(n) n.Name))
        End Using
    End Sub

    <Fact>
    Public Sub AddFormsSaveWhatTheirChecksAcceptAndRefuseTheRest()
        Using form As New AddMacForm With {.SerialNumber = "A1"}
            form.Show()
            form.txtMAC.Text = "00:17:61:12:34:56"
            form.btExecute.PerformClick()
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using
        Assert.Equal("00:17:61:12:34:56", OptionOf("A1", "MAC"))
        Dim devices As IDeviceService = New ServerFormDefaults()
        Assert.False(devices.SaveMac("B2", "00:17:61:12:34:5"))
        Assert.False(devices.SaveProductionTime("B2", "not a date"))
        Assert.True(devices.SaveProductionTime("B2", "2020-03-04 05:06:07"))
        Assert.False(devices.SaveParameter("B2", "NoValue="))
        Assert.True(devices.SaveParameter("B2", "DeviceName=Gate"))
        Assert.Equal({"", "2020-03-04 05:06:07", "Gate"}, {OptionOf("B2", "MAC"), OptionOf("B2", "ProductTime"), OptionOf("B2", "DeviceName")})
    End Sub

    <Fact>
    Public Sub ManualAndOnlineActivationShowTheLicenceServersRefusal()
        Using form As New DeviceSettingsForm()
            form.Show()
            PumpUntil(Function() form.txtSerialNumber.Text = "A1")
            Dim refusal As String = Nothing
            Answer(Function(modal)
                       Dim activation = TryCast(modal, ActivationForm)
                       If activation Is Nothing Then Return False
                       activation.DeviceActiveCode = " ACT-1 "
                       Answer(Function(box) box IsNot activation AndAlso ClickYes(box))
                       activation.btThucHien.PerformClick()
                       If activation.Visible AndAlso Not activation.IsActivated Then refusal = activation.StatusMessage
                       activation.btThoat.PerformClick()
                       Return True
                   End Function)
            form.cmdOfflineLicense.PerformExecute()
            Assert.Equal("The licence server refused the activation code of A1.", refusal)
            Assert.Equal(0, Rows("A1", "Activation").Count)
        End Using
        Using form As New ActivateAllDevicesForm With {.Devices = New List(Of String) From {"A1", "B2"}, .AutoActivate = True}
            form.Show()
            PumpUntil(Function() form.lstInfo.Items.Count = 2)
            Assert.Equal("B2: The licence server refused the activation of B2.", form.lstInfo.Items(1).Text)
        End Using
        Assert.Equal(0, Rows("B2", "Activation").Count)
    End Sub

    <Fact>
    Public Sub DeviceListSendsTheProxysAddressToTheCheckedTerminalsAndScansTheRangeGiven()
        Dim store As New ProxyDataRepository(_dir)
        store.SetServerParameter("IPAddress", "127.0.0.1")
        store.SetServerParameter("TCPPort", "18121")
        Dim listener As New TcpListener(IPAddress.Loopback, 18127)
        listener.Start()
        TerminalSetup.Port = 18127
        Dim received = Task.Run(Function()
                                    Using client = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream())
                                        Return reader.ReadToEnd()
                                    End Using
                                End Function)
        Dim machines As New List(Of FoundDeviceModel) From {
            New FoundDeviceModel With {.IPAddress = "127.0.0.1", .IsChecked = True},
            New FoundDeviceModel With {.IPAddress = "127.0.0.1"}}
        Try
            Using form As New DeviceListForm With {.Machines = machines}
                form.Show()
                form.btUpdateCloudServer.PerformClick()
                Assert.Equal("ServerAddress=127.0.0.1" & vbLf & "ServerPort=18121" & vbLf, received.Result)
                Assert.Equal({"Sent 127.0.0.1:18121", Nothing}, machines.Select(Function(m) m.Note))
                form.txtNetAddress.Text = "127.0.0.300"
                form.btScan.PerformClick()
                Assert.StartsWith("Not an address", form.lstInfo.Items.Cast(Of ListViewItem)().Last().Text)
                form.txtNetAddress.Text = "127.0.0.1-127.0.0.1"
                form.btScan.PerformClick()
                PumpUntil(Function() form.lstInfo.Items.Cast(Of ListViewItem)().Last().Text.EndsWith("found in 127.0.0.1-127.0.0.1."))
            End Using
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ARedownloadForAPeriodQueuesOneCommand()
        Using form As New AttendanceExportForm With {.Node = New TreeNode("A1") With {.Name = "A1"}}
            form.Show()
            form.cbTime.SelectedIndex = 1
            Assert.True(form.dtpStartDate.Enabled)
            form.dtpStartDate.Value = #2024-05-01#
            form.dtpEndDate.Value = #2024-05-02#
            form.btExecute.PerformClick()
            Assert.True(form.IsDone)
        End Using
        Dim queued = New DeviceDataRepository("A1", _dir).GetTableByStr("Command", "Select CAST(CommandValue AS TEXT) AS V, Sent From Command").Rows
        Assert.Equal(1, queued.Count)
        Assert.Equal("C:1:DATA QUERY ATTLOG StartTime=2024-05-01 00:00:00" & vbTab & "EndTime=2024-05-02 00:00:00", queued(0)("V"))
    End Sub
End Class
