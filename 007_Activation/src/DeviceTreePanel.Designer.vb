<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DeviceTreePanel
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tvDev = New LorbeTro.Controls.FilterableTreeView()
        Me.SuspendLayout()
        '
        'tvDev
        '
        Me.tvDev.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvDev.Name = "tvDev"
        '
        'DeviceTreePanel
        '
        Me.Controls.Add(Me.tvDev)
        Me.Name = "DeviceTreePanel"
        Me.Size = New System.Drawing.Size(210, 400)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tvDev As LorbeTro.Controls.FilterableTreeView
End Class
