''' <summary>
''' Pairs one option name with its value, both held as strings.
''' </summary>
Public Class ProductOption
	Public Property OptionName As String
	Public Property OptionValue As String
End Class
