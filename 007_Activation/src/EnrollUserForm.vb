Imports LorbeTro.Controls
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Utils

Partial Public Class EnrollUserForm : Inherits WseChildForm
    Implements IBindingView

    Public Event NodeSelected As EventHandler(Of TreeViewEventArgs) Implements IBindingView.bjk
    Public Event ReloadRequested As EventHandler(Of EventArgs) Implements IBindingView.bjl
    Public Event UsersSelected As EventHandler(Of UsersEventArgs) Implements IBindingView.bjm

    Public Sub New()
        InitializeComponent()
        ' Without this, binding a data source would add a column for every bound property beside
        ' the designer columns.
        GridUser.AutoGenerateColumns = False
        GridBioData.AutoGenerateColumns = False
        Me.Icon = Icon.FromHandle(ResourceAccess.enrolluser.GetHicon)
        Me.Text = Localizer.GetText(750, "Enrollment user")
        TabUser.NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.Panel
        TabUser.Pages.Remove(PageDetail)
        ' Fill the combo items before any rows bind, since a cell value missing from them raises
        ' DataError.
        ComboBoxBinder.FillBioType(clBioType)
        TabInfoRegister.SelectedPage = TabInfoRegister.Pages(0)
        lbTotal.Text = Localizer.GetText(775, "Total:") & " 0"
        AddHandler Me.Load, AddressOf EnrollUserForm_Load
        AddHandler GridUser.DataError, AddressOf GridUser_DataError
        AddHandler GridBioData.DataError, AddressOf GridBioData_DataError
    End Sub

    Public Property BindingKey As String Implements IBindingView.bji

    Public Property IsBound As Boolean Implements IBindingView.bjj

    ''' <summary>
    ''' Private, so the form cursor is set only through IBindingView.
    ''' </summary>
    Private Property IBindingView_Cursor As Cursor Implements IBindingView.Cursor
        Get
            Return Me.Cursor
        End Get
        Set(value As Cursor)
            Me.Cursor = value
        End Set
    End Property

End Class
