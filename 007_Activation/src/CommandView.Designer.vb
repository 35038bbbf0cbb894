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
