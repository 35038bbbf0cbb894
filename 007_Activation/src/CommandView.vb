Public Class CommandView

    ''' <summary>
    ''' InitializeComponent must run first so the command buttons exist before use.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Event CommandExecuted As EventHandler(Of CommandNodeEventArgs)
    Public Property Node As TreeNode
End Class
