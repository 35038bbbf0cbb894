<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DeviceSettingsForm
    Inherits LorbeTro.Controls.WseChildForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents tvDeviceTree As FilterTreePanel
    Friend WithEvents TabDetail As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents KryptonPage1 As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents KryptonPage2 As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents tvInfo As ComponentFactory.Krypton.Toolkit.KryptonTreeView
    Friend WithEvents chkComparationPhoto As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkEnrollFP As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWorkcode As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkChgUser As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUserPic As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkEnrollUser As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFACE As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFPImg As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAttPhoto As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkChgFP As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOpLog As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAttLog As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cbStatus As LorbeTro.Controls.WseComboBox
    Friend WithEvents KryptonLabel24 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel25 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel26 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents nmrCycleReLoad As LorbeTro.Controls.WseNumericUpDown
    Friend WithEvents nmrErrorDelay As LorbeTro.Controls.WseNumericUpDown
    Friend WithEvents nmrDelay As LorbeTro.Controls.WseNumericUpDown
    Friend WithEvents dtpLastRecordDate As LorbeTro.Controls.WseDateTimePicker
    Friend WithEvents KryptonLabel27 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel28 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel29 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel30 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel31 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cbTimeZone As LorbeTro.Controls.WseComboBox
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btUpdateParams As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cbRegDataPriority As LorbeTro.Controls.WseComboBox
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btAddInfo As ComponentFactory.Krypton.Toolkit.KryptonDropButton
    Friend WithEvents mnuKeyinInfo As ComponentFactory.Krypton.Toolkit.KryptonContextMenu
    Friend WithEvents KryptonContextMenuItems1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents KryptonContextMenuItem1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem2 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents CmdAddMAC As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents CmdAddProductionTime As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents txtSerialNumber As LorbeTro.Controls.WseTextBox
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btDelete As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents mnuLicense As ComponentFactory.Krypton.Toolkit.KryptonContextMenu
    Friend WithEvents cmdOnlineLicense As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents cmdOfflineLicense As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents cmdAllOnlineLicense As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents KryptonContextMenuItems2 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents KryptonContextMenuItem3 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem4 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem5 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents btLicense As ComponentFactory.Krypton.Toolkit.KryptonDropButton
    Friend WithEvents btADMS As ComponentFactory.Krypton.Toolkit.KryptonDropButton
    Friend WithEvents cmdConnectAll As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents cmdDisconnectAll As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents mnuADMSAccept As ComponentFactory.Krypton.Toolkit.KryptonContextMenu
    Friend WithEvents KryptonContextMenuItems3 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents KryptonContextMenuItem6 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem7 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem8 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents CmdAddOtherParameter As ComponentFactory.Krypton.Toolkit.KryptonCommand
    Friend WithEvents btDeleteAllCommand As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkDoRestart As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents PanelTopInfo As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btGetProducTimeAndMac As ComponentFactory.Krypton.Toolkit.KryptonButton

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tvDeviceTree = New FilterTreePanel()
        Me.PanelTop = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btAddInfo = New ComponentFactory.Krypton.Toolkit.KryptonDropButton()
        Me.btLicense = New ComponentFactory.Krypton.Toolkit.KryptonDropButton()
        Me.btADMS = New ComponentFactory.Krypton.Toolkit.KryptonDropButton()
        Me.btDelete = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btDeleteAllCommand = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btGetProducTimeAndMac = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btUpdateParams = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.mnuKeyinInfo = New ComponentFactory.Krypton.Toolkit.KryptonContextMenu()
        Me.KryptonContextMenuItems1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems()
        Me.KryptonContextMenuItem1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.KryptonContextMenuItem2 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.mnuLicense = New ComponentFactory.Krypton.Toolkit.KryptonContextMenu()
        Me.KryptonContextMenuItems2 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems()
        Me.KryptonContextMenuItem3 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.KryptonContextMenuItem4 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.KryptonContextMenuItem5 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.mnuADMSAccept = New ComponentFactory.Krypton.Toolkit.KryptonContextMenu()
        Me.KryptonContextMenuItems3 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems()
        Me.KryptonContextMenuItem6 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.KryptonContextMenuItem7 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.KryptonContextMenuItem8 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem()
        Me.CmdAddMAC = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.CmdAddProductionTime = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.CmdAddOtherParameter = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.cmdOnlineLicense = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.cmdOfflineLicense = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.cmdAllOnlineLicense = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.cmdConnectAll = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.cmdDisconnectAll = New ComponentFactory.Krypton.Toolkit.KryptonCommand()
        Me.TabDetail = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.KryptonPage1 = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.KryptonPage2 = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PanelTopInfo = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSerialNumber = New LorbeTro.Controls.WseTextBox()
        Me.tvInfo = New ComponentFactory.Krypton.Toolkit.KryptonTreeView()
        Me.chkAttLog = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOpLog = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAttPhoto = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEnrollUser = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkChgUser = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEnrollFP = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkChgFP = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFPImg = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFACE = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUserPic = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWorkcode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkComparationPhoto = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonLabel24 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbStatus = New LorbeTro.Controls.WseComboBox()
        Me.KryptonLabel25 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrErrorDelay = New LorbeTro.Controls.WseNumericUpDown()
        Me.KryptonLabel26 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrDelay = New LorbeTro.Controls.WseNumericUpDown()
        Me.KryptonLabel27 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrCycleReLoad = New LorbeTro.Controls.WseNumericUpDown()
        Me.KryptonLabel28 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.dtpLastRecordDate = New LorbeTro.Controls.WseDateTimePicker()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbTimeZone = New LorbeTro.Controls.WseComboBox()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbRegDataPriority = New LorbeTro.Controls.WseComboBox()
        Me.chkDoRestart = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.PanelTop.SuspendLayout()
        Me.TabDetail.SuspendLayout()
        Me.KryptonPage1.SuspendLayout()
        Me.PanelTopInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvDeviceTree
        '
        Me.tvDeviceTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvDeviceTree.Width = 230
        '
        'CmdAddMAC
        '
        Me.CmdAddMAC.Text = "Add MAC"
        '
        'CmdAddProductionTime
        '
        Me.CmdAddProductionTime.Text = "Add production time"
        '
        'CmdAddOtherParameter
        '
        Me.CmdAddOtherParameter.Text = "Add other parameter"
        '
        'cmdOnlineLicense
        '
        Me.cmdOnlineLicense.Text = "Online activation"
        '
        'cmdOfflineLicense
        '
        Me.cmdOfflineLicense.Text = "Manual activation"
        '
        'cmdAllOnlineLicense
        '
        Me.cmdAllOnlineLicense.Text = "Online activation of all devices"
        '
        'cmdConnectAll
        '
        Me.cmdConnectAll.Text = "Connect all devices"
        '
        'cmdDisconnectAll
        '
        Me.cmdDisconnectAll.Text = "Disconnect all devices"
        '
        'KryptonContextMenuItem1
        '
        Me.KryptonContextMenuItem1.KryptonCommand = Me.CmdAddMAC
        Me.KryptonContextMenuItem1.Text = Me.CmdAddMAC.Text
        '
        'KryptonContextMenuItem2
        '
        Me.KryptonContextMenuItem2.KryptonCommand = Me.CmdAddProductionTime
        Me.KryptonContextMenuItem2.Text = Me.CmdAddProductionTime.Text
        '
        'KryptonContextMenuItems1
        '
        Me.KryptonContextMenuItems1.Items.AddRange(New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem() {Me.KryptonContextMenuItem1, Me.KryptonContextMenuItem2})
        '
        'mnuKeyinInfo
        '
        Me.mnuKeyinInfo.Items.Add(Me.KryptonContextMenuItems1)
        '
        'KryptonContextMenuItem3
        '
        Me.KryptonContextMenuItem3.KryptonCommand = Me.cmdOnlineLicense
        Me.KryptonContextMenuItem3.Text = Me.cmdOnlineLicense.Text
        '
        'KryptonContextMenuItem4
        '
        Me.KryptonContextMenuItem4.KryptonCommand = Me.cmdOfflineLicense
        Me.KryptonContextMenuItem4.Text = Me.cmdOfflineLicense.Text
        '
        'KryptonContextMenuItem5
        '
        Me.KryptonContextMenuItem5.KryptonCommand = Me.cmdAllOnlineLicense
        Me.KryptonContextMenuItem5.Text = Me.cmdAllOnlineLicense.Text
        '
        'KryptonContextMenuItems2
        '
        Me.KryptonContextMenuItems2.Items.AddRange(New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem() {Me.KryptonContextMenuItem3, Me.KryptonContextMenuItem4, Me.KryptonContextMenuItem5})
        '
        'mnuLicense
        '
        Me.mnuLicense.Items.Add(Me.KryptonContextMenuItems2)
        '
        'KryptonContextMenuItem6
        '
        Me.KryptonContextMenuItem6.KryptonCommand = Me.cmdConnectAll
        Me.KryptonContextMenuItem6.Text = Me.cmdConnectAll.Text
        '
        'KryptonContextMenuItem7
        '
        Me.KryptonContextMenuItem7.KryptonCommand = Me.cmdDisconnectAll
        Me.KryptonContextMenuItem7.Text = Me.cmdDisconnectAll.Text
        '
        'KryptonContextMenuItem8
        '
        Me.KryptonContextMenuItem8.KryptonCommand = Me.CmdAddOtherParameter
        Me.KryptonContextMenuItem8.Text = Me.CmdAddOtherParameter.Text
        '
        'KryptonContextMenuItems3
        '
        Me.KryptonContextMenuItems3.Items.AddRange(New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem() {Me.KryptonContextMenuItem6, Me.KryptonContextMenuItem7, Me.KryptonContextMenuItem8})
        '
        'mnuADMSAccept
        '
        Me.mnuADMSAccept.Items.Add(Me.KryptonContextMenuItems3)
        '
        'btAddInfo
        '
        Me.btAddInfo.KryptonContextMenu = Me.mnuKeyinInfo
        Me.btAddInfo.Location = New System.Drawing.Point(8, 6)
        Me.btAddInfo.Size = New System.Drawing.Size(110, 28)
        Me.btAddInfo.Text = "Add info"
        '
        'btLicense
        '
        Me.btLicense.KryptonContextMenu = Me.mnuLicense
        Me.btLicense.Location = New System.Drawing.Point(124, 6)
        Me.btLicense.Size = New System.Drawing.Size(110, 28)
        Me.btLicense.Text = "License"
        '
        'btADMS
        '
        Me.btADMS.KryptonContextMenu = Me.mnuADMSAccept
        Me.btADMS.Location = New System.Drawing.Point(240, 6)
        Me.btADMS.Size = New System.Drawing.Size(110, 28)
        Me.btADMS.Text = "ADMS"
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(356, 6)
        Me.btDelete.Size = New System.Drawing.Size(110, 28)
        Me.btDelete.Text = "Delete device"
        '
        'btDeleteAllCommand
        '
        Me.btDeleteAllCommand.Location = New System.Drawing.Point(472, 6)
        Me.btDeleteAllCommand.Size = New System.Drawing.Size(150, 28)
        Me.btDeleteAllCommand.Text = "Delete all commands"
        '
        'btGetProducTimeAndMac
        '
        Me.btGetProducTimeAndMac.Location = New System.Drawing.Point(628, 6)
        Me.btGetProducTimeAndMac.Size = New System.Drawing.Size(200, 28)
        Me.btGetProducTimeAndMac.Text = "Get production time and MAC"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.btAddInfo)
        Me.PanelTop.Controls.Add(Me.btLicense)
        Me.PanelTop.Controls.Add(Me.btADMS)
        Me.PanelTop.Controls.Add(Me.btDelete)
        Me.PanelTop.Controls.Add(Me.btDeleteAllCommand)
        Me.PanelTop.Controls.Add(Me.btGetProducTimeAndMac)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Height = 40
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(8, 9)
        Me.KryptonLabel3.Values.Text = "Serial number:"
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.Location = New System.Drawing.Point(180, 6)
        Me.txtSerialNumber.ReadOnly = True
        Me.txtSerialNumber.Size = New System.Drawing.Size(220, 23)
        '
        'PanelTopInfo
        '
        Me.PanelTopInfo.Controls.Add(Me.KryptonLabel3)
        Me.PanelTopInfo.Controls.Add(Me.txtSerialNumber)
        Me.PanelTopInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTopInfo.Height = 36
        '
        'chkAttLog
        '
        Me.chkAttLog.Location = New System.Drawing.Point(8, 48)
        Me.chkAttLog.Size = New System.Drawing.Size(150, 22)
        Me.chkAttLog.Text = "AttLog"
        '
        'chkOpLog
        '
        Me.chkOpLog.Location = New System.Drawing.Point(168, 48)
        Me.chkOpLog.Size = New System.Drawing.Size(150, 22)
        Me.chkOpLog.Text = "OpLog"
        '
        'chkAttPhoto
        '
        Me.chkAttPhoto.Location = New System.Drawing.Point(8, 74)
        Me.chkAttPhoto.Size = New System.Drawing.Size(150, 22)
        Me.chkAttPhoto.Text = "AttPhoto"
        '
        'chkEnrollUser
        '
        Me.chkEnrollUser.Location = New System.Drawing.Point(168, 74)
        Me.chkEnrollUser.Size = New System.Drawing.Size(150, 22)
        Me.chkEnrollUser.Text = "EnrollUser"
        '
        'chkChgUser
        '
        Me.chkChgUser.Location = New System.Drawing.Point(8, 100)
        Me.chkChgUser.Size = New System.Drawing.Size(150, 22)
        Me.chkChgUser.Text = "ChgUser"
        '
        'chkEnrollFP
        '
        Me.chkEnrollFP.Location = New System.Drawing.Point(168, 100)
        Me.chkEnrollFP.Size = New System.Drawing.Size(150, 22)
        Me.chkEnrollFP.Text = "EnrollFP"
        '
        'chkChgFP
        '
        Me.chkChgFP.Location = New System.Drawing.Point(8, 126)
        Me.chkChgFP.Size = New System.Drawing.Size(150, 22)
        Me.chkChgFP.Text = "ChgFP"
        '
        'chkFPImg
        '
        Me.chkFPImg.Location = New System.Drawing.Point(168, 126)
        Me.chkFPImg.Size = New System.Drawing.Size(150, 22)
        Me.chkFPImg.Text = "FPImag"
        '
        'chkFACE
        '
        Me.chkFACE.Location = New System.Drawing.Point(8, 152)
        Me.chkFACE.Size = New System.Drawing.Size(150, 22)
        Me.chkFACE.Text = "FACE"
        '
        'chkUserPic
        '
        Me.chkUserPic.Location = New System.Drawing.Point(168, 152)
        Me.chkUserPic.Size = New System.Drawing.Size(150, 22)
        Me.chkUserPic.Text = "UserPic"
        '
        'chkWorkcode
        '
        Me.chkWorkcode.Location = New System.Drawing.Point(8, 178)
        Me.chkWorkcode.Size = New System.Drawing.Size(150, 22)
        Me.chkWorkcode.Text = "WORKCODE"
        '
        'chkComparationPhoto
        '
        Me.chkComparationPhoto.Location = New System.Drawing.Point(168, 178)
        Me.chkComparationPhoto.Size = New System.Drawing.Size(150, 22)
        Me.chkComparationPhoto.Text = "BioPhoto"
        '
        'KryptonLabel24
        '
        Me.KryptonLabel24.Location = New System.Drawing.Point(340, 51)
        Me.KryptonLabel24.Values.Text = "Status:"
        '
        'cbStatus
        '
        Me.cbStatus.Location = New System.Drawing.Point(520, 48)
        Me.cbStatus.Size = New System.Drawing.Size(200, 23)
        Me.cbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'KryptonLabel25
        '
        Me.KryptonLabel25.Location = New System.Drawing.Point(340, 81)
        Me.KryptonLabel25.Values.Text = "Error delay (s):"
        '
        'nmrErrorDelay
        '
        Me.nmrErrorDelay.Location = New System.Drawing.Point(520, 78)
        Me.nmrErrorDelay.Size = New System.Drawing.Size(200, 23)
        Me.nmrErrorDelay.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        '
        'KryptonLabel26
        '
        Me.KryptonLabel26.Location = New System.Drawing.Point(340, 111)
        Me.KryptonLabel26.Values.Text = "Delay (s):"
        '
        'nmrDelay
        '
        Me.nmrDelay.Location = New System.Drawing.Point(520, 108)
        Me.nmrDelay.Size = New System.Drawing.Size(200, 23)
        Me.nmrDelay.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        '
        'KryptonLabel27
        '
        Me.KryptonLabel27.Location = New System.Drawing.Point(340, 141)
        Me.KryptonLabel27.Values.Text = "Cycle reload:"
        '
        'nmrCycleReLoad
        '
        Me.nmrCycleReLoad.Location = New System.Drawing.Point(520, 138)
        Me.nmrCycleReLoad.Size = New System.Drawing.Size(200, 23)
        Me.nmrCycleReLoad.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        '
        'KryptonLabel28
        '
        Me.KryptonLabel28.Location = New System.Drawing.Point(340, 171)
        Me.KryptonLabel28.Values.Text = "Last record date:"
        '
        'dtpLastRecordDate
        '
        Me.dtpLastRecordDate.Location = New System.Drawing.Point(520, 168)
        Me.dtpLastRecordDate.Size = New System.Drawing.Size(200, 23)
        Me.dtpLastRecordDate.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.dtpLastRecordDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(340, 201)
        Me.KryptonLabel1.Values.Text = "Time zone:"
        '
        'cbTimeZone
        '
        Me.cbTimeZone.Location = New System.Drawing.Point(520, 198)
        Me.cbTimeZone.Size = New System.Drawing.Size(200, 23)
        Me.cbTimeZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(340, 231)
        Me.KryptonLabel2.Values.Text = "Registered data priority:"
        '
        'cbRegDataPriority
        '
        Me.cbRegDataPriority.Location = New System.Drawing.Point(520, 228)
        Me.cbRegDataPriority.Size = New System.Drawing.Size(200, 23)
        Me.cbRegDataPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'chkDoRestart
        '
        Me.chkDoRestart.Location = New System.Drawing.Point(340, 264)
        Me.chkDoRestart.Size = New System.Drawing.Size(200, 22)
        Me.chkDoRestart.Text = "Restart the device"
        '
        'btUpdateParams
        '
        Me.btUpdateParams.Location = New System.Drawing.Point(600, 260)
        Me.btUpdateParams.Size = New System.Drawing.Size(120, 28)
        Me.btUpdateParams.Text = "Update"
        '
        'KryptonPage1
        '
        Me.KryptonPage1.Controls.Add(Me.PanelTopInfo)
        Me.KryptonPage1.Controls.Add(Me.chkAttLog)
        Me.KryptonPage1.Controls.Add(Me.chkOpLog)
        Me.KryptonPage1.Controls.Add(Me.chkAttPhoto)
        Me.KryptonPage1.Controls.Add(Me.chkEnrollUser)
        Me.KryptonPage1.Controls.Add(Me.chkChgUser)
        Me.KryptonPage1.Controls.Add(Me.chkEnrollFP)
        Me.KryptonPage1.Controls.Add(Me.chkChgFP)
        Me.KryptonPage1.Controls.Add(Me.chkFPImg)
        Me.KryptonPage1.Controls.Add(Me.chkFACE)
        Me.KryptonPage1.Controls.Add(Me.chkUserPic)
        Me.KryptonPage1.Controls.Add(Me.chkWorkcode)
        Me.KryptonPage1.Controls.Add(Me.chkComparationPhoto)
        Me.KryptonPage1.Controls.Add(Me.KryptonLabel24)
        Me.KryptonPage1.Controls.Add(Me.cbStatus)
        Me.KryptonPage1.Controls.Add(Me.KryptonLabel25)
        Me.KryptonPage1.Controls.Add(Me.nmrErrorDelay)
        Me.KryptonPage1.Controls.Add(Me.KryptonLabel26)
        Me.KryptonPage1.Controls.Add(Me.nmrDelay)
        Me.KryptonPage1.Controls.Add(Me.KryptonLabel27)
        Me.KryptonPage1.Controls.Add(Me.nmrCycleReLoad)
        Me.KryptonPage1.Controls.Add(Me.KryptonLabel28)
        Me.KryptonPage1.Controls.Add(Me.dtpLastRecordDate)
        Me.KryptonPage1.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPage1.Controls.Add(Me.cbTimeZone)
        Me.KryptonPage1.Controls.Add(Me.KryptonLabel2)
        Me.KryptonPage1.Controls.Add(Me.cbRegDataPriority)
        Me.KryptonPage1.Controls.Add(Me.chkDoRestart)
        Me.KryptonPage1.Controls.Add(Me.btUpdateParams)
        Me.KryptonPage1.Text = "Parameters"
        '
        'tvInfo
        '
        Me.tvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'KryptonPage2
        '
        Me.KryptonPage2.Controls.Add(Me.tvInfo)
        Me.KryptonPage2.Text = "Information"
        '
        'TabDetail
        '
        Me.TabDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabDetail.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.KryptonPage1, Me.KryptonPage2})
        '
        'DeviceSettingsForm
        '
        Me.ClientSize = New System.Drawing.Size(980, 560)
        Me.Controls.Add(Me.TabDetail)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.tvDeviceTree)
        Me.PanelTopInfo.ResumeLayout(False)
        Me.PanelTopInfo.PerformLayout()
        Me.KryptonPage1.ResumeLayout(False)
        Me.KryptonPage1.PerformLayout()
        Me.TabDetail.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
