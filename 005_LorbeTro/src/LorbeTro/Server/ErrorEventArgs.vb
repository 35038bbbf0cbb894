Namespace LorbeTro.Server
    ''' <summary>
    ''' Error details fixed at construction; neither value can change afterwards.
    ''' </summary>
    Public Class ErrorEventArgs
        Inherits EventArgs

        Private m_msg As String
        Private m_excp As System.Exception

        ''' <summary>
        ''' Exception stays Nothing when only a message is given.
        ''' </summary>
        Public Sub New(message As String)
            Me.New(message, Nothing)
        End Sub

        Public Sub New(message As String, exception As System.Exception)
            m_msg = message
            m_excp = exception
        End Sub

        Public ReadOnly Property Exception As System.Exception
            Get
                Return m_excp
            End Get
        End Property

        Public ReadOnly Property Message As String
            Get
                Return m_msg
            End Get
        End Property

    End Class
End Namespace
