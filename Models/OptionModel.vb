Namespace LorbeTro.Models
    ''' <summary>
    ''' One row of a terminal's MachineOptions table.
    ''' </summary>
    Public Class OptionModel
        Public Property ID As Integer
        Public Property OptionName As String
        Public Property OptionValue As String
        Public Property Encrypted As Boolean
    End Class
End Namespace
