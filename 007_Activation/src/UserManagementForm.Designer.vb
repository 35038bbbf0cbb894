<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UserManagementForm
    Inherits LorbeTro.Controls.WseChildForm

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanleTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lbTotal As ToolStripStatusLabel
    Friend WithEvents FindUser As FindPanel
    Friend WithEvents GridUser As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents clIsChecked As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn
    Friend WithEvents clUserEnrollNumber As DataGridViewTextBoxColumn
    Friend WithEvents clUserEnrollName As DataGridViewTextBoxColumn
    Friend WithEvents clUserCardNo As DataGridViewTextBoxColumn
    Friend WithEvents clUserPW As DataGridViewTextBoxColumn
    Friend WithEvents clUserPrivilege As DataGridViewComboBoxColumn
    Friend WithEvents clUserIndex As DataGridViewTextBoxColumn
    Friend WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents btDeleteUser As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents btDeleteEnrollment As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkDelPalm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDelFP As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDelFace As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents chkFP9 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP4 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP8 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP3 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP7 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP6 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP5 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP0 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btDeleteFP As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkIsChecked As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
