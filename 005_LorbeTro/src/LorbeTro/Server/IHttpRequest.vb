Imports System.Collections.Specialized
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

Namespace LorbeTro.Server
    ''' <summary>
    ''' Contract for one request on one accepted Socket. WiseListener builds one for each client. If
    ''' IsSuccess is False it calls Close and drops it. Otherwise ExMessage is copied into the
    ''' context's ErrStr and the request reaches OnContext subscribers. Either SSlStream or Stream
    ''' is exposed for the connection, next to SocketClient. BytesRead gives the length of
    ''' EntityBodyData, which can be shorter than RequestBuffer. RequestLine holds the split request
    ''' line, and HttpMethod, RawUrl and HttpVersion are read from it. QueryString and GetBody serve
    ''' GET data, and EntityBody serves posted data.
    ''' </summary>
    Public Interface IHttpRequest
        ''' <summary>
        ''' 接收到的客户端数据
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Property RequestBuffer As Byte()

        ''' <summary>
        ''' 连接到客户端的Socket
        ''' </summary>
        ''' <returns></returns>
        Property SocketClient As Socket

        ''' <summary>
        ''' SSL会话
        ''' </summary>
        ''' <returns></returns>
        Property SSlStream As System.Net.Security.SslStream

        ''' <summary>
        ''' 网络会话
        ''' </summary>
        ''' <returns></returns>
        Property Stream As NetworkStream

        ''' <summary>
        ''' 客户端头信息
        ''' </summary>
        ''' <returns></returns>
        Property RequestHeaders As NameValueCollection

        ''' <summary>
        ''' 请求行(GET/POST)
        ''' </summary>
        ''' <returns></returns>
        Property RequestLine As String()

        ''' <summary>
        ''' 请求包含的数据
        ''' </summary>
        ''' <returns></returns>
        Property EntityBodyData As Byte()

        ''' <summary>
        ''' 包含数据的长度
        ''' </summary>
        ''' <returns></returns>
        Property BytesRead As Integer

        ''' <summary>
        ''' 服务器信息
        ''' </summary>
        ''' <returns></returns>
        Property ServerInfo As ServerInfomation

        ''' <summary>
        ''' 此请求是否完整
        ''' </summary>
        ''' <returns></returns>
        Property IsSuccess As Boolean

        ''' <summary>
        ''' 错误信息
        ''' </summary>
        ''' <returns></returns>
        Property ExMessage As String

        ''' <summary>
        ''' 获取原始URL
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property RawUrl As String

        ''' <summary>
        ''' 请求的相对资源
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property AbsolutePath As String

        ''' <summary>
        ''' 客户端信息
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property UserAgent As String

        ''' <summary>
        ''' 请求头
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property Headers As NameValueCollection

        ''' <summary>
        ''' 请求返回类型
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property ContentType As String

        ''' <summary>
        ''' 内容编码字符
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property ContentEncoding As Encoding

        ''' <summary>
        ''' 发送返回数据的缓冲区大小
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property SendBufferSize As Integer

        ''' <summary>
        ''' HTTP版本
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property HttpVersion As String

        ''' <summary>
        ''' 连接状态
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property Connection As String

        ''' <summary>
        ''' 是否WebSocket请求
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property IsWebSocketRequest As Boolean

        ''' <summary>
        ''' 请求的参数集合(GET方法)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property QueryString As NameValueCollection

        ''' <summary>
        ''' 包含的数据
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property EntityBody As String

        ''' <summary>
        ''' GET方法提交的数据
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property GetBody As String

        ''' <summary>
        ''' Cookie信息
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property Cookies As CookieCollection

        ''' <summary>
        ''' 域名
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property Host As String

        ''' <summary>
        ''' WebSocket秘钥
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property Sec_WebSocket_Key As String
        ReadOnly Property WANIP As String

        ''' <summary>
        ''' Remote and local ends of the accepted socket.
        ''' </summary>
        ReadOnly Property RemoteEndPoint As IPEndPoint
        ReadOnly Property LocalEndPoint As IPEndPoint

        ''' <summary>
        ''' 请求的 HTTP 方法。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property HttpMethod As String
        ''' <summary>
        ''' 分解的资源请求路径
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property PathParts As String()

        ''' <summary>
        ''' 会话超时
        ''' </summary>
        ''' <returns></returns>
        Property SessionTimeout As Integer

        ReadOnly Property IsSSL As Boolean

        ''' <summary>
        ''' 根目录URL
        ''' </summary>
        ''' <returns></returns>
        ReadOnly Property RootUrl As String
        ReadOnly Property LocalIP As String
        ''' <summary>
        ''' Receives client data into RequestBuffer.
        ''' </summary>
        Sub DoReceive()
        ''' <summary>
        ''' Releases the socket and streams. The listener calls this for requests that failed.
        ''' </summary>
        Sub Close()

        ''' <summary>
        ''' 获取响应
        ''' </summary>
        ''' <returns></returns>
        Function GetResponse() As IHttpResponse
    End Interface
End Namespace
