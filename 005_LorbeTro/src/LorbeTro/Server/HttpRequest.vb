Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Text
Imports LorbeTro.Utils

Namespace LorbeTro.Server
    ''' <summary>
    ''' One HTTP request read from an accepted socket. The constructor receives and parses it at
    ''' once: IsSuccess is True when the request line, the headers and the whole body (by
    ''' Content-Length) have arrived; otherwise ExMessage tells why not.
    ''' </summary>
    Public Class HttpRequest
        Implements IHttpRequest

        Public Sub New(client As Socket, serverInfo As ServerInfomation)
            Me.SocketClient = client
            Me.ServerInfo = serverInfo
            Me.SessionTimeout = serverInfo.SessionTimeout
            Try
                client.ReceiveTimeout = serverInfo.ReceiveTimeout
                Me.Stream = New NetworkStream(client, True)
                If serverInfo.IsSSL Then
                    Me.SSlStream = New SslStream(Me.Stream, False)
                    Me.SSlStream.AuthenticateAsServer(serverInfo.ServerCertificate)
                End If
                Me.DoReceive()
            Catch ex As Exception
                Me.ExMessage = ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Reads until the blank line after the headers, then until Content-Length bytes of body
        ''' have come, and parses what it read.
        ''' </summary>
        Public Sub DoReceive() Implements IHttpRequest.DoReceive
            Dim input As Stream = If(CType(Me.SSlStream, Stream), Me.Stream)
            Dim received As New MemoryStream
            Dim chunk(8191) As Byte
            Dim headEnd As Integer = -1
            Dim bodyLength As Integer = 0
            Do
                Dim count = input.Read(chunk, 0, chunk.Length)
                If count = 0 Then Exit Do
                received.Write(chunk, 0, count)
                Me.RequestBuffer = received.ToArray()
                If headEnd < 0 Then
                    ' Latin-1 keeps one char per byte, so the index is a byte offset.
                    headEnd = Encoding.GetEncoding(28591).GetString(Me.RequestBuffer).IndexOf(vbCrLf & vbCrLf)
                    If headEnd >= 0 Then
                        Dim lines = Encoding.UTF8.GetString(Me.RequestBuffer, 0, headEnd).Split(New String() {vbCrLf}, StringSplitOptions.None)
                        Me.RequestLine = lines(0).Split(" "c)
                        Me.RequestHeaders = New NameValueCollection
                        For Each line In lines.Skip(1)
                            Dim colon = line.IndexOf(":"c)
                            If colon > 0 Then Me.RequestHeaders.Add(line.Substring(0, colon).Trim(), line.Substring(colon + 1).Trim())
                        Next
                        bodyLength = Check.ParserInt(Me.RequestHeaders("Content-Length"))
                    End If
                End If
            Loop Until headEnd >= 0 AndAlso Me.RequestBuffer.Length >= headEnd + 4 + bodyLength
            If headEnd < 0 Then
                Me.ExMessage = "Incomplete request headers"
                Exit Sub
            End If
            Me.EntityBodyData = Me.RequestBuffer.Skip(headEnd + 4).Take(bodyLength).ToArray()
            Me.BytesRead = Me.EntityBodyData.Length
            Me.IsSuccess = Me.RequestLine.Length = 3 AndAlso Me.BytesRead = bodyLength
            If Not Me.IsSuccess Then Me.ExMessage = "Bad request line or incomplete body"
        End Sub

        ''' <summary>
        ''' Closes the streams and the socket.
        ''' </summary>
        Public Sub Close() Implements IHttpRequest.Close
            If Me.SSlStream IsNot Nothing Then Me.SSlStream.Close()
            If Me.Stream IsNot Nothing Then Me.Stream.Close()
            Me.SocketClient.Close()
        End Sub

        Public Function GetResponse() As IHttpResponse Implements IHttpRequest.GetResponse
            Return New HttpResponse(Me)
        End Function

        Public Property RequestBuffer As Byte() Implements IHttpRequest.RequestBuffer
        Public Property SocketClient As Socket Implements IHttpRequest.SocketClient
        Public Property SSlStream As SslStream Implements IHttpRequest.SSlStream
        Public Property Stream As NetworkStream Implements IHttpRequest.Stream
        Public Property RequestHeaders As NameValueCollection Implements IHttpRequest.RequestHeaders
        Public Property RequestLine As String() Implements IHttpRequest.RequestLine
        Public Property EntityBodyData As Byte() Implements IHttpRequest.EntityBodyData
        Public Property BytesRead As Integer Implements IHttpRequest.BytesRead
        Public Property ServerInfo As ServerInfomation Implements IHttpRequest.ServerInfo
        Public Property IsSuccess As Boolean Implements IHttpRequest.IsSuccess
        Public Property ExMessage As String Implements IHttpRequest.ExMessage
        Public Property SessionTimeout As Integer Implements IHttpRequest.SessionTimeout

        Public ReadOnly Property HttpMethod As String Implements IHttpRequest.HttpMethod
            Get
                Return Me.RequestLine(0)
            End Get
        End Property

        Public ReadOnly Property RawUrl As String Implements IHttpRequest.RawUrl
            Get
                Return Me.RequestLine(1)
            End Get
        End Property

        Public ReadOnly Property HttpVersion As String Implements IHttpRequest.HttpVersion
            Get
                Return Me.RequestLine(2)
            End Get
        End Property

        ''' <summary>
        ''' The decoded path of RawUrl, without the query string.
        ''' </summary>
        Public ReadOnly Property AbsolutePath As String Implements IHttpRequest.AbsolutePath
            Get
                Return Uri.UnescapeDataString(Me.RawUrl.Split("?"c)(0))
            End Get
        End Property

        Public ReadOnly Property PathParts As String() Implements IHttpRequest.PathParts
            Get
                Return Me.AbsolutePath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            End Get
        End Property

        ''' <summary>
        ''' The query string of RawUrl as sent, without the "?".
        ''' </summary>
        Public ReadOnly Property GetBody As String Implements IHttpRequest.GetBody
            Get
                Dim mark = Me.RawUrl.IndexOf("?"c)
                Return If(mark < 0, "", Me.RawUrl.Substring(mark + 1))
            End Get
        End Property

        Public ReadOnly Property QueryString As NameValueCollection Implements IHttpRequest.QueryString
            Get
                Dim result As New NameValueCollection
                For Each pair In Me.GetBody.Split(New Char() {"&"c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim parts = pair.Replace("+"c, " "c).Split(New Char() {"="c}, 2)
                    result.Add(Uri.UnescapeDataString(parts(0)), If(parts.Length > 1, Uri.UnescapeDataString(parts(1)), ""))
                Next
                Return result
            End Get
        End Property

        Public ReadOnly Property Headers As NameValueCollection Implements IHttpRequest.Headers
            Get
                Return Me.RequestHeaders
            End Get
        End Property

        Public ReadOnly Property UserAgent As String Implements IHttpRequest.UserAgent
            Get
                Return Me.RequestHeaders("User-Agent")
            End Get
        End Property

        Public ReadOnly Property Host As String Implements IHttpRequest.Host
            Get
                Return Me.RequestHeaders("Host")
            End Get
        End Property

        Public ReadOnly Property Connection As String Implements IHttpRequest.Connection
            Get
                Return Me.RequestHeaders("Connection")
            End Get
        End Property

        Public ReadOnly Property ContentType As String Implements IHttpRequest.ContentType
            Get
                Return Me.RequestHeaders("Content-Type")
            End Get
        End Property

        ''' <summary>
        ''' The charset named in Content-Type, UTF-8 when none is named.
        ''' </summary>
        Public ReadOnly Property ContentEncoding As Encoding Implements IHttpRequest.ContentEncoding
            Get
                Dim charset = If(Me.ContentType, "").Split(";"c).Select(Function(p) p.Trim()).FirstOrDefault(Function(p) p.StartsWith("charset=", StringComparison.OrdinalIgnoreCase))
                Return If(charset Is Nothing, Encoding.UTF8, Encoding.GetEncoding(charset.Substring(8).Trim(""""c)))
            End Get
        End Property

        Public ReadOnly Property EntityBody As String Implements IHttpRequest.EntityBody
            Get
                Return Me.ContentEncoding.GetString(Me.EntityBodyData)
            End Get
        End Property

        Public ReadOnly Property Cookies As CookieCollection Implements IHttpRequest.Cookies
            Get
                Dim result As New CookieCollection
                For Each pair In Core.StringSplitter.Split(If(Me.RequestHeaders("Cookie"), ""), New Char() {";"c})
                    Dim parts = pair.Split(New Char() {"="c}, 2)
                    If parts.Length = 2 Then result.Add(New Cookie(parts(0).Trim(), parts(1).Trim()))
                Next
                Return result
            End Get
        End Property

        Public ReadOnly Property IsWebSocketRequest As Boolean Implements IHttpRequest.IsWebSocketRequest
            Get
                Return String.Equals(Me.RequestHeaders("Upgrade"), "websocket", StringComparison.OrdinalIgnoreCase) AndAlso
                    If(Me.Connection, "").IndexOf("Upgrade", StringComparison.OrdinalIgnoreCase) >= 0
            End Get
        End Property

        Public ReadOnly Property Sec_WebSocket_Key As String Implements IHttpRequest.Sec_WebSocket_Key
            Get
                Return Me.RequestHeaders("Sec-WebSocket-Key")
            End Get
        End Property

        Public ReadOnly Property SendBufferSize As Integer Implements IHttpRequest.SendBufferSize
            Get
                Return Me.ServerInfo.BufferSize
            End Get
        End Property

        Public ReadOnly Property RemoteEndPoint As IPEndPoint Implements IHttpRequest.RemoteEndPoint
            Get
                Return CType(Me.SocketClient.RemoteEndPoint, IPEndPoint)
            End Get
        End Property

        Public ReadOnly Property LocalEndPoint As IPEndPoint Implements IHttpRequest.LocalEndPoint
            Get
                Return CType(Me.SocketClient.LocalEndPoint, IPEndPoint)
            End Get
        End Property

        ''' <summary>
        ''' The client's address as this server sees it.
        ''' </summary>
        Public ReadOnly Property WANIP As String Implements IHttpRequest.WANIP
            Get
                Return Me.RemoteEndPoint.Address.ToString()
            End Get
        End Property

        Public ReadOnly Property LocalIP As String Implements IHttpRequest.LocalIP
            Get
                Return Me.LocalEndPoint.Address.ToString()
            End Get
        End Property

        Public ReadOnly Property IsSSL As Boolean Implements IHttpRequest.IsSSL
            Get
                Return Me.SSlStream IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property RootUrl As String Implements IHttpRequest.RootUrl
            Get
                Return If(Me.IsSSL, "https://", "http://") & Me.Host & "/"
            End Get
        End Property

    End Class
End Namespace
