Imports LorbeTro.Server

Partial Friend Class HttpRequestHandler
    Implements IResetAction

    Private _request As IHttpRequest
    Private _syncRoot As Object

    Public Sub New()
        _syncRoot = New Object
    End Sub

    ''' <summary>
    ''' The handler holds only one request at a time, and setting this property replaces the
    ''' previous reference.
    ''' </summary>
    Public Property Request As IHttpRequest
        Get
            Return _request
        End Get
        Set(value As IHttpRequest)
            _request = value
        End Set
    End Property

End Class
