Public Class MainNavigatorForm

    Public Sub New()
        InitializeComponent()
        Icon = ResourceAccess.icon
        ' The home page is created with the window, before Load runs.
        HomePage = New EventHomeForm
        AddHandler Me.Load, AddressOf MainNavigatorForm_Load
        AddHandler NavigatorMain.TabClicked, AddressOf NavigatorMain_TabClicked
    End Sub

    Private ReadOnly HomePage As EventHomeForm

    Private Sub MainNavigatorForm_Load(sender As Object, e As EventArgs)
        NavigatorMain.SelectedPage = PageHome
        HomePage.ShowIn(PageHome)
    End Sub

    ''' <summary>
    ''' Shows the page's form inside the page the first time its tab is clicked; later clicks find
    ''' it there.
    ''' </summary>
    Private Sub NavigatorMain_TabClicked(sender As Object, e As ComponentFactory.Krypton.Navigator.KryptonPageEventArgs)
        If e.Item.Controls.Count > 0 Then Return
        Select Case e.Item.Name
            Case PageHome.Name : HomePage.ShowIn(PageHome)
            Case PageWindowsService.Name : ShowServicePage()
            Case PageDevice.Name : Call New DeviceSettingsForm().ShowIn(PageDevice)
            ' The settings, device and user screens add their pages here as they build:
            ' PageParameters: ServerParametersForm, PageMainDatabase: DatabaseSetupForm,
            ' PageSetting: LocalSettingsForm, PageDevice: DeviceSettingsForm, PageUser: EnrollUserForm.
        End Select
    End Sub

    ''' <summary>
    ''' The proxy's Windows service: its status and the home page's buttons that control it.
    ''' </summary>
    Private Sub ShowServicePage()
        Dim status As New ComponentFactory.Krypton.Toolkit.KryptonLabel With {.Location = New Point(12, 12)}
        status.Values.Text = HomePage.lbServerStatus.Text
        AddHandler HomePage.lbServerStatus.TextChanged, Sub() status.Values.Text = HomePage.lbServerStatus.Text
        PageWindowsService.Controls.Add(status)
        Dim left = 12
        For Each serviceButton In {HomePage.btStartService, HomePage.btStopService, HomePage.btRestartService}
            Dim target = serviceButton
            Dim button As New ComponentFactory.Krypton.Toolkit.KryptonButton With {.Text = target.Text, .Location = New Point(left, 44), .Size = target.Size}
            AddHandler button.Click, Sub() target.PerformClick()
            PageWindowsService.Controls.Add(button)
            left += button.Width + 8
        Next
    End Sub

End Class
