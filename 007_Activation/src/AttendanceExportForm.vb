Partial Public Class AttendanceExportForm
    Inherits LorbeTro.Controls.WseChildForm

    Public Property Node As TreeNode
    Public Property IsDone As Boolean = False

    Public Sub New()
        InitializeComponent()
        Dim e As Bitmap = ResourceAccess.cmd
        Me.Icon = Icon.FromHandle(e.GetHicon())
        cbDataType.Items.Add(Localizer.GetText(731, "Attlogs"))
        cbDataType.Items.Add(Localizer.GetText(732, "Attphotos"))
        ' Index 0 selects attendance logs, because indexes follow the order the items were added.
        cbDataType.SelectedIndex = 0
        cbTime.Items.Add(Localizer.GetText(25, "Today"))
        cbTime.Items.Add(Localizer.GetText(733, "Period of time"))
        cbTime.Items.Add(Localizer.GetText(734, "All"))
        cbTime.SelectedIndex = 0
        ' Wired only after the defaults are set, so choosing Today above does not raise
        ' cbTime_SelectedIndexChanged.
        AddHandler cbTime.SelectedIndexChanged, AddressOf cbTime_SelectedIndexChanged
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
    End Sub
End Class
