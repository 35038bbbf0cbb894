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
            Case PageParameters.Name : Call New ServerParametersForm().ShowIn(PageParameters)
            Case PageMainDatabase.Name : Call New DatabaseSetupForm().ShowIn(PageMainDatabase)
            Case PageSetting.Name : Call New LocalSettingsForm().ShowIn(PageSetting)
            Case PageDevice.Name : Call New DeviceSettingsForm().ShowIn(PageDevice)
            Case PageUser.Name : Call New EnrollUserForm().ShowIn(PageUser)
        End Select
    End Sub

    ''' <summary>
    ''' The proxy's Windows service: the home page's buttons that control it, its status above them
    ''' and what they did below. A click runs the home page's button's Click, which PerformClick
    ''' would not while the home page is hidden.
    ''' </summary>
    Private Sub ShowServicePage()
        Dim top = 12
        For Each source In {HomePage.lbServerStatus, HomePage.lbInfo}
            Dim mirror As New ComponentFactory.Krypton.Toolkit.KryptonLabel With {.Location = New Point(12, top)}
            mirror.Values.Text = source.Text
            AddHandler source.TextChanged, Sub() mirror.Values.Text = source.Text
            PageWindowsService.Controls.Add(mirror)
            top += 72
        Next
        Dim left = 12
        For Each target In {HomePage.btStartService, HomePage.btStopService, HomePage.btRestartService}
            Dim button As New ComponentFactory.Krypton.Toolkit.KryptonButton With {.Text = target.Text, .Location = New Point(left, 44), .Size = target.Size}
            AddHandler button.Click, Sub() InvokeOnClick(target, EventArgs.Empty)
            PageWindowsService.Controls.Add(button)
            left += button.Width + 8
        Next
    End Sub

End Class
