Public Class AddMacForm
    Inherits LorbeTro.Controls.WseChildForm

    Private ReadOnly _deviceService As IDeviceService

    Public Property SerialNumber As String
    ''' <summary>
    ''' Khởi tạo thông tin form thêm MAC
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = System.Drawing.Icon.FromHandle(ResourceAccess.service20.GetHicon())
        Me.Text = Localizer.Translate(892, "Add MAC")
        ' ReadOnly, so the service is chosen once here for the form's lifetime.
        _deviceService = New ServerFormDefaults()
        ' Must follow InitializeComponent, which creates both buttons.
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
    End Sub

End Class
