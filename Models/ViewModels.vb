Namespace LorbeTro.Models
    ''' <summary>
    ''' Named by 007's IEntityResolver (Interfaces.vb), which nothing implements or calls.
    ''' </summary>
    Public Class EntityKey
    End Class

    Public Class EntityRecord
    End Class
End Namespace
