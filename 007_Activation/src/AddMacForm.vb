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
        Me.Text = Localizer.Localize(892, "Add MAC")
        ' ReadOnly, so the service is chosen once here for the form's lifetime.
        _deviceService = New ServerFormDefaults()
        ' Must follow InitializeComponent, which creates both buttons.
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
    End Sub

    Private Sub btCancel_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Saves the value as an option of the terminal SerialNumber; a value the service refuses is
    ''' not saved and the form stays open.
    ''' </summary>
    Private Sub btExecute_Click(sender As Object, e As EventArgs)
        If _deviceService.SaveMac(SerialNumber, txtMAC.Text) Then
            DialogResult = DialogResult.OK
        Else
            MessageBox.Show("The MAC address is not valid: 12 hex digits.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
End Class
