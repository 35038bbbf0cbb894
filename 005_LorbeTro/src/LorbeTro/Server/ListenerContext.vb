Namespace LorbeTro.Server
    ''' <summary>
    ''' Carries the request together with the settings of the server that accepted it.
    ''' </summary>
    Public Class ListenerContext

        Public Property Request As IHttpRequest
        Public Property IsSuccess As Boolean
        Public Property ErrStr As String
        Public Property ServerInfo As ServerInfomation

    End Class
End Namespace
