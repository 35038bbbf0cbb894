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
End Class
