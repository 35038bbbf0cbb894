Public Class MainNavigatorForm

    Public Sub New()
        InitializeComponent()
        Icon = ResourceAccess.icon
        ' The home page is created with the window, before Load runs.
        HomePage = New EventHomeForm
        AddHandler Me.Load, AddressOf MainNavigatorForm_Load
        AddHandler NavigatorMain.TabClicked, AddressOf NavigatorMain_TabClicked
    End Sub

End Class
