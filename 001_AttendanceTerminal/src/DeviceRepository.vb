' Binds a device data repository to one serial number and the application's shared database path,
' and exposes the device's settings and reply command.
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models

Friend Class DeviceRepository
	Inherits DeviceDataRepository

	Private ReadOnly _status As String
	Private _multiBioSupport As MultiBioSupportModel
	Private _multiBioSupportOther As MultiBioSupportModel
	Private _biometricVersion As BiometricVersionModel

	Public Sub New(serialNumber As String)
		MyBase.New(serialNumber, AppState._databasePath)
		_status = "OK"
	End Sub

	Public Property Dev As IMachineSettings
	Public Property ReplyCommand As ReplyCommandModel
End Class
