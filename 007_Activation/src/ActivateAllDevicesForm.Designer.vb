<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivateAllDevicesForm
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
    Friend WithEvents btExit As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstInfo As ListView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lstInfo = New System.Windows.Forms.ListView()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btExit = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.SuspendLayout()
        '
        'lstInfo
        '
        Me.lstInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstInfo.View = System.Windows.Forms.View.List
        '
        'btExit
        '
        Me.btExit.Location = New System.Drawing.Point(386, 8)
        Me.btExit.Size = New System.Drawing.Size(90, 28)
        Me.btExit.Text = "Exit"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btExit)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Height = 44
        '
        'ActivateAllDevicesForm
        '
        Me.CancelButton = Me.btExit
        Me.ClientSize = New System.Drawing.Size(484, 300)
        Me.Controls.Add(Me.lstInfo)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class
