Imports System.IO
Imports System.Net.Sockets
Imports System.Net.WebSockets
Imports System.Text
Imports System.Threading
Imports LorbeTro.Server
Imports Xunit

Public Class ServerTests

    Private Shared Function Settings(port As Integer) As ServerInfomation
        Return New ServerInfomation With {.IPAddress = "127.0.0.1", .Port = port, .BufferSize = 8192, .ReceiveTimeout = 5000, .SendTimeout = 5000}
    End Function

    ''' <summary>
    ''' Connects to 127.0.0.1, retrying for up to 10 s while the listener's thread binds.
    ''' </summary>
    Private Shared Function Connect(port As Integer) As TcpClient
        Dim deadline = DateTime.Now.AddSeconds(10)
        Do
            Dim client As New TcpClient With {.ReceiveTimeout = 10000, .SendTimeout = 10000}
            Try
                client.Connect("127.0.0.1", port)
                Return client
            Catch ex As SocketException When DateTime.Now < deadline
                client.Close()
                Thread.Sleep(100)
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Sends the pieces 100 ms apart, ends the sending side and reads until the server closes.
    ''' </summary>
    Private Shared Function Exchange(port As Integer, ParamArray pieces As String()) As String
        Using client = Connect(port)
            Dim stream = client.GetStream()
            For Each piece In pieces
                Dim bytes = Encoding.UTF8.GetBytes(piece)
                stream.Write(bytes, 0, bytes.Length)
                Thread.Sleep(100)
            Next
            client.Client.Shutdown(SocketShutdown.Send)
            Using reader As New StreamReader(stream, Encoding.UTF8)
                Return reader.ReadToEnd()
            End Using
        End Using
    End Function

    Private Shared Function Post(path As String, body As String) As String
        Return "POST " & path & " HTTP/1.1" & vbCrLf & "Host: 127.0.0.1" & vbCrLf &
            "Content-Length: " & Encoding.UTF8.GetByteCount(body) & vbCrLf & vbCrLf
    End Function

    Private Shared Sub Await(task As Task)
        Assert.True(task.Wait(10000), "timed out")
    End Sub

    <Fact>
    Public Sub ListenerHandsTheParsedRequestToOnContextAndSendsTheAnswer()
        Dim listener As New WiseListener(Settings(18081))
        Dim seen As IHttpRequest = Nothing
        AddHandler listener.OnContext,
            Sub(sender, e)
                seen = e.Context.Request
                Dim response = seen.GetResponse()
                response.AddHeader("X-Handled", "yes")
                response.SendToBrowser("got " & seen.EntityBody)
                response.Close()
            End Sub
        Try
            ' The body comes in a later piece than the headers and holds a two-byte character.
            Dim body = "ID=1" & vbTab & "é"
            Dim answer = Exchange(18081, Post("/iclock/cdata?SN=A%20B&table=ATTLOG", body), body)
            Assert.StartsWith("HTTP/1.1 200", answer)
            Assert.Contains("X-Handled: yes" & vbCrLf, answer)
            Assert.EndsWith(vbCrLf & vbCrLf & "got " & body, answer)
            Assert.Equal("POST", seen.HttpMethod)
            Assert.Equal("/iclock/cdata", seen.AbsolutePath)
            Assert.Equal("A B", seen.QueryString("SN"))
            Assert.Equal("ATTLOG", seen.QueryString("table"))
            Assert.Equal("127.0.0.1", seen.Headers("host"))
            Assert.Equal(body, seen.EntityBody)
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub BrokenRequestsAndFailingHandlersDoNotStopTheListener()
        Dim listener As New WiseListener(Settings(18082))
        Dim errors As New List(Of String)
        Dim bodies As New List(Of String)
        AddHandler listener.OnError, Sub(sender, e) errors.Add(e.Message)
        AddHandler listener.OnContext,
            Sub(sender, e)
                bodies.Add(e.Context.Request.EntityBody)
                If bodies.Count = 1 Then
                    e.Context.Request.Close()
                    Throw New InvalidOperationException("handler failed")
                End If
                Dim response = e.Context.Request.GetResponse()
                response.SendToBrowser("served")
                response.Close()
            End Sub
        Try
            ' A body shorter than its Content-Length never reaches OnContext.
            Assert.Equal("", Exchange(18082, Post("/a", "0123456789"), "0123"))
            Assert.Equal("", Exchange(18082, Post("/b", "first"), "first"))
            Assert.EndsWith("served", Exchange(18082, Post("/c", "second"), "second"))
            Assert.Equal({"first", "second"}, bodies)
            Assert.Contains("WiseListener.ProcessContext:handler failed", errors)
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ListenerBindsTheConfiguredAddressOnly()
        Dim settings = ServerTests.Settings(18084)
        ' A documentation address that no machine holds: the bind is refused and reported.
        settings.IPAddress = "192.0.2.1"
        Dim listener As New WiseListener(settings)
        Dim errors As New Concurrent.ConcurrentQueue(Of String)
        AddHandler listener.OnError, Sub(sender, e) errors.Enqueue(e.Message)
        Try
            Dim deadline = DateTime.Now.AddSeconds(5)
            Do Until errors.Any() OrElse DateTime.Now > deadline
                Thread.Sleep(100)
            Loop
            Assert.Contains("Listen:error port:[18084]", errors.FirstOrDefault())
            Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", 18084).Close())
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub EchoWebsocketAnswersEveryMessage()
        Dim listener As New WiseListener(Settings(18083))
        AddHandler listener.OnContext,
            Sub(sender, e)
                If e.Context.Request.IsWebSocketRequest Then
                    Dim echo As New EchoWebsocket(e.Context.Request)
                End If
            End Sub
        Try
            Connect(18083).Close()
            Using client As New ClientWebSocket
                Await(client.ConnectAsync(New Uri("ws://127.0.0.1:18083/events"), CancellationToken.None))
                ' Lengths that take the 7-bit, 16-bit and 64-bit length fields.
                For Each message In {"hello", New String("x"c, 300), New String("y"c, 70000)}
                    Await(client.SendAsync(New ArraySegment(Of Byte)(Encoding.UTF8.GetBytes(message)), WebSocketMessageType.Text, True, CancellationToken.None))
                    Dim received As New MemoryStream
                    Dim buffer(65535) As Byte
                    Dim result As Task(Of WebSocketReceiveResult)
                    Do
                        result = client.ReceiveAsync(New ArraySegment(Of Byte)(buffer), CancellationToken.None)
                        Await(result)
                        received.Write(buffer, 0, result.Result.Count)
                    Loop Until result.Result.EndOfMessage
                    Assert.Equal(WebSocketMessageType.Text, result.Result.MessageType)
                    Assert.Equal("Server Side: " & message, Encoding.UTF8.GetString(received.ToArray()))
                Next
                Await(client.CloseAsync(WebSocketCloseStatus.NormalClosure, "done", CancellationToken.None))
                Assert.Equal(WebSocketState.Closed, client.State)
            End Using
        Finally
            listener.Stop()
        End Try
    End Sub

End Class
