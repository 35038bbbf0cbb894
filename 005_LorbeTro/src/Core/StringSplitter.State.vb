Namespace Core
    Partial Friend Module StringSplitter
        Private _baseTime As DateTime
        Private _timeOffset As TimeSpan
        Private _addresses As IntPtr()

        Sub New()
            ail()
        End Sub

#Region "Classes"

        Friend NotInheritable Class ByteState
            Public _byteList As List(Of Byte)
            Public _offset As Integer

            ''' <summary>
            ''' The copy shares the other state's list rather than cloning it; Nothing leaves both
            ''' fields at their defaults.
            ''' </summary>
            Public Sub New(other As ByteState)
                If other IsNot Nothing Then
                    _byteList = other._byteList
                    _offset = other._offset
                End If
            End Sub
        End Class

#End Region

    End Module
End Namespace
