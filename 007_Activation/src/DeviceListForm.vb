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

    Private dataTable As BindingSource

    Private _ProxyRepository As ProxyServerRepository

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim ico = ResourceAccess.dev16
        Me.Icon = Icon.FromHandle(ico.GetHicon)
        Me.Text = Localizer.amw(957, "Devices in LAN")
        _ProxyRepository = New ProxyServerRepository()
        ' Saved proxy server settings are loaded into the shared setting at construction, before
        ' Load runs.
        AppSettings.avz = _ProxyRepository.bbq()
        ' Handlers are attached only after InitializeComponent, because the controls are Nothing
        ' until it creates them.
        AddHandler Load, AddressOf DeviceListForm_Load
        AddHandler chkIsChecked.Click, AddressOf chkIsChecked_Click
        AddHandler GridDevice.CellContentClick, AddressOf GridDevice_CellContentClick
        AddHandler btUpdateCloudServer.Click, AddressOf btUpdateCloudServer_Click
        AddHandler btScan.Click, AddressOf btScan_Click
    End Sub

End Class
