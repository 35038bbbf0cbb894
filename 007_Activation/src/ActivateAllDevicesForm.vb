''' <summary>
''' Shows a window that asks the server to activate each serial number in Devices and logs one line
''' per terminal in lstInfo. The caller sets Devices, and AutoActivate if wanted, before showing the
''' form. When AutoActivate is true, the Shown handler starts the run at once. IsBusy is true for
''' the whole run, and ExecuteFinished is raised once every serial has been handled.
''' </summary>
Public Class ActivateAllDevicesForm
    Implements IPageItemView

    Private _pageName As String
    Private _isBusy As Boolean
    Private _devices As List(Of String)
    Private _autoActivate As Boolean

    Public Event ExecuteFinished As EventHandler Implements IPageItemView.bhi

    ''' <summary>
    ''' Khởi tạo thông tin cho form kích hoạt tất cả
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = System.Drawing.Icon.FromHandle(ResourceAccess.monitor.GetHicon())
        Me.Text = Localizer.Localize(932, "Activation all of devices")
        AddHandler btExit.Click, AddressOf btExit_Click
        AddHandler Shown, AddressOf ActivateAllDevicesForm_Shown
    End Sub

    Public Property PageName As String Implements IPageItemView.bhe
        Get
            Return _pageName
        End Get
        Set(value As String)
            _pageName = value
        End Set
    End Property

    Public Property IsBusy As Boolean Implements IPageItemView.bhf
        Get
            Return _isBusy
        End Get
        Set(value As Boolean)
            _isBusy = value
        End Set
    End Property

    Public Property Devices As List(Of String) Implements IPageItemView.bhg
        Get
            Return _devices
        End Get
        Set(value As List(Of String))
            _devices = value
        End Set
    End Property

    Public Property AutoActivate As Boolean Implements IPageItemView.bhh
        Get
            Return _autoActivate
        End Get
        Set(value As Boolean)
            _autoActivate = value
        End Set
    End Property

    Private Sub btExit_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    Private Sub ActivateAllDevicesForm_Shown(sender As Object, e As EventArgs)
        ' Shown fires after the form is first displayed, so the list box is visible while it
        ' fills. Devices must already be assigned, since ActivateDevices walks it directly.
        If AutoActivate Then ActivateDevices()
    End Sub

    ''' <summary>
    ''' Asks the licence server to activate each terminal of Devices, a line of lstInfo each with
    ''' the server's answer.
    ''' </summary>
    Private Sub ActivateDevices()
        IsBusy = True
        Dim service As New ServerFormDefaults()
        lstInfo.Items.Clear()
        For Each sn In Devices
            Dim message As String = Nothing
            ' message is filled in by the call and becomes the text logged for this serial.
            service.ActivateOnline(sn, message)
            lstInfo.Items.Add($"{sn}: {message}")
            ' Lets pending window messages run so each new line is painted and the form stays
            ' responsive between server calls.
            Application.DoEvents()
        Next
        IsBusy = False
        ' Raised only after the loop has processed the whole list.
        RaiseEvent ExecuteFinished(Me, EventArgs.Empty)
    End Sub
End Class
