Option Strict On

Namespace LorbeTro.Server
  Partial Public MustInherit Class WebSocket

    Private syncRoot As Object
    Public ReadOnly Request As IHttpRequest
    Private Const guid As String = "258EAFA5-E914-47DA-95CA-C5AB0DC85B11"
    Public Event Message As EventHandler(Of MessageEventArgs)
    Public Event [Error] As EventHandler(Of ErrorEventArgs)
    Public Event Open As EventHandler(Of EventArgs)
    Public Event Closed As EventHandler(Of EventArgs)
    Public Property IsMasking As Boolean

#Region "WebSocket Inherit"
    Private Function CreateResponseKey(ByRef key As String) As String
      Return Convert.ToBase64String(ComputeSHA1(key & guid))

    End Function
#End Region

  End Class
End Namespace
