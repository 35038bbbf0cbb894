Namespace LorbeTro.Server
    Public Class MessageEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Friend, so only this assembly creates these. The text and the array are stored as given,
        ''' not copied.
        ''' </summary>
        Friend Sub New(text As String, bytes As Byte())
            m_data = text
            m_rawData = bytes
        End Sub

        Public ReadOnly Property Data As String
            Get
                Return m_data
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored array itself, so changes made by a handler are visible to other
        ''' handlers.
        ''' </summary>
        Public ReadOnly Property RawData As Byte()
            Get
                Return m_rawData
            End Get
        End Property

#Region "Private Fields"

        Private m_data As String
        Private m_rawData As Byte()

#End Region

    End Class
End Namespace
