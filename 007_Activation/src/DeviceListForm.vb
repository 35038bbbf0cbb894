Option Explicit On
Imports System.Net.NetworkInformation
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Net.Sockets
Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Models

Public Class DeviceListForm
    Inherits LorbeTro.Controls.WseChildForm

    Public Property Machines() As List(Of FoundDeviceModel)

    Private machineSource As BindingSource

    Private _ProxyRepository As ProxyServerRepository

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Icon.FromHandle(ResourceAccess.dev16.GetHicon)
        Me.Text = Localizer.Localize(957, "Devices in LAN")
        _ProxyRepository = New ProxyServerRepository()
        ' Saved proxy server settings are loaded into the shared setting at construction, before
        ' Load runs.
        AppSettings.ServerParameters = _ProxyRepository.LoadServerParameters()
        ' Handlers are attached only after InitializeComponent, because the controls are Nothing
        ' until it creates them.
        AddHandler Load, AddressOf DeviceListForm_Load
        AddHandler chkIsChecked.Click, AddressOf chkIsChecked_Click
        AddHandler GridDevice.CellContentClick, AddressOf GridDevice_CellContentClick
        AddHandler btUpdateCloudServer.Click, AddressOf btUpdateCloudServer_Click
        AddHandler btScan.Click, AddressOf btScan_Click
    End Sub


    ''' <summary>
    ''' Shows Machines (what the opener found, or none) and offers the proxy's network for a scan.
    ''' </summary>
    Private Sub DeviceListForm_Load(sender As Object, e As EventArgs)
        If Machines Is Nothing Then Machines = New List(Of FoundDeviceModel)
        machineSource = New BindingSource With {.DataSource = Machines}
        GridDevice.DataSource = machineSource
        Dim serverAddress = AppSettings.ServerParameters.FirstOrDefault(Function(p) p.ParamName = "IPAddress")?.ParamValue
        If LorbeTro.Utils.Check.ValidateIPv4(serverAddress) Then txtNetAddress.Text = LorbeTro.Utils.LANHelper.GetIPRange(serverAddress)
    End Sub

    Private Sub chkIsChecked_Click(sender As Object, e As EventArgs)
        For Each machine In Machines
            machine.IsChecked = chkIsChecked.Checked
        Next
        machineSource.ResetBindings(False)
    End Sub

    ''' <summary>
    ''' A click on a check box is written to its row at once.
    ''' </summary>
    Private Sub GridDevice_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = clIsChecked.Index Then GridDevice.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>
    ''' Scans the range in txtNetAddress ("first-last", or one address for its /24) for terminals
    ''' that answer, and lists them.
    ''' </summary>
    Private Async Sub btScan_Click(sender As Object, e As EventArgs)
        Dim ends = txtNetAddress.Text.Trim().Split("-"c)
        If ends.Length > 2 OrElse Not ends.All(Function(a) LorbeTro.Utils.Check.ValidateIPv4(a.Trim())) Then
            lstInfo.Items.Add($"Not an address or a range of addresses: {txtNetAddress.Text}")
            Return
        End If
        Dim range = If(ends.Length = 2, ends(0).Trim() & "-" & ends(1).Trim(), LorbeTro.Utils.LANHelper.GetIPRange(ends(0).Trim()))
        btScan.Enabled = False
        lstInfo.Items.Add($"Scanning {range} ...")
        Dim found = Await Task.Run(Function() LorbeTro.Utils.LANHelper.ScanAllDevicesOnLAN(range))
        Machines.Clear()
        For Each pair In found
            Machines.Add(New FoundDeviceModel With {.IPAddress = pair.Key.ToString(), .MAC = LorbeTro.Utils.Tranfer.ToString(pair.Value, ":")})
        Next
        machineSource.ResetBindings(False)
        lstInfo.Items.Add($"{found.Count} device(s) found in {range}.")
        btScan.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends the proxy's address and port to each checked terminal.
    ''' </summary>
    Private Sub btUpdateCloudServer_Click(sender As Object, e As EventArgs)
        GridDevice.EndEdit()
        Call New ServerFormDefaults().SendServerAddress(Machines, AppSettings.ServerParameters)
        For Each machine In Machines.Where(Function(m) m.IsChecked)
            lstInfo.Items.Add($"{machine.IPAddress}: {machine.Note}")
        Next
        machineSource.ResetBindings(False)
    End Sub
End Class
