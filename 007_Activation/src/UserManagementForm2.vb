Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Models
Public Class UserManagementForm2
    Inherits LorbeTro.Controls.WseChildForm

    Private userRepository As IUserRepository

    Private WithEvents UserBindingSource As BindingSource

    Public Sub New()
        InitializeComponent()
        Icon = System.Drawing.Icon.FromHandle(ResourceAccess.cmdUser.GetHicon())
        Text = Localizer.clstr(776, "User command")


        ' Columns come from the designer; left on, binding would add an extra column for each
        ' public property of the bound items.
        GridUser.AutoGenerateColumns = False
        ' The total reads zero until users are loaded.
        lbTotal.Text = Localizer.clstr(775, "Total:") & " 0"
        ComboBoxBinder.BindPrivileges(clUserPrivilege)
        AddHandler Me.Load, AddressOf UserManagementForm2_Load
        AddHandler GridUser.CellContentClick, AddressOf GridUser_CellContentClick
        AddHandler chkIsChecked.Click, AddressOf chkIsChecked_Click
        AddHandler btUpdateUserInfo.Click, AddressOf btUpdateUserInfo_Click
        AddHandler btExit.Click, AddressOf btExit_Click
    End Sub

    Public Property DesNode As TreeNode

    Private dbEnrollUsers As String

End Class
