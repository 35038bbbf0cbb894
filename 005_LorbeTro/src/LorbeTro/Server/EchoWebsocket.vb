Namespace LorbeTro.Server
    Public Class EchoWebsocket
        Inherits WebSocket

        Public Sub New(request As IHttpRequest)
            ' pass the request object to base class for access
            MyBase.New(request)

        End Sub

        ''' <summary>
        ''' Replies to every text message with "Server Side: " prepended; RawData is ignored.
        ''' </summary>
        Private Sub OnMessageReceived(ByVal sender As Object, ByVal e As MessageEventArgs) Handles MyBase.Message
            Dim readString = "Server Side: " & e.Data
            Send(readString, Core.EmbeddedResource.ll(42044))
        End Sub
    End Class
End Namespace
