Imports LorbeTro.Controls
Imports LorbeTro.Utils
Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Each view property reads or writes its control directly, so a read returns what is on screen
''' now, not a value saved earlier.
''' </summary>
Public Class ServerParametersForm

    Implements IPageSettingsView

    Public Sub New()
        ' bbl runs here and again when Load fires, so it runs twice per form.
        bbl()

        Dim bmp As Bitmap = ResourceAccess.server16
        Icon = Icon.FromHandle(bmp.GetHicon())

        ' Binding happens before any SelectedGroupSync access; the getter relies on SelectedValue
        ' being Boolean.
        ComboBoxBinder.awf(cbGroupSync)

        Text = Localizer.amw(33, "Server parameters")

        AddHandler Load, AddressOf bbl
        AddHandler btCancel.Click, AddressOf bbm
        AddHandler btExecute.Click, AddressOf bbn
        AddHandler btGetIP.Click, AddressOf bbo
    End Sub

    ''' <summary>
    ''' These two auto-properties only store their values; no control shows or edits them.
    ''' </summary>
    Public Property CodeID As String Implements IPageSettingsView.bku
    Public Property IsVisible As Boolean Implements IPageSettingsView.bkv
    Public Property NetAddress As String Implements IPageSettingsView.bkx
        Get
            Return txtNetAddress.Text
        End Get
        Set(value As String)
            txtNetAddress.Text = value
        End Set
    End Property

    Public Property TCPPort As Integer Implements IPageSettingsView.bky
        Get
            Return Check.ParserInt(txtTCPPort.Text)
        End Get
        Set(value As Integer)
            txtTCPPort.Text = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Stored only; no control on this form shows or edits this value.
    ''' </summary>
    Public Property AutoStartServerWhenStartWindows As Boolean Implements IPageSettingsView.bkw

    Public Property SelectedGroupSync As Boolean Implements IPageSettingsView.bla
        Get
            ' With nothing selected, SelectedValue is Nothing, and CBool(Nothing) gives False.
            Return CBool(cbGroupSync.SelectedValue)
        End Get
        Set(value As Boolean)
            cbGroupSync.SelectedValue = value
        End Set
    End Property

    Public Property KeyMac As String Implements IPageSettingsView.bkz
        Get
            Return txtKeyMac.Text
        End Get
        Set(value As String)
            txtKeyMac.Text = value
        End Set
    End Property
    Public Property UpdateCloudServerInfo As Boolean Implements IPageSettingsView.ble
        Get
            Return chkUpdateCloudServerInfo.Checked
        End Get
        Set(value As Boolean)
            chkUpdateCloudServerInfo.Checked = value
        End Set
    End Property

    Public Property BufferSize As Integer Implements IPageSettingsView.blb
        Get
            ' Convert.ToInt32 on a Decimal rounds half to even (2.5 gives 2, 3.5 gives 4). A value
            ' outside the Integer range throws OverflowException.
            Return Convert.ToInt32(nmrBufferSize.Value)
        End Get
        Set(value As Integer)
            nmrBufferSize.Value = value
        End Set
    End Property

    Public Property ReceiveTimeout As Integer Implements IPageSettingsView.blc
        Get
            Return Convert.ToInt32(nmrReceiveTimeout.Value)
        End Get
        Set(value As Integer)
            nmrReceiveTimeout.Value = value
        End Set
    End Property

    Public Property SendTimeout As Integer Implements IPageSettingsView.bld
        Get
            Return Convert.ToInt32(nmrSendTimeout.Value)
        End Get
        Set(value As Integer)
            nmrSendTimeout.Value = value
        End Set
    End Property

    Public Property TimeOutWebsocketEnabled As Boolean Implements IPageSettingsView.blg
        Get
            Return chkTimeOutWebsocket.Checked
        End Get
        Set(value As Boolean)
            chkTimeOutWebsocket.Checked = value

        End Set
    End Property

    Public Property UserFullCodeLength As Integer Implements IPageSettingsView.blf
        Get
            Return Convert.ToInt32(nmrUserFullCodeLenght.Value)
        End Get
        Set(value As Integer)
            nmrUserFullCodeLenght.Value = value
        End Set
    End Property

    Public Property AlwaysUpdateUserFullCode As Boolean Implements IPageSettingsView.blh
        Get
            Return chkAlwaysUpdateUserFullCode.Checked
        End Get
        Set(value As Boolean)
            chkAlwaysUpdateUserFullCode.Checked = value
        End Set
    End Property
    Public Event ExecuteClicked As EventHandler Implements IPageSettingsView.bli
    Public Event ClosingClicked As EventHandler Implements IPageSettingsView.blj
    Public Event GetIPClicked As EventHandler Implements IPageSettingsView.blk
End Class
