Imports LorbeTro.Controls


Public Class UserManagementForm
    Inherits WseChildForm

    Private mUserRepository As IUserRepository
    Private WithEvents UserBindingSource As BindingSource
    ''' <summary>
    ''' Copied from DesNode at load; it names the terminal for both the user repository and every
    ''' command object, so the listed users and the queued commands refer to the same node.
    ''' </summary>
    Private mSelectedNode As String
    Public Property DesNode As TreeNode

    Public Sub New()
        InitializeComponent()
        Me.Icon = Icon.FromHandle(ResourceAccess.file_delete.GetHicon())
        Me.Text = Localizer.Localize(786, "Delete user command")
        ' Keeps only the designer columns; otherwise binding would add an extra column for each
        ' property of the bound items.
        GridUser.AutoGenerateColumns = False
        lbTotal.Text = Localizer.Localize(775, "Total:") & " 0"
        ComboBoxBinder.FillPrivilege(clUserPrivilege)
        AddHandler Me.Load, AddressOf UserManagementForm_Load
        AddHandler Me.Shown, AddressOf UserManagementForm_Shown
        AddHandler btDeleteUser.Click, AddressOf btDeleteUser_Click
        AddHandler btDeleteEnrollment.Click, AddressOf btDeleteEnrollment_Click
        AddHandler btDeleteFP.Click, AddressOf btDeleteFP_Click
        AddHandler chkIsChecked.Click, AddressOf chkIsChecked_Click
        AddHandler GridUser.CellContentClick, AddressOf GridUser_CellContentClick
        AddHandler FindUser.FindRequested, AddressOf FindUser_FindRequested
    End Sub

    Private Sub UserManagementForm_Load(sender As Object, e As EventArgs)
        ' DesNode has to be set before the form loads; otherwise no repository is built and Shown
        ' skips the first listing.
        If DesNode Is Nothing Then Return
        mSelectedNode = DesNode.Name
        Text &= " - " & DesNode.Text
        ' This runs in Load rather than New because a property such as DesNode can only be
        ' assigned after the constructor returns.
        mUserRepository = New DeviceUserRepository(mSelectedNode, AppState.DataDirectory)
        FindUser.Node = DesNode
    End Sub

    Private Sub UserManagementForm_Shown(sender As Object, e As EventArgs)
        ' Shown follows Load, so the repository exists by now; the full list goes through the same
        ' handler as a search result.
        If mUserRepository IsNot Nothing Then FindUser_FindRequested(Me, New UsersEventArgs(mUserRepository.GetUsers()))
    End Sub

    Private Sub FindUser_FindRequested(sender As Object, e As UsersEventArgs)
        ' Each search replaces the binding source, so ticks from an earlier result are dropped and
        ' the delete buttons act only on the latest list.
        UserBindingSource = UserGrid.Show(GridUser, lbTotal, e)
    End Sub

    Private Sub GridUser_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Commits a checkbox click at once, so IsChecked reaches the bound user before the cell
        ' loses focus.
        If e.ColumnIndex = clIsChecked.Index Then GridUser.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub chkIsChecked_Click(sender As Object, e As EventArgs)
        ' Before any search UserBindingSource is Nothing, and CheckAll then returns without
        ' change.
        UserGrid.CheckAll(UserBindingSource, chkIsChecked.Checked)
    End Sub

    ''' <summary>
    ''' Queues one command for each checked user on DesNode's terminal, as queue says.
    ''' </summary>
    Private Sub QueueForCheckedUsers(queue As Func(Of LorbeTro.DeviceCommand.Command, String, Integer))
        If UserBindingSource Is Nothing Then Return
        ' Pushes a pending cell edit into the model so the filter below sees the last tick.
        GridUser.EndEdit()
        ' One command object per button press, shared by every queue call.
        Dim cmd As New LorbeTro.DeviceCommand.Command(mSelectedNode, AppState.DataDirectory)
        Dim count = 0
        For Each user In UserBindingSource.List.OfType(Of LorbeTro.Models.UserModel)().Where(Function(u) u.IsChecked)
            ' queue returns how many commands it added; for example, three checked users with two
            ' enrollment boxes ticked give 3 × 2 = 6.
            count += queue(cmd, user.Pin)
        Next
        ' This replaces the user total even when the count is 0; the next search restores it.
        lbTotal.Text = $"{count} commands queued"
    End Sub

    Private Sub btDeleteUser_Click(sender As Object, e As EventArgs)
        QueueForCheckedUsers(Function(cmd, pin)
                                 cmd.CreateCommandDeleteUser(pin)
                                 Return 1
                             End Function)
    End Sub

    Private Sub btDeleteEnrollment_Click(sender As Object, e As EventArgs)
        QueueForCheckedUsers(Function(cmd, pin)
                                 If chkDelFP.Checked Then cmd.CreateCommandDeleteFP(pin)
                                 If chkDelFace.Checked Then cmd.CreateCommandDeleteFace(pin)
                                 If chkDelPalm.Checked Then cmd.CreateCommandDeleteBioData(pin, LorbeTro.Models.BioTypes.Palm)
                                 ' Counts the ticked boxes so the total matches the commands
                                 ' created; with none ticked, nothing is queued and 0 is returned.
                                 Return {chkDelFP, chkDelFace, chkDelPalm}.Count(Function(c) c.Checked)
                             End Function)
    End Sub

    ''' <summary>
    ''' Deletes the fingers ticked in chkFP0..chkFP9.
    ''' </summary>
    Private Sub btDeleteFP_Click(sender As Object, e As EventArgs)
        ' Read once, before any user is handled; for example, ticks on chkFP1 and chkFP6 give {1,
        ' 6}, and every checked user gets both finger commands.
        Dim fingers = Enumerable.Range(0, 10).Where(Function(i) DirectCast(KryptonGroupBox2.Panel.Controls("chkFP" & i), CheckBox).Checked).ToList()
        QueueForCheckedUsers(Function(cmd, pin)
                                 For Each finger In fingers
                                     cmd.CreateCommandDeleteFP(pin, finger)
                                 Next
                                 Return fingers.Count
                             End Function)
    End Sub
End Class

''' <summary>The user list of the two user command forms.</summary>
Friend Module UserGrid
    ''' <summary>Shows the users found in grid, their number in total; returns their list.</summary>
    Friend Function Show(grid As DataGridView, total As ToolStripStatusLabel, e As UsersEventArgs) As BindingSource
        grid.DataSource = e.UserBindingSource
        ' The total comes from the event arguments, not from counting grid rows.
        total.Text = Localizer.Localize(775, "Total:") & " " & e.UserCount
        Return e.UserBindingSource
    End Function

    ''' <summary>Ticks or clears every user of users.</summary>
    Friend Sub CheckAll(users As BindingSource, isChecked As Boolean)
        If users Is Nothing Then Return
        ' Each item is cast to UserModel, so any other item type throws InvalidCastException.
        For Each user As LorbeTro.Models.UserModel In users.List
            user.IsChecked = isChecked
        Next
        ' The items were changed directly, so the grid only shows the new ticks after this reset.
        users.ResetBindings(False)
    End Sub
End Module
