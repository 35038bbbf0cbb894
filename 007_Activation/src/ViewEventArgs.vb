Imports LorbeTro.Models

Public Class UsersEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Users keeps the passed list, not a copy, and the binding source wraps that same list.
    ''' Reassigning Users later leaves UserBindingSource on the old list.
    ''' </summary>
    Public Sub New(userList As List(Of UserModel))
        Me.Users = userList
        UserBindingSource = New BindingSource With {
            .DataSource = Me.Users
        }
    End Sub

    Public Property Users As List(Of UserModel)

    Public Property UserBindingSource As BindingSource

    Public ReadOnly Property UserCount As Integer
        Get
            ' Throws when the args were built with Nothing.
            Return Users.Count
        End Get
    End Property
End Class

Public Class ConfigurationBase
End Class

Public Class CommandNodeEventArgs
    Inherits EventArgs

    Private _nodeSelected As TreeNode

    ''' <summary>
    ''' The constructor does not set this, so it keeps the enum's zero value until assigned.
    ''' </summary>
    Public Property CmdType As CommandsType

    Public Sub New(nodeSelected As TreeNode)
        _nodeSelected = nodeSelected
    End Sub

    Public ReadOnly Property Node As TreeNode
        Get
            Return _nodeSelected
        End Get
    End Property
End Class
