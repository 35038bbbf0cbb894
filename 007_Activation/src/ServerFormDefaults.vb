Imports System.IO
Imports LorbeTro.DeviceCommand
Imports LorbeTro.Models
Imports LorbeTro.Utils

''' <summary>
''' What the device screens do to the terminals: each terminal is the folder named by its serial
''' number in the proxy's data folder, holding SN{serial}.db, read and written as the proxy does.
''' </summary>
Public Class ServerFormDefaults
    Implements IDeviceService

    Private ReadOnly _dataDirectory As String

    Public Sub New()
        Me.New(AppState.DataDirectory)
    End Sub

    Public Sub New(dataDirectory As String)
        _dataDirectory = dataDirectory
    End Sub

    ''' <summary>
    ''' The serial numbers of the terminals that have a file in the data folder, in order.
    ''' </summary>
    Public Function GetSerialNumbers() As List(Of String)
        If Not Directory.Exists(_dataDirectory) Then Return New List(Of String)
        Return Directory.GetDirectories(_dataDirectory).Select(Function(d) Path.GetFileName(d)).
            Where(Function(sn) File.Exists(Path.Combine(_dataDirectory, sn, $"SN{sn}.db"))).OrderBy(Function(sn) sn).ToList()
    End Function

    Private Function Open(serialNumber As String) As LocalDeviceRepository
        Return New LocalDeviceRepository(serialNumber, _dataDirectory)
    End Function

    Public Function GetCommand(serialNumber As String) As ICommand
        Return New Command(serialNumber, _dataDirectory)
    End Function

    ''' <summary>
    ''' Every option of the terminal under its plain name; a row stored encrypted is decrypted.
    ''' </summary>
    Public Function GetOptions(serialNumber As String) As List(Of OptionModel)
        Dim options = Tranfer.ConvertDataTable(Of OptionModel)(Open(serialNumber).GetTable("MachineOptions", "*"))
        Dim coder As New Coder
        For Each opt In options.Where(Function(o) o.Encrypted)
            opt.OptionName = coder.DecryptString(opt.OptionName)
            opt.OptionValue = coder.DecryptString(opt.OptionValue)
        Next
        Return options
    End Function

    ''' <summary>
    ''' Saves each value under its option name, encrypted where the stored option is; an option the
    ''' terminal does not have yet is added in plain text.
    ''' </summary>
    Public Sub SaveOptions(serialNumber As String, values As Dictionary(Of String, String))
        Dim stored = GetOptions(serialNumber)
        Dim repository = Open(serialNumber)
        For Each pair In values
            Dim opt = stored.FirstOrDefault(Function(o) o.OptionName = pair.Key)
            repository.SaveOption(pair.Key, pair.Value, opt IsNot Nothing AndAlso opt.Encrypted)
        Next
    End Sub

    ''' <summary>
    ''' Sets the Status option of every terminal: 0 connected, 1 disconnected.
    ''' </summary>
    Public Sub SetStatusOfAll(status As Integer)
        For Each sn In GetSerialNumbers()
            SaveOptions(sn, New Dictionary(Of String, String) From {{"Status", CStr(status)}})
        Next
    End Sub

    Public Function DeleteDevice(serialNumber As String) As Boolean
        Return Open(serialNumber).DeleteDatabase()
    End Function

    Public Function SaveMac(serialNumber As String, mac As String) As Boolean Implements IDeviceService.SaveMac
        If Not Check.IsValid_MAC_Address(mac) Then Return False
        SaveOptions(serialNumber, New Dictionary(Of String, String) From {{"MAC", mac.Trim()}})
        Return True
    End Function

    Public Function SaveProductionTime(serialNumber As String, productTime As String) As Boolean Implements IDeviceService.SaveProductionTime
        If Not Check.IsDate(productTime) Then Return False
        SaveOptions(serialNumber, New Dictionary(Of String, String) From {{"ProductTime", DateSupport.GetDateTimeString(CDate(productTime))}})
        Return True
    End Function

    ''' <summary>
    ''' Saves a parameter given as Name=Value; text without a name or a value is refused.
    ''' </summary>
    Public Function SaveParameter(serialNumber As String, parameter As String) As Boolean Implements IDeviceService.SaveParameter
        Dim parts = parameter.Split(New Char() {"="c}, 2)
        If parts.Length < 2 OrElse parts(0).Trim() = "" OrElse parts(1).Trim() = "" Then Return False
        SaveOptions(serialNumber, New Dictionary(Of String, String) From {{parts(0).Trim(), parts(1).Trim()}})
        Return True
    End Function

    ''' <summary>
    ''' The terminal's row of its Activation table (DeviceCode, ActivatedCode), Nothing while it has none.
    ''' </summary>
    Public Function GetActivation(serialNumber As String) As DataRow
        Dim table = Open(serialNumber).GetTable("Activation", "*")
        Return If(table.Rows.Count > 0, table.Rows(0), Nothing)
    End Function

    Public Sub SaveActivation(serialNumber As String, deviceCode As String, activatedCode As String)
        Dim repository = Open(serialNumber)
        If GetActivation(serialNumber) Is Nothing Then
            repository.AddNew("Activation", {"DeviceCode", "ActivatedCode"}, {deviceCode, activatedCode})
        Else
            repository.Update("Activation", {"DeviceCode", "ActivatedCode"}, New Object() {deviceCode, activatedCode})
        End If
    End Sub

    ''' <summary>
    ''' Asks the licence server for the terminal's activation code and stores what it grants;
    ''' message is its answer.
    ''' </summary>
    Public Function ActivateOnline(serialNumber As String, ByRef message As String) As Boolean
        Dim row = GetActivation(serialNumber)
        Dim deviceCode = If(row Is Nothing, "", Check.ParserString(row("DeviceCode")))
        Dim activatedCode = New LicenseServer().Activate(serialNumber, deviceCode, message)
        If Check.IsNullOrEmpty(activatedCode) Then Return False
        SaveActivation(serialNumber, deviceCode, activatedCode)
        Return True
    End Function

    ''' <summary>
    ''' Stores the activation code typed for the terminal once the licence server accepts it;
    ''' message is its refusal.
    ''' </summary>
    Public Function ActivateManually(serialNumber As String, deviceCode As String, activatedCode As String, ByRef message As String) As Boolean
        If Not New LicenseServer().Verify(serialNumber, deviceCode, activatedCode, message) Then Return False
        SaveActivation(serialNumber, deviceCode, activatedCode)
        Return True
    End Function

    ''' <summary>
    ''' Hands each checked terminal the proxy's address and port (IPAddress and TCPPort of the server
    ''' parameters); its Note tells whether the terminal took them.
    ''' </summary>
    Public Sub SendServerAddress(machines As List(Of FoundDeviceModel), serverParameters As List(Of ServerParameterModel))
        Dim param = Function(name As String) serverParameters.FirstOrDefault(Function(p) p.ParamName = name)?.ParamValue
        For Each machine In machines.Where(Function(m) m.IsChecked)
            machine.Note = If(TerminalSetup.SetServerAddress(machine.IPAddress, param("IPAddress"), Check.ParserInt(param("TCPPort"))),
                              $"Sent {param("IPAddress")}:{param("TCPPort")}", "Not reached")
        Next
    End Sub
End Class
