''' <summary>
''' Holds a device's licence details and its list of options. The constructor sets most strings to
''' empty and reads Flag from an embedded payload, while MyOptions and FPParameter stay Nothing
''' until they are assigned.
''' </summary>
Friend Class ProductLicense
	Public Sub New()
		SerialNumber = ""
		ProductTime = ""
		MAC = ""
		DeviceName = ""
		RonaldTas = ""
		OEMVendor = ""
		Platform = ""
		Flag = EmbeddedPayload.ReadInt32(28928)
		ActiveKey = ""
		Err = ""
	End Sub

	Public Property SerialNumber As String
	Public Property ProductTime As String
	Public Property MAC As String
	Public Property DeviceName As String
	Public Property RonaldTas As String
	Public Property OEMVendor As String
	Public Property Platform As String
	Public Property MyOptions As List(Of ProductOption)
	Public Property Flag As Integer
	Public Property ActiveKey As String
	Public Property Err As String
	Public Property FPParameter As String
End Class
