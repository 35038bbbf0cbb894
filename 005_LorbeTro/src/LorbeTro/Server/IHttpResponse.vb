Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

Namespace LorbeTro.Server
    ''' <summary>
    ''' Writes the reply for one request over the same connection, through OutputStream or
    ''' OutputSSLStream. Request links back to the source. Headers added with AddHeader go out with
    ''' MIMEHeader.
    ''' </summary>
    Public Interface IHttpResponse
        ''' <summary>
        ''' 输出头信息
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Property MIMEHeader As String

        ReadOnly Property Request As IHttpRequest

        ''' <summary>
        ''' 获取会话流
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property OutputStream As NetworkStream

        ''' <summary>
        ''' SSL会话
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ReadOnly Property OutputSSLStream As System.Net.Security.SslStream
        ''' <summary>
        ''' 输出给浏览器
        ''' </summary>
        ''' <param name="SendData"></param>
        ''' <param name="statusCode"></param>
        Sub SendToBrowser(ByVal SendData As String, Optional statusCode As HttpStatusCode = HttpStatusCode.OK)
        ''' <summary>
        ''' 输出给浏览器
        ''' </summary>
        ''' <param name="bSendData"></param>
        ''' <param name="statusCode"></param>
        Sub SendToBrowser(ByVal bSendData() As Byte, Optional statusCode As HttpStatusCode = HttpStatusCode.OK)
        ''' <summary>
        ''' 添加自定义头
        ''' </summary>
        ''' <param name="Name"></param>
        ''' <param name="Value"></param>
        Sub AddHeader(ByVal Name As String, ByVal Value As String)
        ''' <summary>
        ''' 关闭
        ''' </summary>
        Sub Close()
    End Interface
End Namespace
