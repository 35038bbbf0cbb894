Imports ComponentFactory.Krypton.Toolkit
Imports System.Threading.Thread
Imports LorbeTro.Models
Imports LorbeTro.LocalDatabase
Imports MainDAO = LorbeTro.MainDatabase.DAO
Imports LorbeTro.DeviceCommand
Partial Public Class EventHomeForm : Inherits LorbeTro.Controls.WseChildForm
    Implements IEditableItem

    '----------------IP Server-------------------------
    Private ServerPort As Integer
    Dim socketserver As WebSocket4Net.WebSocket


    Public Sub New()
        InitializeComponent()
        Me.Icon = Icon.FromHandle(ResourceAccess.home16.GetHicon)
        Me.Text = Localizer.Localize(824, "Events - Home page")

        ' Called after InitializeComponent so that the controls created by the designer already
        ' exist.
        SetButtonTexts()


        lbServerStatus.Values.Text = Localizer.Localize(234, "Server status:")
        ' The label always starts as stopped, because the constructor never queries the service.
        lbServerStatus.Values.ExtraText = Localizer.Localize(233, "Stopped")
        ' DeviceScanner is ReadOnly, so it can only be assigned here in the constructor or at
        ' its declaration.
        DeviceScanner = New LanDeviceScanner()


    End Sub


    Private _LastLoadedFirware As Integer

    Private ListViewDevice As ImageList

    Private IsLocked As Integer

    Private ReadOnly DeviceScanner As IFoundDeviceScanner

    Private PopupCtl As LorbeTro.Controls.Popup

    Private command As CommandView

    Property _SysLoading As String Implements IEditableItem.SysLoading

    Property _IsFirstLoad As Boolean Implements IEditableItem.IsFirstLoad

    ''' <summary>The proxy's Windows service (the proxy program's name).</summary>
    Private Const ServiceName As String = "LorbeTroProxy"

    Private ReadOnly EventColors As New Dictionary(Of String, Color)
    Private ReadOnly AllEvents As New List(Of ListViewItem)

    ''' <summary>
    ''' Sets the texts of the buttons and the request check box (the program has one language).
    ''' </summary>
    Private Sub SetButtonTexts()
        btStartService.Text = "Start service"
        btStopService.Text = "Stop service"
        btRestartService.Text = "Restart service"
        chkShowRequest.Text = "Show requests"
        btFindDevice.Text = "Find devices"
        KryptonButton1.Text = "Device info"
    End Sub

    Private Sub EventHomeForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        command = New CommandView()
        PopupCtl = New LorbeTro.Controls.Popup(command)
        AddHandler command.CommandExecuted, AddressOf Command_CommandExecuted
        Timer1_Tick(Timer1, EventArgs.Empty)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Reads the proxy's address, port and event colours from its store, shows whether the live
    ''' feed from the proxy is connected, and opens it (again) when it is not: opening does not
    ''' wait.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim parameters = New ProxyDataRepository(AppState.DataDirectory).GetServerParameters().ToDictionary(Function(p) p.ParamName, Function(p) p.ParamValue)
        For Each p In parameters.Where(Function(x) x.Key.EndsWith("Color"))
            EventColors(p.Key) = LorbeTro.Utils.Tranfer.ToDrawingColor(p.Value)
        Next
        Dim isOpen = socketserver IsNot Nothing AndAlso socketserver.State = WebSocket4Net.WebSocketState.Open
        lbServerStatus.Values.ExtraText = If(isOpen, "Running", Localizer.Localize(233, "Stopped"))
        Dim port = LorbeTro.Utils.Check.ParserInt(parameters("TCPPort"))
        If isOpen AndAlso port = ServerPort Then Return
        If socketserver IsNot Nothing AndAlso socketserver.State = WebSocket4Net.WebSocketState.Connecting Then Return
        socketserver?.Dispose()
        ServerPort = port
        socketserver = New WebSocket4Net.WebSocket($"ws://{parameters("IPAddress")}:{ServerPort}/")
        AddHandler socketserver.MessageReceived, Sub(s, m) If IsHandleCreated Then BeginInvoke(Sub() ShowMessage(m.Message))
        socketserver.Open()
    End Sub

    ''' <summary>
    ''' Shows one message of the proxy: an event (TextPayload, data "kind|text", kind naming the
    ''' colour parameter), attendance also in ListAttlog; or a user's photo (BinaryPayload, type
    ''' the user's PIN).
    ''' </summary>
    Friend Sub ShowMessage(message As String)
        Dim text = Newtonsoft.Json.JsonConvert.DeserializeObject(Of TextPayload)(message)
        If text.type <> "Buffer" Then
            Dim photo = Newtonsoft.Json.JsonConvert.DeserializeObject(Of BinaryPayload)(message)
            Using stream As New IO.MemoryStream(photo.data)
                LstPhotos.LargeImageList.Images.Add(Image.FromStream(stream))
            End Using
            LstPhotos.Items.Add(photo.type, LstPhotos.LargeImageList.Images.Count - 1)
            Return
        End If
        Dim parts = text.data.Split({"|"c}, 2)
        Dim color As Color = Color.Black
        EventColors.TryGetValue(parts(0), color)
        Dim columns = {Now.ToString("HH:mm:ss"), parts.Last()}
        Dim item As New ListViewItem(columns) With {.ForeColor = color, .Tag = parts(0)}
        AllEvents.Add(item)
        If IsShown(item) Then ListEvent.Items.Add(item).EnsureVisible()
        If parts(0) = "AttlogColor" Then ListAttlog.Items.Add(New ListViewItem(columns) With {.ForeColor = color}).EnsureVisible()
    End Sub

    Private Function IsShown(item As ListViewItem) As Boolean
        Return chkShowRequest.Checked OrElse CStr(item.Tag) <> "RequestColor"
    End Function

    Private Sub chkShowRequest_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowRequest.CheckedChanged
        ListEvent.BeginUpdate()
        ListEvent.Items.Clear()
        ListEvent.Items.AddRange(AllEvents.Where(AddressOf IsShown).ToArray())
        ListEvent.EndUpdate()
    End Sub

    ''' <summary>A click on a terminal of the tree offers its commands.</summary>
    Private Sub DevTree_NodeClicked(sender As Object, e As TreeNodeMouseClickEventArgs) Handles DevTree.NodeClicked
        If e.Node.Name = "0" OrElse e.Button <> MouseButtons.Left Then Return
        command.Node = e.Node
        command.lbCmdTitle.Values.Text = e.Node.Text
        PopupCtl.Show(DevTree, e.Location)
    End Sub

    ''' <summary>
    ''' Runs a command of the CommandView for its terminal: the proxy is sent it as a DeviceCommand
    ''' and queues it (ManagerSocket). The device and user screens add here what opens their forms.
    ''' </summary>
    Private Sub Command_CommandExecuted(sender As Object, e As CommandNodeEventArgs)
        PopupCtl.Close()
        Select Case e.CmdType
            Case CommandsType.QueryAttLog
                Using export As New AttendanceExportForm With {.Node = e.Node}
                    If export.ShowDialog(Me) = DialogResult.OK Then lbInfo.Values.Text = $"Download of {e.Node.Name}'s records queued"
                End Using
            Case CommandsType.UpdateUser
                Using users As New UserManagementForm2 With {.DesNode = e.Node}
                    users.ShowDialog(Me)
                End Using
            Case CommandsType.DeleteUser
                Using users As New UserManagementForm With {.DesNode = e.Node}
                    users.ShowDialog(Me)
                End Using
            Case Else
                If socketserver Is Nothing OrElse socketserver.State <> WebSocket4Net.WebSocketState.Open Then
                    lbInfo.Values.Text = $"The server is stopped: {e.CmdType} not sent to {e.Node.Name}"
                    Return
                End If
                socketserver.Send(Newtonsoft.Json.JsonConvert.SerializeObject(New DeviceCommand With {.Action = e.CmdType.ToString(), .DeviceCoded = e.Node.Name}))
                lbInfo.Values.Text = $"{e.CmdType} sent to {e.Node.Name}"
        End Select
    End Sub

    ''' <summary>Finds the terminals on the proxy's LAN without holding up the window.</summary>
    Private Async Sub btFindDevice_Click(sender As Object, e As EventArgs) Handles btFindDevice.Click
        btFindDevice.Enabled = False
        lbInfo.Values.Text = "Finding devices..."
        Dim found = Await Task.Run(Function() DeviceScanner.ScanDevices())
        lbInfo.Values.Text = $"{found.Count} device(s) found"
        btFindDevice.Enabled = True
        Using list As New DeviceListForm With {.Machines = found}
            list.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>The selected terminal's activation: its device code, and trial mode while it has no activation code.</summary>
    Private Sub KryptonButton1_Click(sender As Object, e As EventArgs) Handles KryptonButton1.Click
        Dim node = DevTree.SelectedTreeNode
        If node Is Nothing OrElse node.Name = "0" Then Return
        Dim device As New LocalDeviceRepository(node.Name, AppState.DataDirectory)
        Using info As New InfoForm With {.InfoTitle = node.Text,
                .DeviceCode = CStr(device.GetData("Activation", "DeviceCode", "")),
                .IsTrialMode = CStr(device.GetData("Activation", "ActivatedCode", "")) = ""}
            info.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btStartService_Click(sender As Object, e As EventArgs) Handles btStartService.Click
        ControlService(Sub(service) service.Start())
    End Sub

    Private Sub btStopService_Click(sender As Object, e As EventArgs) Handles btStopService.Click
        ControlService(Sub(service) service.Stop())
    End Sub

    Private Sub btRestartService_Click(sender As Object, e As EventArgs) Handles btRestartService.Click
        ControlService(Sub(service)
                           service.Stop()
                           service.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                           service.Start()
                       End Sub)
    End Sub

    ''' <summary>Acts on the proxy's Windows service, or says why it cannot.</summary>
    Private Sub ControlService(action As Action(Of ServiceProcess.ServiceController))
        Try
            Using service As New ServiceProcess.ServiceController(ServiceName)
                action(service)
            End Using
            lbInfo.Values.Text = $"Service {ServiceName}: done"
        Catch ex As Exception
            lbInfo.Values.Text = $"The Windows service {ServiceName} cannot be controlled here: {ex.Message}"
        End Try
    End Sub


End Class
