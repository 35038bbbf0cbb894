Partial Public Class FindPanel
    Private _popup As LorbeTro.Controls.Popup

    ''' <summary>
    ''' ol runs once here, then on every resize and every key press in txtFind.
    ''' </summary>
    Public Sub New()
        ol()
        AddHandler Me.Resize, AddressOf ol
        AddHandler txtFind.KeyPress, AddressOf ol
        AddHandler btOption.Click, AddressOf os
        AddHandler btFind.Click, AddressOf ou
    End Sub

    Public Property Node As TreeNode

    Public Event FindRequested As EventHandler(Of UsersEventArgs)

    Public Event FindOptionChanged As EventHandler(Of EventArgs)

    Public Event OptionRequested As EventHandler(Of EventArgs)
End Class
