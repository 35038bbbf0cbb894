<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserManagementForm2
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

    Friend WithEvents PanelLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FindUser As FindPanel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lbTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GridUser As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents DevTree As FilterTreePanel
    Friend WithEvents clIsChecked As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn
    Friend WithEvents clUserEnrollNumber As DataGridViewTextBoxColumn
    Friend WithEvents clUserEnrollName As DataGridViewTextBoxColumn
    Friend WithEvents clUserCardNo As DataGridViewTextBoxColumn
    Friend WithEvents clUserPW As DataGridViewTextBoxColumn
    Friend WithEvents clUserPrivilege As DataGridViewComboBoxColumn
    Friend WithEvents clUserIndex As DataGridViewTextBoxColumn
    Friend WithEvents chkIsChecked As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFace As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPalm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btUpdateUserInfo As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkBioPhoto As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btExit As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
