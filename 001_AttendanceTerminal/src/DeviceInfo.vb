''' <summary>
''' Carries a device's identity, version and vendor strings plus one option name and value, and the
''' constructor sets all fourteen of its string properties to an empty string, so none of them
''' starts as Nothing.
''' </summary>
Friend Class DeviceInfo
	Public Sub New()
		SerialNumber = ""
		ProductTime = ""
		MAC = ""
		DeviceName = ""
		Platform = ""
		SoftCode = ""
		RonaldTas = ""
		FWVersion = ""
		DevVersion = ""
		SoftVersion = ""
		EnvironmentName = ""
		OEMVendor = ""
		OptionName = ""
		OptionValue = ""
	End Sub

	Public Property SerialNumber As String
	Public Property ProductTime As String
	Public Property MAC As String
	Public Property DeviceName As String
	Public Property Platform As String
	Public Property SoftCode As String
	Public Property RonaldTas As String
	Public Property FWVersion As String
	Public Property DevVersion As String
	Public Property SoftVersion As String
	Public Property EnvironmentName As String
	Public Property OEMVendor As String
	Public Property OptionName As String
	Public Property OptionValue As String
End Class
