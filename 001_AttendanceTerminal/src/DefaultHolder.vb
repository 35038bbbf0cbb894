''' <summary>
''' Declares an empty Friend class with no members or state.
''' </summary>
Friend Class DefaultHolder
End Class
