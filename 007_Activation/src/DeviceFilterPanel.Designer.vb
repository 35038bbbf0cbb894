<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DeviceFilterPanel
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

    Friend WithEvents FilterTextBox As LorbeTro.Controls.WaterMarkTextBox
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents treeDev As LorbeTro.Controls.TriStateTreeView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.treeDev = New LorbeTro.Controls.TriStateTreeView()
        Me.FilterTextBox = New LorbeTro.Controls.WaterMarkTextBox()
        Me.SuspendLayout()
        '
        'treeDev
        '
        Me.treeDev.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Dock = System.Windows.Forms.DockStyle.Top
        '
        'DeviceFilterPanel
        '
        Me.Controls.Add(Me.treeDev)
        Me.Controls.Add(Me.FilterTextBox)
        Me.Size = New System.Drawing.Size(230, 400)
        Me.ResumeLayout(False)
    End Sub
End Class
