<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeviceListForm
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

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIsChecked As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents GridDevice As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents btUpdateCloudServer As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstInfo As System.Windows.Forms.ListView
    Friend WithEvents PanelTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtNetAddress As LorbeTro.Controls.WseTextBox
    Friend WithEvents btScan As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents clIsChecked As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn
    Friend WithEvents clIPAddress As DataGridViewTextBoxColumn
    Friend WithEvents clMac As DataGridViewTextBoxColumn
    Friend WithEvents clNote As DataGridViewTextBoxColumn

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelTop = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtNetAddress = New LorbeTro.Controls.WseTextBox()
        Me.btScan = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.GridDevice = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.clIsChecked = New ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn()
        Me.clIPAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clMac = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lstInfo = New System.Windows.Forms.ListView()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkIsChecked = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btUpdateCloudServer = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(Me.GridDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtNetAddress
        '
        Me.txtNetAddress.Location = New System.Drawing.Point(8, 8)
        Me.txtNetAddress.Size = New System.Drawing.Size(260, 23)
        '
        'btScan
        '
        Me.btScan.Location = New System.Drawing.Point(274, 6)
        Me.btScan.Size = New System.Drawing.Size(90, 28)
        Me.btScan.Text = "Scan"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.txtNetAddress)
        Me.PanelTop.Controls.Add(Me.btScan)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Height = 40
        '
        'clIsChecked
        '
        Me.clIsChecked.DataPropertyName = "IsChecked"
        Me.clIsChecked.HeaderText = ""
        Me.clIsChecked.Width = 40
        '
        'clIPAddress
        '
        Me.clIPAddress.DataPropertyName = "IPAddress"
        Me.clIPAddress.HeaderText = "IP address"
        Me.clIPAddress.ReadOnly = True
        Me.clIPAddress.Width = 140
        '
        'clMac
        '
        Me.clMac.DataPropertyName = "MAC"
        Me.clMac.HeaderText = "MAC"
        Me.clMac.ReadOnly = True
        Me.clMac.Width = 150
        '
        'clNote
        '
        Me.clNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.clNote.DataPropertyName = "Note"
        Me.clNote.HeaderText = "Note"
        Me.clNote.ReadOnly = True
        '
        'GridDevice
        '
        Me.GridDevice.AllowUserToAddRows = False
        Me.GridDevice.AllowUserToDeleteRows = False
        Me.GridDevice.AutoGenerateColumns = False
        Me.GridDevice.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clIsChecked, Me.clIPAddress, Me.clMac, Me.clNote})
        Me.GridDevice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridDevice.RowHeadersVisible = False
        '
        'lstInfo
        '
        Me.lstInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstInfo.Height = 120
        Me.lstInfo.View = System.Windows.Forms.View.List
        '
        'chkIsChecked
        '
        Me.chkIsChecked.Location = New System.Drawing.Point(8, 12)
        Me.chkIsChecked.Size = New System.Drawing.Size(120, 22)
        Me.chkIsChecked.Text = "Check all"
        '
        'btUpdateCloudServer
        '
        Me.btUpdateCloudServer.Location = New System.Drawing.Point(334, 8)
        Me.btUpdateCloudServer.Size = New System.Drawing.Size(240, 28)
        Me.btUpdateCloudServer.Text = "Send the server address to the devices"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.chkIsChecked)
        Me.KryptonPanel1.Controls.Add(Me.btUpdateCloudServer)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Height = 44
        '
        'DeviceListForm
        '
        Me.ClientSize = New System.Drawing.Size(584, 440)
        Me.Controls.Add(Me.GridDevice)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.lstInfo)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.GridDevice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
