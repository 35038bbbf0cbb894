' Stand-in for 005's hidden value store (Core.EmbeddedResource.ll and StringSplitter.ail), whose
' data the first commit does not hold. Each offset that the code reads answers the value its caller
' needs; any other offset throws.
Imports System.Net.Sockets

Namespace Core
    Friend NotInheritable Class EmbeddedResource
        Friend Shared Function ll(offset As Integer) As Integer
            Select Case offset
                Case 42000 : Return 80                                  ' ServerInfomation.LimitedCPU, as the "LimitedCPU" parameter
                Case 42004 : Return AddressFamily.InterNetwork           ' SocketServer: IPv4 (it binds 127.0.0.1)
                Case 42008 : Return SocketType.Stream
                Case 42012 : Return ProtocolType.Tcp
                Case 42016 : Return 0                                   ' linger off
                Case 42020 : Return 0                                   ' linger time
                Case 42024 : Return SocketOptionLevel.Socket
                Case 42028 : Return SocketOptionName.Linger
                Case 42032 : Return 0                                   ' ExclusiveAddressUse off
                Case 42036 : Return 1                                   ' NoDelay on
                Case 42040 : Return 64                                  ' Ttl
                Case 42044 : Return 1                                   ' WebSocket opcode: text frame
            End Select
            Throw New ArgumentOutOfRangeException(NameOf(offset))
        End Function
    End Class

    Partial Friend Module StringSplitter
        Private Sub ail()
        End Sub
    End Module
End Namespace
