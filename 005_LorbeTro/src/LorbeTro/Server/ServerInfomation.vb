Imports System.Security.Cryptography.X509Certificates

Namespace LorbeTro.Server
    ''' <summary>
    ''' Settings for one server instance: binding, SSL, authentication, request filters, limits and
    ''' timeouts.
    ''' </summary>
    Public Class ServerInfomation

        Public Property IPAddress As String
        Public Property Port As Integer
        Public Property IsSSL As Boolean
        Public Property ServerCertificate As X509Certificate

        Public Property ServerName As String
        Public Property Developer As String
        Public Property Last_Modified As String
        Public Property Company As String

        Public Property SSLMode As Integer
        Public Property SSLSerialNumber As String
        Public Property SSLFileName As String
        Public Property SSLFilePass As String

        Public Property ModeSupport As Integer

        Public Property IsReCaptcha As Boolean
        Public Property RenderKey As String
        Public Property ServerKey As String

        Public Property IsHttpAuth As Boolean
        Public Property HttpUser As String
        Public Property HttpPass As String


        ''' <summary>
        ''' Filter lists default to Nothing until assigned, so readers must check before iterating.
        ''' </summary>
        Public Property AcceptHost As String()
        Public Property NotAcceptString As String()
        Public Property AcceptExtension As String()
        Public Property AcceptMethod As String()

        Public Property NotAcceptExtension As String()

        Public Property SQLInjection As String()

        Public Property DeviceAbsolutePath As String()

        Public Property XssAttackData As String()

        Public Property SessionTimeout As Integer

        ''' <summary>
        ''' Set from Core.EmbeddedResource.ll when each instance is constructed; assigning the
        ''' property afterwards overrides it.
        ''' </summary>
        Public Property LimitedCPU As Integer = Core.EmbeddedResource.ll(42000)

        ''' <summary>
        ''' SocketServer applies this one value to both the send and the receive buffer.
        ''' </summary>
        Public Property BufferSize As Integer
        Public Property ReceiveTimeout As Integer
        Public Property SendTimeout As Integer
        Public Property TimeOutWebsocket As Boolean

    End Class
End Namespace
