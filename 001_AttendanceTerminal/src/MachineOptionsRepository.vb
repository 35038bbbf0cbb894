' Gives access to one terminal's data under AppState._databasePath by serial number. At
' construction it reads the MachineOptions table into Options and builds a command object for the
' same terminal. HttpRequestHandler stores LastEventTime on each request, and HeartbeatWorker
' compares that time's age with Delay.
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports LorbeTro.Utils

Partial Friend Class MachineOptionsRepository
    Inherits DeviceDataRepository

    Private _options As List(Of OptionModel)
    Private _command As LorbeTro.DeviceCommand.ICommand

    ''' <inheritdoc />
    Public Sub New(serialNumber As String)
        ' The terminal's serial number and the data folder go to the base class;
        ' AppState._databasePath must already be set when this runs.
        MyBase.New(serialNumber, AppState._databasePath)

        ' Read only here; HttpRequestHandler and HeartbeatWorker build a new instance for each
        ' request or check, so each one sees the options as they are at that moment.
        _options = Tranfer.ConvertDataTable(Of OptionModel)(GetTable("MachineOptions", "*", ""))

        _command = New LorbeTro.DeviceCommand.Command(serialNumber, AppState._databasePath)
    End Sub


    ReadOnly Property Options As List(Of OptionModel)
        Get
            Return _options
        End Get
    End Property

    ReadOnly Property Command As LorbeTro.DeviceCommand.ICommand
        Get
            Return _command
        End Get
    End Property

    ReadOnly Property LastEventTime As Date
        Get
            Dim storedTime As String = GetOptionValue("LastEventTime", EmbeddedPayload.mg(30632) <> 0)
            If Check.IsNullOrEmpty(storedTime) Then
                ' When no time is stored, a fallback based on Now goes through the same
                ' format-and-parse path as a stored time.
                storedTime = DateSupport.GetDateTimeString(Now.AddDays(EmbeddedPayload.atn(30636)))
            End If
            Return DateSupport.ParserDateTime(storedTime)
        End Get
    End Property

    ' <summary>
    ' 同步事件延时
    ' </summary>
    Public ReadOnly Property Delay As Integer
        Get
            ' HeartbeatWorker counts a terminal as online while the seconds since LastEventTime
            ' are at most this value: with Delay 10, 7 s gives 1 and 12 s gives 0.
            Return Check.ParserInt(GetOptionValue("Delay", EmbeddedPayload.mg(30644) <> 0))
        End Get
    End Property

End Class
