Partial Public Class FindPanel
    Private _popup As LorbeTro.Controls.Popup

    ''' <summary>
    ''' The controls are built once here; Enter in txtFind finds as btFind does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler txtFind.KeyPress, AddressOf txtFind_KeyPress
        AddHandler btOption.Click, AddressOf btOption_Click
        AddHandler btFind.Click, AddressOf btFind_Click
    End Sub

    Public Property Node As TreeNode

    Public Event FindRequested As EventHandler(Of UsersEventArgs)

    Public Event FindOptionChanged As EventHandler(Of EventArgs)

    Public Event OptionRequested As EventHandler(Of EventArgs)

    Private Sub txtFind_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            btFind_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Shows the find options below the box; applying them closes the popup.
    ''' </summary>
    Private Sub btOption_Click(sender As Object, e As EventArgs)
        RaiseEvent OptionRequested(Me, EventArgs.Empty)
        Dim options As New OptionsPanel()
        _popup = New LorbeTro.Controls.Popup(options)
        AddHandler options.ApplyRequested, Sub()
                                               _popup.Close()
                                               RaiseEvent FindOptionChanged(Me, EventArgs.Empty)
                                           End Sub
        _popup.Show(txtFind, New Point(0, txtFind.Height))
    End Sub

    ''' <summary>
    ''' Finds the users of Node's terminal that the text finds (all when it is empty).
    ''' </summary>
    Private Sub btFind_Click(sender As Object, e As EventArgs)
        If Node Is Nothing Then Return
        Dim provider As IUserListProvider = New DeviceUserRepository(Node.Name, AppState.DataDirectory)
        provider.UserFilter = txtFind.Text
        RaiseEvent FindRequested(Me, New UsersEventArgs(provider.LoadUsers()))
    End Sub
End Class
