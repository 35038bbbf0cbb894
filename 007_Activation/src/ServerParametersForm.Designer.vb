Imports LorbeTro.Controls
Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServerParametersForm
    Inherits LorbeTro.Controls.WseChildForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonLabel22 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtNetAddress = New WseTextBox()
        Me.btGetIP = New KryptonButton()
        Me.KryptonLabel20 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtTCPPort = New WseTextBox()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtKeyMac = New WseTextBox()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbGroupSync = New WseComboBox()
        Me.KryptonLabel16 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrBufferSize = New WseNumericUpDown()
        Me.KryptonLabel13 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrReceiveTimeout = New WseNumericUpDown()
        Me.KryptonLabel19 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel15 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrSendTimeout = New WseNumericUpDown()
        Me.KryptonLabel11 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel24 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrUserFullCodeLenght = New WseNumericUpDown()
        Me.chkTimeOutWebsocket = New KryptonCheckBox()
        Me.chkAlwaysUpdateUserFullCode = New KryptonCheckBox()
        Me.chkUpdateCloudServerInfo = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btExecute = New KryptonButton()
        Me.btCancel = New KryptonButton()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel22)
        Me.KryptonPanel1.Controls.Add(Me.txtNetAddress)
        Me.KryptonPanel1.Controls.Add(Me.btGetIP)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel20)
        Me.KryptonPanel1.Controls.Add(Me.txtTCPPort)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel1.Controls.Add(Me.txtKeyMac)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel2)
        Me.KryptonPanel1.Controls.Add(Me.cbGroupSync)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel16)
        Me.KryptonPanel1.Controls.Add(Me.nmrBufferSize)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel13)
        Me.KryptonPanel1.Controls.Add(Me.nmrReceiveTimeout)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel19)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel15)
        Me.KryptonPanel1.Controls.Add(Me.nmrSendTimeout)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel11)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel24)
        Me.KryptonPanel1.Controls.Add(Me.nmrUserFullCodeLenght)
        Me.KryptonPanel1.Controls.Add(Me.chkTimeOutWebsocket)
        Me.KryptonPanel1.Controls.Add(Me.chkAlwaysUpdateUserFullCode)
        Me.KryptonPanel1.Controls.Add(Me.chkUpdateCloudServerInfo)
        Me.KryptonPanel1.Controls.Add(Me.btExecute)
        Me.KryptonPanel1.Controls.Add(Me.btCancel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Name = "KryptonPanel1"
        '
        'KryptonLabel22
        '
        Me.KryptonLabel22.Location = New System.Drawing.Point(12, 15)
        Me.KryptonLabel22.Name = "KryptonLabel22"
        Me.KryptonLabel22.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel22.Text = "IP address"
        '
        'txtNetAddress
        '
        Me.txtNetAddress.Location = New System.Drawing.Point(180, 13)
        Me.txtNetAddress.Name = "txtNetAddress"
        Me.txtNetAddress.Size = New System.Drawing.Size(160, 23)
        '
        'btGetIP
        '
        Me.btGetIP.Location = New System.Drawing.Point(346, 12)
        Me.btGetIP.Name = "btGetIP"
        Me.btGetIP.Size = New System.Drawing.Size(34, 25)
        Me.btGetIP.Text = "..."
        '
        'KryptonLabel20
        '
        Me.KryptonLabel20.Location = New System.Drawing.Point(12, 47)
        Me.KryptonLabel20.Name = "KryptonLabel20"
        Me.KryptonLabel20.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel20.Text = "TCP port"
        '
        'txtTCPPort
        '
        Me.txtTCPPort.Location = New System.Drawing.Point(180, 45)
        Me.txtTCPPort.Name = "txtTCPPort"
        Me.txtTCPPort.Size = New System.Drawing.Size(80, 23)
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 79)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel1.Text = "Key MAC"
        '
        'txtKeyMac
        '
        Me.txtKeyMac.Location = New System.Drawing.Point(180, 77)
        Me.txtKeyMac.Name = "txtKeyMac"
        Me.txtKeyMac.Size = New System.Drawing.Size(160, 23)
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(12, 111)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel2.Text = "Group sync"
        '
        'cbGroupSync
        '
        Me.cbGroupSync.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGroupSync.Location = New System.Drawing.Point(180, 109)
        Me.cbGroupSync.Name = "cbGroupSync"
        Me.cbGroupSync.Size = New System.Drawing.Size(160, 23)
        '
        'KryptonLabel16
        '
        Me.KryptonLabel16.Location = New System.Drawing.Point(12, 143)
        Me.KryptonLabel16.Name = "KryptonLabel16"
        Me.KryptonLabel16.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel16.Text = "Buffer size"
        '
        'nmrBufferSize
        '
        Me.nmrBufferSize.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nmrBufferSize.Value = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.nmrBufferSize.Location = New System.Drawing.Point(180, 141)
        Me.nmrBufferSize.Name = "nmrBufferSize"
        Me.nmrBufferSize.Size = New System.Drawing.Size(100, 23)
        '
        'KryptonLabel13
        '
        Me.KryptonLabel13.Location = New System.Drawing.Point(12, 175)
        Me.KryptonLabel13.Name = "KryptonLabel13"
        Me.KryptonLabel13.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel13.Text = "Receive timeout"
        '
        'nmrReceiveTimeout
        '
        Me.nmrReceiveTimeout.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nmrReceiveTimeout.Location = New System.Drawing.Point(180, 173)
        Me.nmrReceiveTimeout.Name = "nmrReceiveTimeout"
        Me.nmrReceiveTimeout.Size = New System.Drawing.Size(100, 23)
        '
        'KryptonLabel19
        '
        Me.KryptonLabel19.Location = New System.Drawing.Point(286, 175)
        Me.KryptonLabel19.Name = "KryptonLabel19"
        Me.KryptonLabel19.Size = New System.Drawing.Size(40, 20)
        Me.KryptonLabel19.Text = "ms"
        '
        'KryptonLabel15
        '
        Me.KryptonLabel15.Location = New System.Drawing.Point(12, 207)
        Me.KryptonLabel15.Name = "KryptonLabel15"
        Me.KryptonLabel15.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel15.Text = "Send timeout"
        '
        'nmrSendTimeout
        '
        Me.nmrSendTimeout.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nmrSendTimeout.Location = New System.Drawing.Point(180, 205)
        Me.nmrSendTimeout.Name = "nmrSendTimeout"
        Me.nmrSendTimeout.Size = New System.Drawing.Size(100, 23)
        '
        'KryptonLabel11
        '
        Me.KryptonLabel11.Location = New System.Drawing.Point(286, 207)
        Me.KryptonLabel11.Name = "KryptonLabel11"
        Me.KryptonLabel11.Size = New System.Drawing.Size(40, 20)
        Me.KryptonLabel11.Text = "ms"
        '
        'KryptonLabel24
        '
        Me.KryptonLabel24.Location = New System.Drawing.Point(12, 239)
        Me.KryptonLabel24.Name = "KryptonLabel24"
        Me.KryptonLabel24.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel24.Text = "User full code length"
        '
        'nmrUserFullCodeLenght
        '
        Me.nmrUserFullCodeLenght.Location = New System.Drawing.Point(180, 237)
        Me.nmrUserFullCodeLenght.Name = "nmrUserFullCodeLenght"
        Me.nmrUserFullCodeLenght.Size = New System.Drawing.Size(100, 23)
        '
        'chkTimeOutWebsocket
        '
        Me.chkTimeOutWebsocket.Location = New System.Drawing.Point(180, 271)
        Me.chkTimeOutWebsocket.Name = "chkTimeOutWebsocket"
        Me.chkTimeOutWebsocket.Size = New System.Drawing.Size(260, 20)
        Me.chkTimeOutWebsocket.Text = "Websocket timeout"
        '
        'chkAlwaysUpdateUserFullCode
        '
        Me.chkAlwaysUpdateUserFullCode.Location = New System.Drawing.Point(180, 303)
        Me.chkAlwaysUpdateUserFullCode.Name = "chkAlwaysUpdateUserFullCode"
        Me.chkAlwaysUpdateUserFullCode.Size = New System.Drawing.Size(260, 20)
        Me.chkAlwaysUpdateUserFullCode.Text = "Always update user full code"
        '
        'chkUpdateCloudServerInfo
        '
        Me.chkUpdateCloudServerInfo.Location = New System.Drawing.Point(180, 335)
        Me.chkUpdateCloudServerInfo.Name = "chkUpdateCloudServerInfo"
        Me.chkUpdateCloudServerInfo.Size = New System.Drawing.Size(260, 20)
        Me.chkUpdateCloudServerInfo.Text = "Update cloud server info"
        '
        'btExecute
        '
        Me.btExecute.Location = New System.Drawing.Point(180, 375)
        Me.btExecute.Name = "btExecute"
        Me.btExecute.Size = New System.Drawing.Size(90, 28)
        Me.btExecute.Text = "Save"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(276, 375)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 28)
        Me.btCancel.Text = "Cancel"
        '
        'ServerParametersForm
        '
        Me.ClientSize = New System.Drawing.Size(460, 420)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Name = "ServerParametersForm"
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btCancel As KryptonButton
    Friend WithEvents btExecute As KryptonButton
    Friend WithEvents txtTCPPort As WseTextBox
    Friend WithEvents txtNetAddress As WseTextBox
    Friend WithEvents KryptonLabel22 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel20 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cbGroupSync As WseComboBox
    Friend WithEvents btGetIP As KryptonButton
    Friend WithEvents txtKeyMac As WseTextBox
    Friend WithEvents chkUpdateCloudServerInfo As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents nmrSendTimeout As WseNumericUpDown
    Friend WithEvents nmrReceiveTimeout As WseNumericUpDown
    Friend WithEvents nmrBufferSize As WseNumericUpDown
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel16 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel13 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel19 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel15 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel11 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkTimeOutWebsocket As KryptonCheckBox
    Friend WithEvents chkAlwaysUpdateUserFullCode As KryptonCheckBox
    Friend WithEvents nmrUserFullCodeLenght As WseNumericUpDown
    Friend WithEvents KryptonLabel24 As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
