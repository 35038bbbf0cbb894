Public Class AddProductionTimeForm
    Inherits LorbeTro.Controls.WseChildForm

    Private ReadOnly _deviceService As IDeviceService

    Public Property SerialNumber As String

    ''' <summary>
    ''' Khởi tạo thông tin cho form thêm thời gian sản xuất
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = System.Drawing.Icon.FromHandle(ResourceAccess.service20.GetHicon())
        Me.Text = Localizer.Translate(893, "Add production time")
        ' ReadOnly, so this constructor is the only place the service can be set.
        _deviceService = New ServerFormDefaults()
        ' Handlers go after InitializeComponent, which creates btCancel and btExecute.
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
    End Sub

End Class
