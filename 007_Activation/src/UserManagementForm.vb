Imports LorbeTro.Controls


Public Class UserManagementForm
    Inherits WseChildForm

    Private mUserRepository As IUserRepository
    Private WithEvents UserBindingSource As BindingSource
    Private mSelectedNode As String
    Public Property DesNode As TreeNode

    Public Sub New()
        InitializeComponent()
        Me.Icon = Icon.FromHandle(ResourceAccess.file_delete.GetHicon())
        Me.Text = Localizer.Translate(786, "Delete user command")
        ' Keeps only the designer columns; otherwise binding would add an extra column for each
        ' property of the bound items.
        GridUser.AutoGenerateColumns = False
        lbTotal.Text = Localizer.Translate(775, "Total:") & " 0"
        ComboBoxBinder.FillPrivilege(clUserPrivilege)
        AddHandler Me.Load, AddressOf UserManagementForm_Load
        AddHandler Me.Shown, AddressOf UserManagementForm_Shown
    End Sub
End Class
