<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttendanceExportForm
    Inherits LorbeTro.Controls.WseChildForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cbDataType As LorbeTro.Controls.WseComboBox
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents dtpEndDate As LorbeTro.Controls.WseDateTimePicker
    Friend WithEvents dtpStartDate As LorbeTro.Controls.WseDateTimePicker
    Friend WithEvents cbTime As LorbeTro.Controls.WseComboBox
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btExecute As ComponentFactory.Krypton.Toolkit.KryptonButton

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbDataType = New LorbeTro.Controls.WseComboBox()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbTime = New LorbeTro.Controls.WseComboBox()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.dtpStartDate = New LorbeTro.Controls.WseDateTimePicker()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.dtpEndDate = New LorbeTro.Controls.WseDateTimePicker()
        Me.btExecute = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.SuspendLayout()
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 15)
        Me.KryptonLabel1.Values.Text = "Data type:"
        '
        'cbDataType
        '
        Me.cbDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDataType.Location = New System.Drawing.Point(110, 12)
        Me.cbDataType.Size = New System.Drawing.Size(220, 23)
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(12, 45)
        Me.KryptonLabel4.Values.Text = "Time:"
        '
        'cbTime
        '
        Me.cbTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTime.Location = New System.Drawing.Point(110, 42)
        Me.cbTime.Size = New System.Drawing.Size(220, 23)
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(12, 75)
        Me.KryptonLabel2.Values.Text = "From:"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpStartDate.Enabled = False
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(110, 72)
        Me.dtpStartDate.Size = New System.Drawing.Size(220, 23)
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(12, 105)
        Me.KryptonLabel3.Values.Text = "To:"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpEndDate.Enabled = False
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndDate.Location = New System.Drawing.Point(110, 102)
        Me.dtpEndDate.Size = New System.Drawing.Size(220, 23)
        '
        'btExecute
        '
        Me.btExecute.Location = New System.Drawing.Point(144, 140)
        Me.btExecute.Size = New System.Drawing.Size(90, 28)
        Me.btExecute.Text = "Execute"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(240, 140)
        Me.btCancel.Size = New System.Drawing.Size(90, 28)
        Me.btCancel.Text = "Cancel"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel1.Controls.Add(Me.cbDataType)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel4)
        Me.KryptonPanel1.Controls.Add(Me.cbTime)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel2)
        Me.KryptonPanel1.Controls.Add(Me.dtpStartDate)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel3)
        Me.KryptonPanel1.Controls.Add(Me.dtpEndDate)
        Me.KryptonPanel1.Controls.Add(Me.btExecute)
        Me.KryptonPanel1.Controls.Add(Me.btCancel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'AttendanceExportForm
        '
        Me.AcceptButton = Me.btExecute
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(344, 180)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class
