' Lets the user have the terminal named by Node.Name upload its attendance logs or photos again,
' for today, a chosen period, or everything. The constructor fills both combo boxes with localized
' choices and wires the handlers, and the date pickers are enabled only for the period choice.
' Execute either sends a time-ranged query command or resets a stamp, then sets IsDone and
' DialogResult to OK. Node must be set before Execute is clicked.
Partial Public Class AttendanceExportForm
    Inherits LorbeTro.Controls.WseChildForm

    Public Property Node As TreeNode
    Public Property IsDone As Boolean = False

    Public Sub New()
        InitializeComponent()
        Me.Icon = Icon.FromHandle(ResourceAccess.cmd.GetHicon())
        cbDataType.Items.Add(Localizer.Localize(731, "Attlogs"))
        cbDataType.Items.Add(Localizer.Localize(732, "Attphotos"))
        cbDataType.SelectedIndex = 0
        cbTime.Items.Add(Localizer.Localize(25, "Today"))
        cbTime.Items.Add(Localizer.Localize(733, "Period of time"))
        cbTime.Items.Add(Localizer.Localize(734, "All"))
        cbTime.SelectedIndex = 0
        ' Attached after the initial selection, so it does not run for it, and the pickers keep
        ' their starting Enabled state until the user changes the time choice.
        AddHandler cbTime.SelectedIndexChanged, AddressOf cbTime_SelectedIndexChanged
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
    End Sub

    Private Sub cbTime_SelectedIndexChanged(sender As Object, e As EventArgs)
        dtpStartDate.Enabled = cbTime.SelectedIndex = 1
        dtpEndDate.Enabled = cbTime.SelectedIndex = 1
    End Sub

    Private Sub btCancel_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Has the terminal of Node upload its attendance logs or photos again: of today or of the
    ''' period by a query command, or all of them by resetting the stamp the proxy answers with.
    ''' </summary>
    Private Sub btExecute_Click(sender As Object, e As EventArgs)
        Dim command = New ServerFormDefaults().GetCommand(Node.Name)
        Dim photos = cbDataType.SelectedIndex = 1
        If cbTime.SelectedIndex = 2 Then
            If photos Then command.ResetPhotoStamp() Else command.ResetStamp()
        Else
            Dim startTime = If(cbTime.SelectedIndex = 1, dtpStartDate.Value, Today)
            ' For Today the range runs from 00:00:00 to 23:59:59 of the current day.
            Dim endTime = If(cbTime.SelectedIndex = 1, dtpEndDate.Value, Today.AddDays(1).AddSeconds(-1))
            command.CreateCommandByTime(If(photos, LorbeTro.Models.CommandsType.QueryAttPhoto, LorbeTro.Models.CommandsType.QueryAttLog),
                                        LorbeTro.Utils.DateSupport.GetDateTimeString(startTime), LorbeTro.Utils.DateSupport.GetDateTimeString(endTime))
        End If
        IsDone = True
        DialogResult = DialogResult.OK
    End Sub
End Class
