<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnrollUserForm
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

    Friend WithEvents DevTree As FilterTreePanel
    Friend WithEvents TabUser As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageList As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageDetail As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PanelBottom As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GridUser As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents clUserEnrollNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserEnrollName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserCardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserPW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserPrivilege As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents clCreatedTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabInfoRegister As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageQuickView As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageBioData As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelFP As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP7 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP0 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIsEnrollPalm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Face As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIsEnrollFace As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents GridBioData As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents clPin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clBioNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clBioIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clBioType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents clMajorVer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clMinorVer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BoxUserPhoto As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents PanelUserPhoto As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents BoxFP As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents BoxVLFace As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lbTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FindUser As FindPanel
End Class
