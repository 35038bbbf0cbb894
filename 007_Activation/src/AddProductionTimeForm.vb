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
        Me.Text = Localizer.Localize(893, "Add production time")
        ' ReadOnly, so this constructor is the only place the service can be set.
        _deviceService = New ServerFormDefaults()
        ' Handlers go after InitializeComponent, which creates btCancel and btExecute.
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
        If _deviceService.SaveProductionTime(SerialNumber, txtProductTime.Text) Then
            DialogResult = DialogResult.OK
        Else
            MessageBox.Show("The production time is not a date.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
End Class
