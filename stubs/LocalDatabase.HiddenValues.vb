' Stand-in for 003's hidden value store (App.Defaults.EmbeddedResourceLoader.ax / ec and j.cf),
' whose data the first commit does not hold. Each offset that the code reads answers the value its
' caller needs; any other offset throws. j.cf decodes nothing.
' The Encrypted flags of DefaultSettings.DefaultOptions (ax 2584-2656, 2668, 2672) are all 0: every
' option is stored plain, so "LastEventTime" (2668) and "Delay" (2612) are read with
' Encrypted = False, and 001's stand-in answers 0 for its flags of those two options as well.
Namespace App.Defaults
    Partial Friend Class EmbeddedResourceLoader
        Friend Shared Function ax(offset As Integer) As Integer
            If (offset >= 2584 AndAlso offset <= 2656 AndAlso offset Mod 4 = 0) OrElse offset = 2668 OrElse offset = 2672 Then
                Return 0                                                ' option flag: not encrypted
            End If
            Throw New ArgumentOutOfRangeException(NameOf(offset))
        End Function

        Friend Shared Function ec(offset As Integer) As Double
            If offset = 2660 Then Return 0                              ' LastEventTime starts now
            Throw New ArgumentOutOfRangeException(NameOf(offset))
        End Function
    End Class

    Friend NotInheritable Class j
        Friend Shared Function cf(num As Long, stream As IO.Stream) As Byte()
            Return New Byte() {}
        End Function
    End Class
End Namespace
