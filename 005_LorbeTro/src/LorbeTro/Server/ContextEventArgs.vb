Namespace LorbeTro.Server
    ''' <summary>
    ''' Payload of OnContext: the context of one request that the listener has read.
    ''' </summary>
    Public Class ContextEventArgs
        Inherits EventArgs

        Friend Sub New(context As ListenerContext)
            m_context = context
        End Sub

        Public ReadOnly Property Context As ListenerContext
            Get
                Return m_context
            End Get
        End Property

#Region "Private Fields"

        Private m_context As ListenerContext

#End Region

    End Class
End Namespace
