Imports System.IO

Namespace Core
    ''' <summary>
    ''' All state is shared and is set once by the shared constructor.
    ''' </summary>
    Friend Class BufferStore

#Region "Private Fields"

        Private Shared ReadOnly _syncRoot As Object
        Private Shared ReadOnly _maxValue As Integer
        Private Shared ReadOnly _minValue As Integer
        Private Shared ReadOnly _firstStream As MemoryStream = Nothing
        Private Shared ReadOnly _secondStream As MemoryStream = Nothing

        Private Shared ReadOnly _marker As Byte

        ''' <summary>
        ''' Both streams start with zero capacity, and _marker is not assigned here, so it keeps its
        ''' default of 0.
        ''' </summary>
        Shared Sub New()
            _maxValue = Integer.MaxValue
            _minValue = Integer.MinValue
            _firstStream = New MemoryStream(0)
            _secondStream = New MemoryStream(0)
            _syncRoot = New Object()
        End Sub

#End Region

    End Class
End Namespace
