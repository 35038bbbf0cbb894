Imports System.IO
Imports System.Threading
Imports Activation
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports LorbeTro.Server
Imports Newtonsoft.Json
Imports Xunit

''' <summary>
''' The manager's start, home page and info form (issue 7), on a data folder of their own; the
''' windows need a display (the tests run under xvfb-run).
''' </summary>
Public Class ViewTests

    ''' <summary>The proxy's side of the live feed: it records what the manager sends.</summary>
    Private Class ProxySocket
        Inherits WebSocket
        Public ReadOnly Received As New List(Of String)

        Public Sub New(request As IHttpRequest)
            MyBase.New(request)
            AddHandler Message, Sub(sender, e) Received.Add(e.Data)
        End Sub
    End Class

    <Fact>
    Public Sub StartShowsTheHomePageAndEachTabItsPage()
        NewDataFolder(18105)
        Using main As New MainNavigatorForm()
            main.Show()
            PumpUntil(Function() main.PageHome.Controls.Count = 1)
            Assert.IsType(Of EventHomeForm)(main.PageHome.Controls(0))
            ' A settings page's Cancel drops the edits and the page keeps its form.
            main.NavigatorMain.SelectedPage = main.PageParameters
            PumpUntil(Function() main.PageParameters.Controls.Count = 1)
            Dim parameters = DirectCast(main.PageParameters.Controls(0), ServerParametersForm)
            parameters.txtTCPPort.Text = "1"
            parameters.btCancel.PerformClick()
            Assert.Equal({parameters}, main.PageParameters.Controls.Cast(Of Control)())
            Assert.Equal("18105", parameters.txtTCPPort.Text)
            ' The service page's buttons run the home page's, which is hidden meanwhile.
            main.NavigatorMain.SelectedPage = main.PageWindowsService
            PumpUntil(Function() main.PageWindowsService.Controls.Count = 5)
            main.PageWindowsService.Controls.OfType(Of Button)().First().PerformClick()
            Assert.Contains("LorbeTroProxy cannot be controlled here", main.PageWindowsService.Controls(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub HomePageShowsTheProxysEventsInTheStoresColoursAndSendsItsCommands()
        NewDataFolder(18104).SetServerParameter("AttlogColor", "#123456")
        Using home As New EventHomeForm()
            home.Show()
            ' No proxy yet: the status says so at once.
            Assert.Contains("Stopped", home.lbServerStatus.Text)
            Dim proxy As ProxySocket = Nothing
            Dim listener As New WiseListener(New ServerInfomation With {.IPAddress = "127.0.0.1", .Port = 18104, .BufferSize = 8192, .ReceiveTimeout = 5000, .SendTimeout = 5000})
            AddHandler listener.OnContext, Sub(sender, e) proxy = New ProxySocket(e.Context.Request)
            Try
                PumpUntil(Function() home.lbServerStatus.Text.Contains("Running"))
                proxy.Send(JsonConvert.SerializeObject(New TextPayload("RequestColor|GET /iclock/cdata?SN=A1")), 1)
                proxy.Send(JsonConvert.SerializeObject(New TextPayload("AttlogColor|A1 ATTLOG: 1 2024-05-01 08:00:00")), 1)
                PumpUntil(Function() home.ListAttlog.Items.Count = 1)
                Assert.Equal("A1 ATTLOG: 1 2024-05-01 08:00:00", home.ListAttlog.Items(0).SubItems(1).Text)
                Assert.Equal(Drawing.ColorTranslator.FromHtml("#123456"), home.ListEvent.Items(1).ForeColor)
                home.chkShowRequest.Checked = False
                Assert.Equal(1, home.ListEvent.Items.Count)

                Using picture As New Drawing.Bitmap(4, 4), stream As New MemoryStream()
                    picture.Save(stream, Drawing.Imaging.ImageFormat.Png)
                    proxy.Send(JsonConvert.SerializeObject(New BinaryPayload With {.type = "7", .data = stream.ToArray()}), 1)
                End Using
                PumpUntil(Function() home.LstPhotos.Items.Count = 1)
                Assert.Equal("7", home.LstPhotos.Items(0).Text)

                ' A command of the CommandView goes to the proxy as a DeviceCommand.
                Dim handler = GetType(EventHomeForm).GetMethod("Command_CommandExecuted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                handler.Invoke(home, {Nothing, New CommandNodeEventArgs(New TreeNode("A1") With {.Name = "A1"}) With {.CmdType = CommandsType.Reboot}})
                PumpUntil(Function() proxy.Received.Count = 1)
                Assert.Equal("{""Action"":""Reboot"",""DeviceCoded"":""A1""}", proxy.Received(0))
            Finally
                listener.Stop()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CommandViewRaisesItsButtonsCommandForItsNode()
        Dim node As New TreeNode("A1")
        Dim raised As CommandNodeEventArgs = Nothing
        Using form As New Form(), view As New CommandView With {.Node = node}
            form.Controls.Add(view)
            form.Show()
            AddHandler view.CommandExecuted, Sub(sender, e) raised = e
            view.btDelUserCmd.PerformClick()
        End Using
        Assert.Same(node, raised.Node)
        Assert.Equal(CommandsType.DeleteUser, raised.CmdType)
    End Sub

    <Fact>
    Public Sub DeviceTreeListsTheTerminalsThatHaveAFile()
        NewDataFolder(18107)
        Dim terminal As New DeviceDataRepository("A1", AppState.DataDirectory)
        Directory.CreateDirectory(Path.Combine(AppState.DataDirectory, "B2"))
        Using form As New Form(), tree As New DeviceTreePanel()
            form.Controls.Add(tree)
            form.Show()
            Dim root = tree.tvDev.TreeView.Nodes(0)
            Assert.Equal("0", root.Name)
            Assert.Equal({"A1"}, root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name))
        End Using
    End Sub

    <Fact>
    Public Sub InfoFormListsTheDevicesActivationAndStaysOpenWhileBusy()
        Using info As New InfoForm With {.InfoTitle = "A1", .DeviceCode = "C0DE", .IsTrialMode = True}
            info.Show()
            Assert.Equal({"A1", "C0DE", "Trial"}, info.lstInfo.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
            info.IsBusy = True
            info.btExit.PerformClick()
            Assert.True(info.Visible)
            info.IsBusy = False
            info.btExit.PerformClick()
            Assert.False(info.Visible)
        End Using
    End Sub

End Class

''' <summary>What the manager's tests share.</summary>
Friend Module ViewTestSupport
    ''' <summary>A fresh data folder whose store names 127.0.0.1 and port as the proxy's.</summary>
    Friend Function NewDataFolder(port As Integer) As ProxyDataRepository
        AppState.DataDirectory = Path.Combine(Path.GetTempPath(), "viewtests-" & Guid.NewGuid().ToString("N"))
        Dim store As New ProxyDataRepository(AppState.DataDirectory)
        store.SetServerParameter("IPAddress", "127.0.0.1")
        store.SetServerParameter("TCPPort", port.ToString())
        Return store
    End Function

    ''' <summary>Runs the window messages until done holds, for up to 10 s.</summary>
    Friend Sub PumpUntil(done As Func(Of Boolean))
        Dim deadline = Now.AddSeconds(10)
        Do Until done()
            Assert.True(Now < deadline, "timed out")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub
End Module

''' <summary>A test class on a data folder of its own, deleted after each test.</summary>
Public MustInherit Class DataFolderTests
    Implements IDisposable

    Protected ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "viewtests-" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        AppState.DataDirectory = _dir
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Directory.Exists(_dir) Then Directory.Delete(_dir, True)
    End Sub
End Class
