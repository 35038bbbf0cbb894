Public Class InfoForm
    Implements IListViewItemView

    Public Sub New()
        InitializeComponent()
        Icon = Icon.FromHandle(ResourceAccess.monitor.GetHicon)

        ' Handlers are attached after InitializeComponent, because btExit is only created there.
        AddHandler Me.Load, AddressOf InfoForm_Load
        AddHandler Me.Shown, AddressOf InfoForm_Shown
        AddHandler Me.FormClosing, AddressOf InfoForm_FormClosing
        AddHandler Me.Closing, AddressOf InfoForm_Closing
        AddHandler btExit.Click, AddressOf btExit_Click
    End Sub

    ''' <summary>
    ''' These only store values; setting them does not update lstInfo or any other control.
    ''' </summary>
    Public Property InfoTitle As String Implements IListViewItemView.bjn
    Public Property IsBusy As Boolean Implements IListViewItemView.bjo
    Public Property StatusMessage As String Implements IListViewItemView.bjp
    Public Property DeviceCode As String Implements IListViewItemView.bjq
    Public Property IsTrialMode As Boolean Implements IListViewItemView.bjr

    Public Event RefreshRequested As EventHandler Implements IListViewItemView.bjs

End Class
