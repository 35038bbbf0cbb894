' Edits the proxy server's connection and sync settings, which are kept as name/value pairs in a
' ProxyDataRepository under AppState.DataDirectory. Most IPageSettingsView properties read or
' write a control directly, so the form's controls hold the state, apart from three
' auto-properties. On Load the stored pairs are pushed through these properties. On Execute the
' properties are read back, a changed port is checked, and each pair is written by name. The names
' used when loading and when saving must match, or a saved value will not reappear in the form.
Imports LorbeTro.Controls
Imports LorbeTro.Utils
Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.LocalDatabase

Public Class ServerParametersForm

    Implements IPageSettingsView

    Public Sub New()
        InitializeComponent()

        Icon = Icon.FromHandle(ResourceAccess.server16.GetHicon())

        ' This must run before Load, because the SelectedGroupSync setter can only select an entry
        ' that is already in the combo box.
        ComboBoxBinder.FillGroupSync(cbGroupSync)

        Text = Localizer.Localize(33, "Server parameters")

        AddHandler Load, AddressOf ServerParametersForm_Load
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
        AddHandler btGetIP.Click, AddressOf btGetIP_Click
    End Sub

    Public Property CodeID As String Implements IPageSettingsView.CodeID
    Public Property IsVisible As Boolean Implements IPageSettingsView.IsVisible
    Public Property NetAddress As String Implements IPageSettingsView.NetAddress
        Get
            Return txtNetAddress.Text
        End Get
        Set(value As String)
            txtNetAddress.Text = value
        End Set
    End Property

    Public Property TCPPort As Integer Implements IPageSettingsView.TCPPort
        Get
            Return Check.ParserInt(txtTCPPort.Text)
        End Get
        Set(value As Integer)
            txtTCPPort.Text = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' No control shows this value. It only carries the stored "AutoStart" flag from Load to
    ''' Execute so that saving writes it back unchanged.
    ''' </summary>
    Public Property AutoStartServerWhenStartWindows As Boolean Implements IPageSettingsView.AutoStartServerWhenStartWindows

    Public Property SelectedGroupSync As Boolean Implements IPageSettingsView.SelectedGroupSync
        Get
            ' When nothing is selected, SelectedValue is Nothing, and CBool(Nothing) gives False.
            Return CBool(cbGroupSync.SelectedValue)
        End Get
        Set(value As Boolean)
            cbGroupSync.SelectedValue = value
        End Set
    End Property

    Public Property KeyMac As String Implements IPageSettingsView.KeyMac
        Get
            Return txtKeyMac.Text
        End Get
        Set(value As String)
            txtKeyMac.Text = value
        End Set
    End Property
    Public Property UpdateCloudServerInfo As Boolean Implements IPageSettingsView.UpdateCloudServerInfo
        Get
            Return chkUpdateCloudServerInfo.Checked
        End Get
        Set(value As Boolean)
            chkUpdateCloudServerInfo.Checked = value
        End Set
    End Property

    Public Property BufferSize As Integer Implements IPageSettingsView.BufferSize
        Get
            ' Convert.ToInt32 on a Decimal rounds half to even, so a spinner value of 2.5 would
            ' become 2.
            Return Convert.ToInt32(nmrBufferSize.Value)
        End Get
        Set(value As Integer)
            nmrBufferSize.Value = value
        End Set
    End Property

    Public Property ReceiveTimeout As Integer Implements IPageSettingsView.ReceiveTimeout
        Get
            Return Convert.ToInt32(nmrReceiveTimeout.Value)
        End Get
        Set(value As Integer)
            nmrReceiveTimeout.Value = value
        End Set
    End Property

    Public Property SendTimeout As Integer Implements IPageSettingsView.SendTimeout
        Get
            Return Convert.ToInt32(nmrSendTimeout.Value)
        End Get
        Set(value As Integer)
            nmrSendTimeout.Value = value
        End Set
    End Property

    Public Property TimeOutWebsocketEnabled As Boolean Implements IPageSettingsView.TimeOutWebsocketEnabled
        Get
            Return chkTimeOutWebsocket.Checked
        End Get
        Set(value As Boolean)
            chkTimeOutWebsocket.Checked = value

        End Set
    End Property

    Public Property UserFullCodeLength As Integer Implements IPageSettingsView.UserFullCodeLength
        Get
            Return Convert.ToInt32(nmrUserFullCodeLenght.Value)
        End Get
        Set(value As Integer)
            nmrUserFullCodeLenght.Value = value
        End Set
    End Property

    Public Property AlwaysUpdateUserFullCode As Boolean Implements IPageSettingsView.AlwaysUpdateUserFullCode
        Get
            Return chkAlwaysUpdateUserFullCode.Checked
        End Get
        Set(value As Boolean)
            chkAlwaysUpdateUserFullCode.Checked = value
        End Set
    End Property
    Public Event ExecuteClicked As EventHandler Implements IPageSettingsView.ExecuteClicked
    Public Event ClosingClicked As EventHandler Implements IPageSettingsView.ClosingClicked
    Public Event GetIPClicked As EventHandler Implements IPageSettingsView.GetIPClicked

    ''' <summary>
    ''' Shows the proxy's server parameters from its store; a value that the store does not hold
    ''' yet keeps what the form shows.
    ''' </summary>
    Private Sub ServerParametersForm_Load()
        ' ToDictionary throws an ArgumentException if the store returns the same ParamName twice.
        Dim p = New ProxyDataRepository(AppState.DataDirectory).GetServerParameters().ToDictionary(Function(x) x.ParamName, Function(x) x.ParamValue)
        ' The fallback is the current value passed through CStr, so a missing key re-parses what
        ' is already shown. For example, TCPPort 8080 becomes "8080" and then 8080 again.
        Dim value = Function(name As String, shown As Object) If(p.ContainsKey(name), p(name), CStr(shown))
        NetAddress = value("IPAddress", NetAddress)
        TCPPort = Check.ParserInt(value("TCPPort", TCPPort))
        KeyMac = value("KeyMac", KeyMac)
        ' The flags pass 0 rather than the current state, so a missing flag is parsed from "0"
        ' instead of keeping the checkbox as it is.
        SelectedGroupSync = Check.ParserBool(value("GroupSync", 0))
        UpdateCloudServerInfo = Check.ParserBool(value("UpdateCloudServerInfo", 0))
        ' Assigning a NumericUpDown value outside its Minimum and Maximum throws an
        ' ArgumentOutOfRangeException, so an out-of-range stored number stops the load here.
        BufferSize = Check.ParserInt(value("BufferSize", BufferSize))
        ReceiveTimeout = Check.ParserInt(value("ReceiveTimeout", ReceiveTimeout))
        SendTimeout = Check.ParserInt(value("SendTimeout", SendTimeout))
        TimeOutWebsocketEnabled = Check.ParserBool(value("TimeOutWebsocket", 0))
        UserFullCodeLength = Check.ParserInt(value("UserFullCodeLength", UserFullCodeLength))
        AlwaysUpdateUserFullCode = Check.ParserBool(value("AlwaysUpdateUserFullCode", 0))
        AutoStartServerWhenStartWindows = Check.ParserBool(value("AutoStart", 0))
    End Sub

    Private Sub btCancel_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Saves the parameters in the proxy's store, which it reads when it starts. A new TCP port
    ''' must be free (LANHelper.PortAvailable); an empty one reads as 0 and is refused.
    ''' </summary>
    Private Sub btExecute_Click(sender As Object, e As EventArgs)
        Dim store As New ProxyDataRepository(AppState.DataDirectory)
        ' The availability test runs only when the port differs from the stored one. With 9000
        ' stored, saving 9000 skips the test, but 9001 is tested. First throws if the store has no
        ' "TCPPort" row.
        If TCPPort <> Check.ParserInt(store.GetServerParameters().First(Function(x) x.ParamName = "TCPPort").ParamValue) AndAlso Not LANHelper.PortAvailable(TCPPort) Then
            MessageBox.Show(Me, $"The TCP port ""{txtTCPPort.Text}"" cannot be used: it must be a free port from 1025 to 65535.", Text)
            Return
        End If
        ' Flags are stored as "1" and "0", the text that Load feeds back to Check.ParserBool.
        Dim bit = Function(b As Boolean) If(b, "1", "0")
        ' These are the same twelve names that Load reads. Each one is written with its own
        ' SetServerParameter call, in this order.
        For Each p In New Dictionary(Of String, String) From {
                {"IPAddress", NetAddress}, {"TCPPort", CStr(TCPPort)}, {"BufferSize", CStr(BufferSize)},
                {"ReceiveTimeout", CStr(ReceiveTimeout)}, {"SendTimeout", CStr(SendTimeout)}, {"TimeOutWebsocket", bit(TimeOutWebsocketEnabled)},
                {"KeyMac", KeyMac}, {"GroupSync", bit(SelectedGroupSync)}, {"UserFullCodeLength", CStr(UserFullCodeLength)},
                {"AlwaysUpdateUserFullCode", bit(AlwaysUpdateUserFullCode)}, {"UpdateCloudServerInfo", bit(UpdateCloudServerInfo)}, {"AutoStart", bit(AutoStartServerWhenStartWindows)}}
            store.SetServerParameter(p.Key, p.Value)
        Next
        MessageBox.Show(Me, "Saved. The proxy uses these parameters after its restart.", Text)
    End Sub

    ''' <summary>Picks the address from this machine's network adapters.</summary>
    Private Sub btGetIP_Click(sender As Object, e As EventArgs)
        ' Using disposes the dialog after it closes. Only OK replaces the address, and any other
        ' result leaves the text box as it was.
        Using form As New AvailableIpForm With {.IPAddresses = LANHelper.GetAvailableIPAddress()}
            If form.ShowDialog(Me) = DialogResult.OK Then NetAddress = form.SelectedIP.Value
        End Using
    End Sub
End Class
