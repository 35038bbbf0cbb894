''' <summary>
''' The program's texts, each an id and its default text. Only the default texts are here, so the
''' default text is the answer.
''' </summary>
Friend Module Localizer
    Friend Function Localize(id As Integer, text As String) As String
        Return text
    End Function
End Module
