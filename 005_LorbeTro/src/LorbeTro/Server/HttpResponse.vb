Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Namespace LorbeTro.Server
    ''' <summary>
    ''' The answer to one request: a status line, Content-Type (MIMEHeader), Content-Length,
    ''' Connection: close and the headers given to AddHeader, then the body.
    ''' </summary>
    Public Class HttpResponse
        Implements IHttpResponse

        Private ReadOnly _headers As New StringBuilder

        Public Sub New(request As IHttpRequest)
            Me.Request = request
            Me.MIMEHeader = "text/html; charset=utf-8"
        End Sub

        ''' <summary>
        ''' The Content-Type of the answer.
        ''' </summary>
        Public Property MIMEHeader As String Implements IHttpResponse.MIMEHeader

        Public ReadOnly Property Request As IHttpRequest Implements IHttpResponse.Request

        Public ReadOnly Property OutputStream As NetworkStream Implements IHttpResponse.OutputStream
            Get
                Return Me.Request.Stream
            End Get
        End Property

        Public ReadOnly Property OutputSSLStream As System.Net.Security.SslStream Implements IHttpResponse.OutputSSLStream
            Get
                Return Me.Request.SSlStream
            End Get
        End Property

        ''' <summary>
        ''' Sends the text as UTF-8.
        ''' </summary>
        Public Sub SendToBrowser(SendData As String, Optional statusCode As HttpStatusCode = HttpStatusCode.OK) Implements IHttpResponse.SendToBrowser
            Me.SendToBrowser(Encoding.UTF8.GetBytes(SendData), statusCode)
        End Sub

        Public Sub SendToBrowser(bSendData() As Byte, Optional statusCode As HttpStatusCode = HttpStatusCode.OK) Implements IHttpResponse.SendToBrowser
            Dim head = Encoding.UTF8.GetBytes(Me.Request.HttpVersion & " " & CInt(statusCode) & " " & statusCode.ToString() & vbCrLf &
                "Content-Type: " & Me.MIMEHeader & vbCrLf & "Content-Length: " & bSendData.Length & vbCrLf &
                "Connection: close" & vbCrLf & Me._headers.ToString() & vbCrLf)
            Dim output As IO.Stream = If(CType(Me.OutputSSLStream, IO.Stream), Me.OutputStream)
            output.Write(head, 0, head.Length)
            output.Write(bSendData, 0, bSendData.Length)
            output.Flush()
        End Sub

        Public Sub AddHeader(Name As String, Value As String) Implements IHttpResponse.AddHeader
            Me._headers.Append(Name & ": " & Value & vbCrLf)
        End Sub

        Public Sub Close() Implements IHttpResponse.Close
            Me.Request.Close()
        End Sub

    End Class
End Namespace
