''' <summary>
''' A manual activation dialog that shows a device code, takes an activation code, and reports
''' button presses to listeners as events. The constructor wires each button to its handler. The
''' copy and paste handlers update the clipboard or the activation box first, then raise their
''' events, so listeners see the updated text. The activate button only raises its event, and the
''' exit button closes the form without raising anything.
''' </summary>
Public Class ActivationForm
    Implements IDeviceFormView

    Public Sub New()

        ' Add any initialization after the InitializeComponent() call.
        InitializeComponent()
        Icon = Icon.FromHandle(ResourceAccess.large_text.GetHicon)

        Text = Localizer.Localize(823, "Manual activation")

        AddHandler btThoat.Click, AddressOf btThoat_Click
        AddHandler btThucHien.Click, AddressOf btThucHien_Click
        AddHandler btCopy.Click, AddressOf btCopy_Click
        AddHandler btPasteActivationCode.Click, AddressOf btPasteActivationCode_Click

    End Sub

    ''' <summary>
    ''' These status properties and LastError are plain auto-properties that the form itself never
    ''' reads or shows.
    ''' </summary>
    Public Property IsActivated As Boolean Implements IDeviceFormView.bjv
    Public Property StatusMessage As String Implements IDeviceFormView.bjw
    Public Property IsBusy As Boolean Implements IDeviceFormView.bjx
    Public Property DeviceCode As String Implements IDeviceFormView.bjy
        Get
            ' Reads trim surrounding whitespace but writes store the value as given, so a padded
            ' value comes back shorter.
            Return txtDeviceCodeBox.Text.Trim
        End Get
        Set(value As String)
            txtDeviceCodeBox.Text = value
        End Set
    End Property

    Public Property DeviceActiveCode As String Implements IDeviceFormView.bjz
        Get
            Return txtDeviceActiveBox.Text.Trim
        End Get
        Set(value As String)
            txtDeviceActiveBox.Text = value
        End Set
    End Property

    Public Property LastError As String Implements IDeviceFormView.bka


    Public Event ActivateRequested As EventHandler Implements IDeviceFormView.bkb
    Public Event CopyRequested As EventHandler Implements IDeviceFormView.bkc
    Public Event PasteRequested As EventHandler Implements IDeviceFormView.bkd

    Private Sub btThoat_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Whoever opened the form stores the two codes on ActivateRequested.
    ''' </summary>
    Private Sub btThucHien_Click(sender As Object, e As EventArgs)
        RaiseEvent ActivateRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub btCopy_Click(sender As Object, e As EventArgs)
        ' A blank or whitespace-only box skips the clipboard write, yet CopyRequested is still
        ' raised.
        If DeviceCode <> "" Then Clipboard.SetText(DeviceCode)
        RaiseEvent CopyRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub btPasteActivationCode_Click(sender As Object, e As EventArgs)
        ' Without clipboard text the activation box keeps its content; PasteRequested fires either
        ' way.
        If Clipboard.ContainsText() Then DeviceActiveCode = Clipboard.GetText()
        RaiseEvent PasteRequested(Me, EventArgs.Empty)
    End Sub
End Class
