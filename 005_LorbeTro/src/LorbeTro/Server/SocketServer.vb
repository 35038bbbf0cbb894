Imports System.Net.Sockets

Namespace LorbeTro.Server
    Public Class SocketServer
        Inherits Socket

        ''' <summary>
        ''' Family, type and protocol come from Core.EmbeddedResource.ll; buffer size and timeouts
        ''' come from the caller.
        ''' </summary>
        Public Sub New(BufferSize As Integer, ReceiveTimeout As Integer, SendTimeout As Integer)
            MyBase.New(Core.EmbeddedResource.ll(42004), Core.EmbeddedResource.ll(42008), Core.EmbeddedResource.ll(42012))
            ' Any nonzero value enables lingering; the second argument is the linger time in
            ' seconds.
            Dim linger As New LingerOption(Core.EmbeddedResource.ll(42016) <> 0, Core.EmbeddedResource.ll(42020))
            MyBase.SetSocketOption(Core.EmbeddedResource.ll(42024), Core.EmbeddedResource.ll(42028), linger)
            MyBase.ExclusiveAddressUse = Core.EmbeddedResource.ll(42032) <> 0
            MyBase.NoDelay = Core.EmbeddedResource.ll(42036) <> 0
            MyBase.ReceiveBufferSize = BufferSize
            ' Timeouts are in milliseconds; 0 or -1 means wait forever.
            MyBase.ReceiveTimeout = ReceiveTimeout
            MyBase.SendBufferSize = BufferSize
            MyBase.SendTimeout = SendTimeout
            MyBase.Ttl = Core.EmbeddedResource.ll(42040)

        End Sub

    End Class
End Namespace
