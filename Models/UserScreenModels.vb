Namespace LorbeTro.Models
    ''' <summary>
    ''' One of a user's biometric templates as the manager lists it (a row of BioTemplate).
    ''' </summary>
    Public Class BioDataEventModel
        Inherits BioTemplateModel
    End Class

    ''' <summary>
    ''' What one user has enrolled on a terminal: the fingers (BioNo 0 to 9), face, palm and photo.
    ''' </summary>
    Public Class FingerprintRecord
        Public Property Pin As String
        Public Property Fingers As New List(Of Integer)
        Public Property HasFace As Boolean
        Public Property HasPalm As Boolean
        Public Property BioPhoto As BioPhotoModel
    End Class
End Namespace
