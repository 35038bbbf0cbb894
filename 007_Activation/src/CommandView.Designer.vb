<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CommandView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lbCmdTitle = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btRestartCmd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btDevInfoCmd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btReloadUserCmd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btCheckCmd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btReloadAttlog = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btUserCommand = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btDelUserCmd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.lbCmdTitle)
        Me.PanelMain.Controls.Add(Me.btRestartCmd)
        Me.PanelMain.Controls.Add(Me.btDevInfoCmd)
        Me.PanelMain.Controls.Add(Me.btReloadUserCmd)
        Me.PanelMain.Controls.Add(Me.btCheckCmd)
        Me.PanelMain.Controls.Add(Me.btReloadAttlog)
        Me.PanelMain.Controls.Add(Me.btUserCommand)
        Me.PanelMain.Controls.Add(Me.btDelUserCmd)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Name = "PanelMain"
        '
        'lbCmdTitle
        '
        Me.lbCmdTitle.Location = New System.Drawing.Point(8, 6)
        Me.lbCmdTitle.Name = "lbCmdTitle"
        '
        'btRestartCmd
        '
        Me.btRestartCmd.Location = New System.Drawing.Point(8, 30)
        Me.btRestartCmd.Name = "btRestartCmd"
        Me.btRestartCmd.Size = New System.Drawing.Size(184, 28)
        Me.btRestartCmd.Tag = LorbeTro.Models.CommandsType.Reboot
        Me.btRestartCmd.Text = "Restart"
        '
        'btDevInfoCmd
        '
        Me.btDevInfoCmd.Location = New System.Drawing.Point(8, 62)
        Me.btDevInfoCmd.Name = "btDevInfoCmd"
        Me.btDevInfoCmd.Size = New System.Drawing.Size(184, 28)
        Me.btDevInfoCmd.Tag = LorbeTro.Models.CommandsType.Info
        Me.btDevInfoCmd.Text = "Device info"
        '
        'btReloadUserCmd
        '
        Me.btReloadUserCmd.Location = New System.Drawing.Point(8, 94)
        Me.btReloadUserCmd.Name = "btReloadUserCmd"
        Me.btReloadUserCmd.Size = New System.Drawing.Size(184, 28)
        Me.btReloadUserCmd.Tag = LorbeTro.Models.CommandsType.QueryUser
        Me.btReloadUserCmd.Text = "Reload users"
        '
        'btCheckCmd
        '
        Me.btCheckCmd.Location = New System.Drawing.Point(8, 126)
        Me.btCheckCmd.Name = "btCheckCmd"
        Me.btCheckCmd.Size = New System.Drawing.Size(184, 28)
        Me.btCheckCmd.Tag = LorbeTro.Models.CommandsType.Check
        Me.btCheckCmd.Text = "Check"
        '
        'btReloadAttlog
        '
        Me.btReloadAttlog.Location = New System.Drawing.Point(8, 158)
        Me.btReloadAttlog.Name = "btReloadAttlog"
        Me.btReloadAttlog.Size = New System.Drawing.Size(184, 28)
        Me.btReloadAttlog.Tag = LorbeTro.Models.CommandsType.QueryAttLog
        Me.btReloadAttlog.Text = "Reload attendance"
        '
        'btUserCommand
        '
        Me.btUserCommand.Location = New System.Drawing.Point(8, 190)
        Me.btUserCommand.Name = "btUserCommand"
        Me.btUserCommand.Size = New System.Drawing.Size(184, 28)
        Me.btUserCommand.Tag = LorbeTro.Models.CommandsType.UpdateUser
        Me.btUserCommand.Text = "User command"
        '
        'btDelUserCmd
        '
        Me.btDelUserCmd.Location = New System.Drawing.Point(8, 222)
        Me.btDelUserCmd.Name = "btDelUserCmd"
        Me.btDelUserCmd.Size = New System.Drawing.Size(184, 28)
        Me.btDelUserCmd.Tag = LorbeTro.Models.CommandsType.DeleteUser
        Me.btDelUserCmd.Text = "Delete user command"
        '
        'CommandView
        '
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "CommandView"
        Me.Size = New System.Drawing.Size(200, 260)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lbCmdTitle As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btRestartCmd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btDevInfoCmd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btReloadUserCmd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btCheckCmd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btReloadAttlog As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btUserCommand As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btDelUserCmd As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
