''' <summary>
''' An information window that lists a title, a device code and a mode taken from properties set
''' before it loads, and refuses to close while busy. The list is filled once in Load, so values
''' changed afterwards do not appear. Closing is cancelled through FormClosing whenever IsBusy is
''' true.
''' </summary>
Public Class InfoForm
    Implements IListViewItemView

    Public Sub New()
        InitializeComponent()
        Icon = Icon.FromHandle(ResourceAccess.monitor.GetHicon)

        AddHandler Me.Load, AddressOf InfoForm_Load
        AddHandler Me.Shown, AddressOf InfoForm_Shown
        AddHandler Me.FormClosing, AddressOf InfoForm_FormClosing
        AddHandler Me.Closing, AddressOf InfoForm_Closing
        AddHandler btExit.Click, AddressOf btExit_Click
    End Sub

    Public Property InfoTitle As String Implements IListViewItemView.bjn
    Public Property IsBusy As Boolean Implements IListViewItemView.bjo
    Public Property StatusMessage As String Implements IListViewItemView.bjp
    Public Property DeviceCode As String Implements IListViewItemView.bjq
    Public Property IsTrialMode As Boolean Implements IListViewItemView.bjr

    Public Event RefreshRequested As EventHandler Implements IListViewItemView.bjs

    ''' <summary>Lists what the view holds: the title, the device code and the mode.</summary>
    Private Sub InfoForm_Load(sender As Object, e As EventArgs)
        Text = InfoTitle
        ' InfoTitle serves both as the window caption and as the Device row.
        lstInfo.Items.Add(New ListViewItem({"Device", InfoTitle}))
        lstInfo.Items.Add(New ListViewItem({"Device code", DeviceCode}))
        ' With IsTrialMode left at its default False, the row reads Activated.
        lstInfo.Items.Add(New ListViewItem({"Mode", If(IsTrialMode, "Trial", "Activated")}))
    End Sub

    Private Sub InfoForm_Shown(sender As Object, e As EventArgs)
        ' Focusing the exit button lets Enter or Space close the window straight away.
        btExit.Focus()
    End Sub

    ''' <summary>The form stays open while it is busy.</summary>
    Private Sub InfoForm_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' This also cancels closes started by the exit button.
        e.Cancel = IsBusy
    End Sub

    Private Sub InfoForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' The status changes only when this event arrives already cancelled.
        If e.Cancel Then StatusMessage = "Busy"
    End Sub

    Private Sub btExit_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

End Class
