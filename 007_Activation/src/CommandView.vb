''' <summary>
''' Hosts a set of command buttons for one tree node: a caller assigns Node, and any button click
''' raises CommandExecuted with that node and the command held in the button's Tag.
''' </summary>
Public Class CommandView

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Event CommandExecuted As EventHandler(Of CommandNodeEventArgs)
    Public Property Node As TreeNode

    ''' <summary>Each button raises CommandExecuted with its command (its Tag) for Node.</summary>
    Private Sub CommandButton_Click(sender As Object, e As EventArgs) Handles btRestartCmd.Click, btDevInfoCmd.Click, btReloadUserCmd.Click, btCheckCmd.Click, btReloadAttlog.Click, btUserCommand.Click, btDelUserCmd.Click
        ' The Tag must convert to CommandsType, or CType throws; Node is passed even if never set.
        RaiseEvent CommandExecuted(Me, New CommandNodeEventArgs(Node) With {.CmdType = CType(DirectCast(sender, Control).Tag, LorbeTro.Models.CommandsType)})
    End Sub
End Class
