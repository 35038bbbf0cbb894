<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AvailableIpForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstAvailableIP = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.btUpdate = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.lstAvailableIP)
        Me.KryptonPanel1.Controls.Add(Me.btUpdate)
        Me.KryptonPanel1.Controls.Add(Me.btCancel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Name = "KryptonPanel1"
        '
        'lstAvailableIP
        '
        Me.lstAvailableIP.Location = New System.Drawing.Point(12, 12)
        Me.lstAvailableIP.Name = "lstAvailableIP"
        Me.lstAvailableIP.Size = New System.Drawing.Size(320, 160)
        '
        'btUpdate
        '
        Me.btUpdate.Location = New System.Drawing.Point(146, 184)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(90, 28)
        Me.btUpdate.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(242, 184)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 28)
        Me.btCancel.Text = "Cancel"
        '
        'AvailableIpForm
        '
        Me.AcceptButton = Me.btUpdate
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(344, 224)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Name = "AvailableIpForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btUpdate As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstAvailableIP As ComponentFactory.Krypton.Toolkit.KryptonListBox
End Class
