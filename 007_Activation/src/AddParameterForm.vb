Public Class AddParameterForm
    Inherits LorbeTro.Controls.WseChildForm

    Private ReadOnly _deviceService As IDeviceService

    Public Property SerialNumber As String

    ''' <summary>
    ''' Khởi tạo thông tin cho form thêm thông số tùy chỉnh
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = System.Drawing.Icon.FromHandle(ResourceAccess.service20.GetHicon())
        Me.Text = Localizer.Translate(944, "Add other parameter")
        ' Being ReadOnly, the service can only be set in this constructor.
        _deviceService = New ServerFormDefaults()
        ' Both buttons exist only once InitializeComponent has run.
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
    End Sub
End Class
