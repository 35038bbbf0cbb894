<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeviceListForm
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
    Friend WithEvents chkIsChecked As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents GridDevice As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents btUpdateCloudServer As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstInfo As System.Windows.Forms.ListView
    Friend WithEvents PanelTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtNetAddress As LorbeTro.Controls.WseTextBox
    Friend WithEvents btScan As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents clIsChecked As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn
    Friend WithEvents clIPAddress As DataGridViewTextBoxColumn
    Friend WithEvents clMac As DataGridViewTextBoxColumn
    Friend WithEvents clNote As DataGridViewTextBoxColumn
End Class
