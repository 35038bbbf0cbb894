Imports System.Net
Imports System.Net.Sockets

Namespace Core
    ''' <summary>
    ''' Exposes TcpListener's listening state and the bind state of its underlying socket.
    ''' </summary>
    Friend Class ExtendedTcpListener
        Inherits TcpListener

#Region "Public Constructors"

        Public Sub New(localEP As IPEndPoint)
            MyBase.New(localEP)
        End Sub

        Public Sub New(localaddr As IPAddress, port As Integer)
            MyBase.New(localaddr, port)
        End Sub

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Active is protected in TcpListener, so this read-only wrapper makes it visible.
        ''' </summary>
        Public ReadOnly Property IsActive As Boolean
            Get
                Return Active
            End Get
        End Property

        Public ReadOnly Property IsBound As Boolean
            Get
                Return Server.IsBound
            End Get
        End Property

#End Region

    End Class
End Namespace
