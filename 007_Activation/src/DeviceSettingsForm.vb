' Edits per-terminal settings held by a ServerFormDefaults store, keyed by serial number.
' Selecting a node in tvDeviceTree calls ShowDevice, which loads that terminal's options into
' check boxes, numeric fields and combos and lists everything stored for it in tvInfo;
' btUpdateParams writes the same controls back under the same option names. The public properties
' wrap single controls so an ITreeEditorView consumer can read or set them, and every command
' handler does its own work against _devices first and raises its matching event afterwards.
' Several handlers end by calling ShowDevice again, so the controls show what the store now holds
' rather than what was typed.
Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Models
Imports LorbeTro.Utils

Public Class DeviceSettingsForm
    Implements ITreeEditorView

    Public Property CurrentKey As String Implements ITreeEditorView.CurrentKey

    Public Property IsModified As Boolean Implements ITreeEditorView.IsModified

    Public Property SelectedNode As ComponentFactory.Krypton.Toolkit.KryptonTreeNode Implements ITreeEditorView.SelectedNode
        Get
            Return tvDeviceTree.SelectedNode
        End Get
        Set(value As ComponentFactory.Krypton.Toolkit.KryptonTreeNode)
            tvDeviceTree.SelectedNode = value
        End Set
    End Property

    ''' <summary>
    ''' Index 0 is Connected and 1 is Disconnected, from the order the constructor adds the items;
    ''' SetStatusOfAll(0) and SetStatusOfAll(1) use the same numbering.
    ''' </summary>
    Public Property StatusIndex As Integer Implements ITreeEditorView.StatusIndex
        Get
            Return cbStatus.SelectedIndex
        End Get
        Set(value As Integer)
            cbStatus.SelectedIndex = value
        End Set
    End Property

    Public Property AttLogEnabled As Boolean Implements ITreeEditorView.AttLogEnabled
        Get
            Return chkAttLog.Checked
        End Get
        Set(value As Boolean)
            chkAttLog.Checked = value
        End Set
    End Property

    Public Property OpLogEnabled As Boolean Implements ITreeEditorView.OpLogEnabled
        Get
            Return chkOpLog.Checked
        End Get
        Set(value As Boolean)
            chkOpLog.Checked = value
        End Set
    End Property

    Public Property AttPhotoEnabled As Boolean Implements ITreeEditorView.AttPhotoEnabled
        Get
            Return chkAttPhoto.Checked
        End Get
        Set(value As Boolean)
            chkAttPhoto.Checked = value
        End Set
    End Property

    Public Property EnrollUserEnabled As Boolean Implements ITreeEditorView.EnrollUserEnabled
        Get
            Return chkEnrollUser.Checked
        End Get
        Set(value As Boolean)
            chkEnrollUser.Checked = value
        End Set
    End Property

    Public Property ChgUserEnabled As Boolean Implements ITreeEditorView.ChgUserEnabled
        Get
            Return chkChgUser.Checked
        End Get
        Set(value As Boolean)
            chkChgUser.Checked = value
        End Set
    End Property

    Public Property EnrollFPEnabled As Boolean Implements ITreeEditorView.EnrollFPEnabled
        Get
            Return chkEnrollFP.Checked
        End Get
        Set(value As Boolean)
            chkEnrollFP.Checked = value
        End Set
    End Property

    Public Property ChgFPEnabled As Boolean Implements ITreeEditorView.ChgFPEnabled
        Get
            Return chkChgFP.Checked
        End Get
        Set(value As Boolean)
            chkChgFP.Checked = value
        End Set
    End Property

    Public Property FPImgEnabled As Boolean Implements ITreeEditorView.FPImgEnabled
        Get
            Return chkFPImg.Checked
        End Get
        Set(value As Boolean)
            chkFPImg.Checked = value
        End Set
    End Property

    Public Property FaceEnabled As Boolean Implements ITreeEditorView.FaceEnabled
        Get
            Return chkFACE.Checked
        End Get
        Set(value As Boolean)
            chkFACE.Checked = value
        End Set
    End Property

    Public Property UserPicEnabled As Boolean Implements ITreeEditorView.UserPicEnabled
        Get
            Return chkUserPic.Checked
        End Get
        Set(value As Boolean)
            chkUserPic.Checked = value
        End Set
    End Property

    Public Property WorkcodeEnabled As Boolean Implements ITreeEditorView.WorkcodeEnabled
        Get
            Return chkWorkcode.Checked
        End Get
        Set(value As Boolean)
            chkWorkcode.Checked = value
        End Set
    End Property

    Public Property ComparisonPhotoEnabled As Boolean Implements ITreeEditorView.ComparisonPhotoEnabled
        Get
            Return chkComparationPhoto.Checked
        End Get
        Set(value As Boolean)
            chkComparationPhoto.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' When the stored date parses to Date.MinValue, ShowDevice sets this to the current time
    ''' instead, so a later save writes that time back.
    ''' </summary>
    Public Property LastRecordDate As Date Implements ITreeEditorView.LastRecordDate
        Get
            Return dtpLastRecordDate.Value
        End Get
        Set(value As Date)
            dtpLastRecordDate.Value = value
        End Set
    End Property

    ''' <summary>
    ''' The getter converts the control's value with CInt, and the result is saved as the ErrorDelay
    ''' option text.
    ''' </summary>
    Public Property ErrorDelay As Integer Implements ITreeEditorView.ErrorDelay
        Get
            Return CInt(nmrErrorDelay.Value)
        End Get
        Set(value As Integer)
            nmrErrorDelay.Value = value
        End Set
    End Property

    Public Property Delay As Integer Implements ITreeEditorView.Delay
        Get
            Return CInt(nmrDelay.Value)
        End Get
        Set(value As Integer)
            nmrDelay.Value = value
        End Set
    End Property

    Public Property CycleReload As Integer Implements ITreeEditorView.CycleReload
        Get
            Return CInt(nmrCycleReLoad.Value)
        End Get
        Set(value As Integer)
            nmrCycleReLoad.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written through ComboBoxBinder, the same helper that fills cbTimeZone in the
    ''' constructor, rather than through SelectedIndex.
    ''' </summary>
    Public Property TimeZoneIndex As Integer Implements ITreeEditorView.TimeZoneIndex
        Get
            Return ComboBoxBinder.SelectedTimeZone(cbTimeZone)
        End Get
        Set(value As Integer)
            ComboBoxBinder.SelectTimeZone(cbTimeZone, value)
        End Set
    End Property

    Public Property RegDataPriorityIndex As Integer Implements ITreeEditorView.RegDataPriorityIndex
        Get
            Return cbRegDataPriority.SelectedIndex
        End Get
        Set(value As Integer)
            cbRegDataPriority.SelectedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only: the serial number is only displayed here, and the handlers take it from the tree
    ''' selection instead.
    ''' </summary>
    Public WriteOnly Property SerialNumber As String Implements ITreeEditorView.SerialNumber
        Set(value As String)
            txtSerialNumber.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Only btUpdateParams reads this; when it is checked, a Reboot command is queued after the
    ''' options are saved.
    ''' </summary>
    Public Property DoRestart As Boolean Implements ITreeEditorView.DoRestart
        Get
            Return chkDoRestart.Checked
        End Get
        Set(value As Boolean)
            chkDoRestart.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Handlers are attached here with AddHandler rather than Handles clauses, so each control
    ''' event reaches its handler only after this constructor has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = Icon.FromHandle(ResourceAccess.dev16.GetHicon())
        Me.Text = Localizer.Localize(2, "Device")
        ComboBoxBinder.FillTimeZones(Me.cbTimeZone)
        ' The order of the Add calls fixes the stored numbering: Status 0 is Connected and 1 is
        ' Disconnected, and RegDataPriority 0 is Private data and 1 is General main data.
        Me.cbStatus.Items.Add(Localizer.Localize(78, "Connected"))
        Me.cbStatus.Items.Add(Localizer.Localize(79, "Disconnected"))
        Me.cbRegDataPriority.Items.Add(Localizer.Localize(819, "Private data"))
        Me.cbRegDataPriority.Items.Add(Localizer.Localize(820, "General main data"))
        AddHandler Me.Shown, AddressOf DeviceSettingsForm_Shown
        AddHandler btUpdateParams.Click, AddressOf btUpdateParams_Click
        AddHandler CmdAddMAC.Execute, AddressOf CmdAddMAC_Execute
        AddHandler CmdAddProductionTime.Execute, AddressOf CmdAddProductionTime_Execute
        AddHandler btDelete.Click, AddressOf btDelete_Click
        AddHandler cmdOnlineLicense.Execute, AddressOf cmdOnlineLicense_Execute
        AddHandler cmdOfflineLicense.Execute, AddressOf cmdOfflineLicense_Execute
        AddHandler cmdAllOnlineLicense.Execute, AddressOf cmdAllOnlineLicense_Execute
        AddHandler cmdConnectAll.Execute, AddressOf cmdConnectAll_Execute
        AddHandler cmdDisconnectAll.Execute, AddressOf cmdDisconnectAll_Execute
        AddHandler CmdAddOtherParameter.Execute, AddressOf CmdAddOtherParameter_Execute
        AddHandler btDeleteAllCommand.Click, AddressOf btDeleteAllCommand_Click
        AddHandler btGetProducTimeAndMac.Click, AddressOf btGetProducTimeAndMac_Click
        AddHandler tvDeviceTree.NodeSelected, AddressOf tvDeviceTree_NodeSelected
    End Sub

    ''' <summary>
    ''' Each of these events is raised at the end of its handler, after the form has already changed
    ''' the store. A listener therefore sees the new state, and it is notified even when nothing was
    ''' selected or the dialog was cancelled.
    ''' </summary>
    Public Event NodeSelected As EventHandler(Of TreeViewEventArgs) Implements ITreeEditorView.NodeSelected
    Public Event UpdateParamsRequested As System.EventHandler Implements ITreeEditorView.UpdateParamsRequested
    Public Event AddMacRequested As System.EventHandler Implements ITreeEditorView.AddMacRequested
    Public Event AddProductionTimeRequested As System.EventHandler Implements ITreeEditorView.AddProductionTimeRequested
    Public Event DeleteRequested As System.EventHandler Implements ITreeEditorView.DeleteRequested
    Public Event OnlineLicenseRequested As System.EventHandler Implements ITreeEditorView.OnlineLicenseRequested
    Public Event OfflineLicenseRequested As System.EventHandler Implements ITreeEditorView.OfflineLicenseRequested
    Public Event AllOnlineLicenseRequested As System.EventHandler Implements ITreeEditorView.AllOnlineLicenseRequested
    Public Event ConnectAllRequested As System.EventHandler Implements ITreeEditorView.ConnectAllRequested

    Public Event DisconnectAllRequested As EventHandler(Of System.EventArgs) Implements ITreeEditorView.DisconnectAllRequested

    Public Event AddOtherParameterRequested As EventHandler(Of System.EventArgs) Implements ITreeEditorView.AddOtherParameterRequested

    Public Event DeleteAllCommandRequested As EventHandler(Of System.EventArgs) Implements ITreeEditorView.DeleteAllCommandRequested

    ''' <summary>
    ''' Every read and write of terminal options, activation data and command queues in this form
    ''' goes through this one store.
    ''' </summary>
    Private ReadOnly _devices As New ServerFormDefaults()

    ''' <summary>
    ''' The serial number of the terminal selected in the tree, Nothing while none is.
    ''' </summary>
    Private ReadOnly Property SelectedSerialNumber As String
        Get
            ' A node named "0" and any root node (Parent is Nothing) count as no selection, so
            ' only a child node's Name is used as a serial number.
            Dim node = tvDeviceTree.SelectedNode
            Return If(node Is Nothing OrElse node.Name = "0" OrElse node.Parent Is Nothing, Nothing, node.Name)
        End Get
    End Property

    ''' <summary>
    ''' The check boxes of TransFlag's flags, in the order of its digits.
    ''' </summary>
    Private Function TransFlagBoxes() As KryptonCheckBox()
        ' Position i in this array is digit i of TransFlag, so reading and saving depend on this
        ' order. There are twelve boxes, which matches the PadRight(12) in ShowDevice.
        Return {chkAttLog, chkOpLog, chkAttPhoto, chkEnrollUser, chkChgUser, chkEnrollFP, chkChgFP, chkFPImg, chkFACE, chkUserPic, chkWorkcode, chkComparationPhoto}
    End Function

    Private Sub DeviceSettingsForm_Shown(sender As Object, e As EventArgs)
        ' Shown can come before the tree's own Load, which then finds it filled.
        If tvDeviceTree.NodeCount = 0 Then tvDeviceTree.LoadTree()
        ' Picks the first visible node so the form opens with a node already selected.
        Dim first = tvDeviceTree.VisibleNodes.FirstOrDefault()
        If first IsNot Nothing Then SelectedNode = first
    End Sub

    Private Sub tvDeviceTree_NodeSelected(sender As Object, e As TreeViewEventArgs)
        ' The details are filled in before NodeSelected is raised, so listeners can read the new
        ' values through the view properties.
        ShowDevice(SelectedSerialNumber)
        RaiseEvent NodeSelected(Me, e)
    End Sub

    ''' <summary>
    ''' Shows the terminal's options in the controls and all it stores in tvInfo.
    ''' </summary>
    Private Sub ShowDevice(sn As String)
        ' Clearing tvInfo and writing SerialNumber happen before the Nothing check, so a cleared
        ' selection empties both while the option controls keep their previous values.
        tvInfo.Nodes.Clear()
        SerialNumber = sn
        If sn Is Nothing Then Return
        Dim options = _devices.GetOptions(sn)
        ' Looks up an option by name and takes the first match; a missing option or one without a
        ' value gives "" rather than Nothing.
        Dim value = Function(name As String) If(options.FirstOrDefault(Function(o) o.OptionName = name)?.OptionValue, "")
        ' Short flags are padded with zeros. For example, "1011" becomes "101100000000", which
        ' checks AttLog, AttPhoto and EnrollUser and clears the other nine boxes. Only the first
        ' twelve digits are read.
        Dim flags = value("TransFlag").PadRight(12, "0"c)
        Dim boxes = TransFlagBoxes()
        For i = 0 To boxes.Length - 1
            boxes(i).Checked = flags(i) = "1"c
        Next
        ErrorDelay = Check.ParserInt(value("ErrorDelay"))
        Delay = Check.ParserInt(value("Delay"))
        CycleReload = Check.ParserInt(value("CycleReLoad"))
        Dim lastRecord = DateSupport.ParserDateTime(value("LastRecordDate"))
        ' A parse that yields Date.MinValue is treated as no date and replaced by the current
        ' time.
        LastRecordDate = If(lastRecord = Date.MinValue, Now, lastRecord)
        TimeZoneIndex = Check.ParserInt(value("TimeZone"))
        StatusIndex = Check.ParserInt(value("Status"))
        RegDataPriorityIndex = Check.ParserInt(value("RegDataPriority"))
        ' The option list is shown as "name = value" under a "Device <sn>" node, and the
        ' Activation node is added only when the store returns activation data.
        Dim optionsNode = tvInfo.Nodes.Add(Localizer.Localize(2, "Device") & " " & sn)
        For Each opt In options
            optionsNode.Nodes.Add($"{opt.OptionName} = {opt.OptionValue}")
        Next
        Dim activation = _devices.GetActivation(sn)
        If activation IsNot Nothing Then
            Dim activationNode = tvInfo.Nodes.Add("Activation")
            activationNode.Nodes.Add($"DeviceCode = {activation("DeviceCode")}")
            activationNode.Nodes.Add($"ActivatedCode = {activation("ActivatedCode")}")
        End If
        ' Expanding the tree after both nodes are added shows every stored entry without further
        ' clicks.
        tvInfo.ExpandAll()
    End Sub

    ''' <summary>
    ''' Saves the options shown into the terminal's file, where the proxy's next answer to it reads
    ''' them; with chkDoRestart a restart command is queued too.
    ''' </summary>
    Private Sub btUpdateParams_Click(sender As Object, e As EventArgs)
        ' With no terminal selected nothing is saved, and UpdateParamsRequested is not raised
        ' either.
        Dim sn = SelectedSerialNumber
        If sn Is Nothing Then Return
        ' The keys must match the names ShowDevice reads, including the mixed-case "CycleReLoad".
        ' TransFlag is rebuilt as exactly twelve 0/1 digits in TransFlagBoxes order.
        _devices.SaveOptions(sn, New Dictionary(Of String, String) From {
            {"TransFlag", String.Concat(TransFlagBoxes().Select(Function(c) If(c.Checked, "1", "0")))},
            {"ErrorDelay", CStr(ErrorDelay)}, {"Delay", CStr(Delay)}, {"CycleReLoad", CStr(CycleReload)},
            {"LastRecordDate", DateSupport.GetDateTimeString(LastRecordDate)}, {"TimeZone", CStr(TimeZoneIndex)},
            {"Status", CStr(StatusIndex)}, {"RegDataPriority", CStr(RegDataPriorityIndex)}})
        ' The reboot is queued only after the save, so it follows the options it is meant to
        ' apply.
        If DoRestart Then _devices.GetCommand(sn).CreateControlCommand(CommandsType.Reboot)
        ' Re-reading from the store shows the values as they were actually saved.
        ShowDevice(sn)
        RaiseEvent UpdateParamsRequested(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Opens an Add form for the selected terminal; what it saves shows in tvInfo.
    ''' </summary>
    Private Sub ShowAddForm(form As Form, setSerialNumber As Action(Of String))
        ' The serial number is handed to the dialog through the callback before ShowDialog,
        ' because each Add form type exposes its own SerialNumber property.
        Dim sn = SelectedSerialNumber
        If sn Is Nothing Then Return
        setSerialNumber(sn)
        Using form
            ' The details are refreshed only when the dialog returns OK, and Using disposes the
            ' form once the dialog closes.
            If form.ShowDialog() = DialogResult.OK Then ShowDevice(sn)
        End Using
    End Sub

    Private Sub CmdAddMAC_Execute(sender As Object, e As EventArgs)
        Dim form As New AddMacForm()
        ' The lambda captures this form so ShowAddForm can set its serial number without knowing
        ' its type.
        ShowAddForm(form, Sub(sn) form.SerialNumber = sn)
        RaiseEvent AddMacRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub CmdAddProductionTime_Execute(sender As Object, e As EventArgs)
        Dim form As New AddProductionTimeForm()
        ShowAddForm(form, Sub(sn) form.SerialNumber = sn)
        RaiseEvent AddProductionTimeRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub CmdAddOtherParameter_Execute(sender As Object, e As EventArgs)
        Dim form As New AddParameterForm()
        ShowAddForm(form, Sub(sn) form.SerialNumber = sn)
        RaiseEvent AddOtherParameterRequested(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Deletes the selected terminal's folder and file, after asking.
    ''' </summary>
    Private Sub btDelete_Click(sender As Object, e As EventArgs)
        Dim sn = SelectedSerialNumber
        ' OrElse skips the prompt when nothing is selected; anything other than Yes cancels.
        If sn Is Nothing OrElse MessageBox.Show($"Delete the device {sn} and all its data?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        _devices.DeleteDevice(sn)
        ' The tree is reloaded because the deleted terminal's node would otherwise remain, and
        ' ShowDevice(Nothing) clears tvInfo and the serial box.
        tvDeviceTree.LoadTree()
        ShowDevice(Nothing)
        RaiseEvent DeleteRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub ShowActivateAll(devices As List(Of String))
        ' AutoActivate is set, so the dialog works through the given serial numbers without
        ' further input.
        Using form As New ActivateAllDevicesForm With {.Devices = devices, .AutoActivate = True}
            form.ShowDialog()
        End Using
    End Sub

    Private Sub cmdOnlineLicense_Execute(sender As Object, e As EventArgs)
        Dim sn = SelectedSerialNumber
        ' Wraps the single selection in a one-item list so the same bulk dialog serves both
        ' commands.
        If sn IsNot Nothing Then ShowActivateAll(New List(Of String) From {sn})
        RaiseEvent OnlineLicenseRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub cmdAllOnlineLicense_Execute(sender As Object, e As EventArgs)
        ' Passes every serial number the store knows, whatever is selected in the tree.
        ShowActivateAll(_devices.GetSerialNumbers())
        RaiseEvent AllOnlineLicenseRequested(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Manual activation: shows the terminal's stored device code and stores the activation code
    ''' typed or pasted for it in the terminal's Activation table once the licence server accepts
    ''' it; a refused code is shown and the form stays open.
    ''' </summary>
    Private Sub cmdOfflineLicense_Execute(sender As Object, e As EventArgs)
        Dim sn = SelectedSerialNumber
        If sn Is Nothing Then Return
        Using form As New ActivationForm()
            Dim activation = _devices.GetActivation(sn)
            If activation IsNot Nothing Then
                ' Prefills both codes from the stored activation data when there is any, so a
                ' repeat activation starts from the last values.
                form.DeviceCode = Check.ParserString(activation("DeviceCode"))
                form.DeviceActiveCode = Check.ParserString(activation("ActivatedCode"))
            End If
            AddHandler form.ActivateRequested,
                Sub()
                    Dim message As String = ""
                    If _devices.ActivateManually(sn, form.DeviceCode, form.DeviceActiveCode, message) Then
                        form.IsActivated = True
                        ' Closing the dialog ends ShowDialog, after which Using disposes it.
                        form.Close()
                    Else
                        form.StatusMessage = message
                        MessageBox.Show(message, form.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End Sub
            form.ShowDialog()
        End Using
        ' Refreshed even after a cancel, so the Activation node shows whatever the store now
        ' holds.
        ShowDevice(sn)
        RaiseEvent OfflineLicenseRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub cmdConnectAll_Execute(sender As Object, e As EventArgs)
        ' 0 is the Connected index in cbStatus, so the selected terminal's status combo shows
        ' Connected after the refresh.
        _devices.SetStatusOfAll(0)
        ShowDevice(SelectedSerialNumber)
        RaiseEvent ConnectAllRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub cmdDisconnectAll_Execute(sender As Object, e As EventArgs)
        ' 1 is the Disconnected index in cbStatus.
        _devices.SetStatusOfAll(1)
        ShowDevice(SelectedSerialNumber)
        RaiseEvent DisconnectAllRequested(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Empties the selected terminal's Command table, after asking.
    ''' </summary>
    Private Sub btDeleteAllCommand_Click(sender As Object, e As EventArgs)
        Dim sn = SelectedSerialNumber
        If sn Is Nothing OrElse MessageBox.Show($"Delete all the commands queued for {sn}?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        ' No ShowDevice call follows, because tvInfo lists options and activation data but not
        ' queued commands.
        _devices.GetCommand(sn).DeleteAllCommands()
        RaiseEvent DeleteAllCommandRequested(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Queues the INFO command: the terminal answers with its details, MAC and production time
    ''' among them.
    ''' </summary>
    Private Sub btGetProducTimeAndMac_Click(sender As Object, e As EventArgs)
        Dim sn = SelectedSerialNumber
        If sn Is Nothing Then Return
        ' Only queues the command; the MAC and production time arrive in the terminal's later
        ' answer. This handler raises no view event.
        _devices.GetCommand(sn).CreateControlCommand(CommandsType.Info)
        MessageBox.Show($"The query is queued for {sn}.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
