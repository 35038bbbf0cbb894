' Keeps named option groups as an ordered list of pairs, each pairing a name with its list of
' options.
Imports LorbeTro.Models

Partial Friend Class ModelOptionGroups
	Implements IMachineOptions

	Private _syncObject As Object
	Private _syncObject2 As Object
	Private _syncObject3 As Object
	Private ReadOnly _groups As List(Of KeyValuePair(Of String, List(Of OptionModel)))

	Public Sub New()
		_groups = New List(Of KeyValuePair(Of String, List(Of OptionModel)))()
	End Sub
End Class
