' Lists the users stored for one terminal and queues commands that send the checked users, and
' their biometric data of the ticked kinds, to each terminal ticked in the device tree. Load
' builds the repository from DesNode and binds the grid through the same handler that FindUser's
' searches raise. The grid's binding source is the shared state between listing and queuing.
Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Models
Public Class UserManagementForm2
    Inherits LorbeTro.Controls.WseChildForm

    ''' <summary>
    ''' Built in Load from DesNode's name and the data directory; the update button reads bio
    ''' events, templates and photos from it.
    ''' </summary>
    Private userRepository As IUserRepository

    ''' <summary>
    ''' Replaced by UserGrid.Show on each find request; it stays Nothing until a list is shown,
    ''' which the update button checks before queuing.
    ''' </summary>
    Private WithEvents UserBindingSource As BindingSource

    Public Sub New()
        InitializeComponent()
        Icon = System.Drawing.Icon.FromHandle(ResourceAccess.cmdUser.GetHicon())
        Text = Localizer.Localize(776, "User command")


        GridUser.AutoGenerateColumns = False
        ' The users go to the terminals ticked in the tree.
        DevTree.tvDev.TreeView.CheckBoxes = True
        lbTotal.Text = Localizer.Localize(775, "Total:") & " 0"
        ComboBoxBinder.FillPrivilege(clUserPrivilege)
        AddHandler Me.Load, AddressOf UserManagementForm2_Load
        AddHandler GridUser.CellContentClick, AddressOf GridUser_CellContentClick
        AddHandler chkIsChecked.Click, AddressOf chkIsChecked_Click
        AddHandler btUpdateUserInfo.Click, AddressOf btUpdateUserInfo_Click
        AddHandler btExit.Click, AddressOf btExit_Click
        AddHandler FindUser.FindRequested, AddressOf FindUser_FindRequested
    End Sub

    ''' <summary>
    ''' Must be set before the form loads; without it Load returns early, leaving no list and no
    ''' repository.
    ''' </summary>
    Public Property DesNode As TreeNode

    Private selectedNode As String

    ''' <summary>
    ''' Lists the users of DesNode's terminal; the terminals to send them to are ticked in DevTree.
    ''' </summary>
    Private Sub UserManagementForm2_Load(sender As Object, e As EventArgs)
        If DesNode Is Nothing Then Return
        selectedNode = DesNode.Name
        Text &= " - " & DesNode.Text
        userRepository = New DeviceUserRepository(selectedNode, AppState.DataDirectory)
        FindUser.Node = DesNode
        ' Routing the first list through the find handler binds it the same way later searches are
        ' bound.
        FindUser_FindRequested(Me, New UsersEventArgs(userRepository.GetUsers()))
    End Sub

    Private Sub FindUser_FindRequested(sender As Object, e As UsersEventArgs)
        UserBindingSource = UserGrid.Show(GridUser, lbTotal, e)
    End Sub

    ''' <summary>
    ''' A tick in the check column reaches the user at once, not when the cell is left.
    ''' </summary>
    Private Sub GridUser_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = clIsChecked.Index Then GridUser.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub chkIsChecked_Click(sender As Object, e As EventArgs)
        UserGrid.CheckAll(UserBindingSource, chkIsChecked.Checked)
    End Sub

    ''' <summary>
    ''' Queues, on each terminal ticked in DevTree, each checked user and the biometric data of
    ''' the kinds ticked.
    ''' </summary>
    Private Sub btUpdateUserInfo_Click(sender As Object, e As EventArgs)
        If UserBindingSource Is Nothing Then Return
        ' Commits a pending cell edit so a tick still being edited is counted.
        GridUser.EndEdit()
        Dim users = UserBindingSource.List.OfType(Of UserModel)().Where(Function(u) u.IsChecked).ToList()
        ' Only nodes that VisibleNodes returns and that are ticked receive commands.
        Dim terminals = DevTree.VisibleNodes.Where(Function(n) n.Checked).ToList()
        Dim reg As New RegisterModel With {.IsFP = chkFP.Checked, .IsFace = chkFace.Checked, .IsPalm = chkPalm.Checked, .IsBioPhoto = chkBioPhoto.Checked}
        ' Each Create call adds one; with 2 terminals and 3 users who each have one fingerprint
        ' bio event and 2 fingerprint templates, and only FP ticked, each user gives 1 + 1 + 2 =
        ' 4, so 2 × 3 × 4 = 24.
        Dim count = 0
        For Each terminal In terminals
            Dim cmd As New LorbeTro.DeviceCommand.Command(terminal.Name, AppState.DataDirectory)
            For Each user In users
                cmd.CreateCommandUser(user, reg)
                count += 1
                ' Face covers VisibleLightFace too and Palm covers PalmPrint; the bio photo tick
                ' selects no bio events.
                For Each bio In userRepository.GetBioDataEvents(user.Pin)
                    If (reg.IsFP AndAlso bio.BioType = BioTypes.Fingerprint) OrElse
                       (reg.IsFace AndAlso (bio.BioType = BioTypes.Face OrElse bio.BioType = BioTypes.VisibleLightFace)) OrElse
                       (reg.IsPalm AndAlso (bio.BioType = BioTypes.Palm OrElse bio.BioType = BioTypes.PalmPrint)) Then
                        cmd.CreateCommandTemplate(CommandsType.UpdateBioData, bio)
                        count += 1
                    End If
                Next
                ' An empty list when the kind is unticked skips the loop without querying the
                ' repository.
                For Each template In If(reg.IsFP, userRepository.GetTemplates("Fingerprint", user.Pin), New List(Of TemplateModel))
                    cmd.CreateCommandTemplate(CommandsType.UpdateFingerTmp, template)
                    count += 1
                Next
                For Each template In If(reg.IsFace, userRepository.GetTemplates("Face", user.Pin), New List(Of TemplateModel))
                    cmd.CreateCommandTemplate(CommandsType.UpdateFace, template)
                    count += 1
                Next
                ' LoadUser runs only when bio photos are ticked; a user without a photo adds no
                ' command.
                Dim photo = If(reg.IsBioPhoto, userRepository.LoadUser(user.Pin).BioPhoto, Nothing)
                If photo IsNot Nothing Then
                    cmd.CreateCommandBioPhoto(photo)
                    count += 1
                End If
            Next
        Next
        ' The user count is not multiplied by terminals; with no ticked terminal the command count
        ' is 0.
        lbTotal.Text = $"{count} commands queued for {users.Count} users on {terminals.Count} terminals"
    End Sub

    Private Sub btExit_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

End Class
