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
        Me.Text = Localizer.Localize(944, "Add other parameter")
        ' Being ReadOnly, the service can only be set in this constructor.
        _deviceService = New ServerFormDefaults()
        ' Both buttons exist only once InitializeComponent has run.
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
        If _deviceService.SaveParameter(SerialNumber, txtParam.Text) Then
            DialogResult = DialogResult.OK
        Else
            MessageBox.Show("Type the parameter as Name=Value.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
End Class
