' Lists the users of a terminal picked in the device tree and shows the selected user's biometric
' data. Picking a node builds the shared userRepository and sends its users through the same
' handler a find request uses. That handler binds the user grid and then runs the selection
' handler. The selection handler reads the current user's record and bio events from
' userRepository. PageDetail is hidden at construction and added back on the first selection that
' has a user and a repository.
Imports LorbeTro.Controls
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Utils
Imports LorbeTro.Models

Partial Public Class EnrollUserForm : Inherits WseChildForm
    Implements IBindingView

    Public Event NodeSelected As EventHandler(Of TreeViewEventArgs) Implements IBindingView.NodeSelected
    Public Event ReloadRequested As EventHandler(Of EventArgs) Implements IBindingView.ReloadRequested
    Public Event UsersSelected As EventHandler(Of UsersEventArgs) Implements IBindingView.UsersSelected

    Public Sub New()
        InitializeComponent()
        ' With auto-generation off, only the designer's columns appear, so bound properties
        ' without a column stay hidden.
        GridUser.AutoGenerateColumns = False
        GridBioData.AutoGenerateColumns = False
        Me.Icon = Icon.FromHandle(ResourceAccess.enrolluser.GetHicon)
        Me.Text = Localizer.Localize(750, "Enrollment user")
        TabUser.NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.Panel
        ' Panel mode with PageDetail removed leaves only the list until GridUser_SelectionChanged
        ' switches to tabs and re-adds the page.
        TabUser.Pages.Remove(PageDetail)
        ComboBoxBinder.FillBioType(clBioType)
        TabInfoRegister.SelectedPage = TabInfoRegister.Pages(0)
        ' The count reads 0 until a terminal or search supplies users.
        lbTotal.Text = Localizer.Localize(775, "Total:") & " 0"
        AddHandler Me.Load, AddressOf EnrollUserForm_Load
        AddHandler GridUser.DataError, AddressOf GridUser_DataError
        AddHandler GridBioData.DataError, AddressOf GridBioData_DataError
        AddHandler DevTree.NodeSelected, AddressOf DevTree_NodeSelected
        AddHandler FindUser.FindRequested, AddressOf FindUser_FindRequested
        AddHandler GridUser.SelectionChanged, AddressOf GridUser_SelectionChanged
        AddHandler GridUser.CellDoubleClick, AddressOf GridUser_CellDoubleClick
    End Sub

    ''' <summary>
    ''' Set only in DevTree_NodeSelected, so it stays Nothing until a terminal is picked; while
    ''' Nothing, a selection just clears the bio-data grid.
    ''' </summary>
    Private userRepository As IUserRepository

    Public Property BindingKey As String Implements IBindingView.BindingKey

    Public Property IsBound As Boolean Implements IBindingView.IsBound

    Private Property IBindingView_Cursor As Cursor Implements IBindingView.Cursor
        Get
            Return Me.Cursor
        End Get
        Set(value As Cursor)
            Me.Cursor = value
        End Set
    End Property

    Private Sub EnrollUserForm_Load(sender As Object, e As EventArgs)
        ComboBoxBinder.FillPrivilege(clUserPrivilege)
    End Sub

    ''' <summary>
    ''' A privilege or type that the combo items lack shows as an empty cell.
    ''' </summary>
    Private Sub GridUser_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' As with the user grid, a cell value the column cannot show raises no exception.
    ''' </summary>
    Private Sub GridBioData_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Lists the users of the terminal picked in the tree (not of its root, named "0").
    ''' </summary>
    Private Sub DevTree_NodeSelected(sender As Object, e As TreeViewEventArgs)
        If e.Node.Name = "0" Then Return
        FindUser.Node = e.Node
        userRepository = New DeviceUserRepository(e.Node.Name, AppState.DataDirectory)
        ' Reusing the find handler gives a tree pick and a search one display path.
        FindUser_FindRequested(sender, New UsersEventArgs(userRepository.GetUsers()))
    End Sub

    Private Sub FindUser_FindRequested(sender As Object, e As UsersEventArgs)
        TabUser.SelectedPage = PageList
        GridUser.DataSource = e.UserBindingSource
        lbTotal.Text = Localizer.Localize(775, "Total:") & " " & e.UserCount
        ' Called directly so the detail follows the row now current after rebinding.
        GridUser_SelectionChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the selected user's biometric data: the templates, and the fingers, face, palm and
    ''' photo marked on PageDetail, which is put back beside the list.
    ''' </summary>
    Private Sub GridUser_SelectionChanged(sender As Object, e As EventArgs)
        Dim user = TryCast(GridUser.CurrentRow?.DataBoundItem, UserModel)
        ' This early return clears only the bio-data grid; markers, checkboxes and photo keep the
        ' previous user's state.
        If user Is Nothing OrElse userRepository Is Nothing Then
            GridBioData.DataSource = Nothing
            Return
        End If
        Dim record = userRepository.LoadUser(user.Pin)
        GridBioData.DataSource = userRepository.GetBioDataEvents(user.Pin)
        ' Controls FP0 to FP9 match the finger indexes in record.Fingers; for example, Fingers
        ' holding 3 turns FP3 green and leaves FP2 grey.
        For i = 0 To 9
            PanelFP.Controls("FP" & i).BackColor = If(record.Fingers.Contains(i), Color.LimeGreen, Color.Gainsboro)
        Next
        Face.BackColor = If(record.HasFace, Color.LimeGreen, Color.Gainsboro)
        chkIsEnrollFace.Checked = record.HasFace
        chkIsEnrollPalm.Checked = record.HasPalm
        ' Cleared first so a user without a photo never shows the previous one.
        PanelUserPhoto.BackgroundImage = Nothing
        If record.BioPhoto?.BioContent IsNot Nothing Then
            Try
                PanelUserPhoto.BackgroundImage = Image.FromStream(New IO.MemoryStream(record.BioPhoto.BioContent))
            Catch ex As ArgumentException
                ' Content that is no picture leaves the photo empty.
            End Try
        End If
        ' The Contains check keeps PageDetail from being added twice on later selections.
        If Not TabUser.Pages.Contains(PageDetail) Then
            TabUser.NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.BarTabGroup
            TabUser.Pages.Add(PageDetail)
        End If
    End Sub

    Private Sub GridUser_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        ' RowIndex -1 is the header row, and nothing opens before PageDetail has been re-added.
        If e.RowIndex >= 0 AndAlso TabUser.Pages.Contains(PageDetail) Then TabUser.SelectedPage = PageDetail
    End Sub

End Class
