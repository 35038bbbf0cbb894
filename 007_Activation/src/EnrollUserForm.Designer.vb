<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnrollUserForm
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.DevTree = New FilterTreePanel()
        Me.TabUser = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.PageList = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FindUser = New FindPanel()
        Me.GridUser = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.clUserEnrollNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserEnrollName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserCardNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserPW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserPrivilege = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.clCreatedTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PageDetail = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.TabInfoRegister = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.PageQuickView = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.BoxUserPhoto = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.PanelUserPhoto = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.BoxVLFace = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.Face = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkIsEnrollFace = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkIsEnrollPalm = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.BoxFP = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.PanelFP = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP0 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FP9 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PageBioData = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.GridBioData = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.clPin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clBioNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clBioIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clBioType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.clMajorVer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clMinorVer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelBottom = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lbTotal = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.GridUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridBioData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DevTree
        '
        Me.DevTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.DevTree.Location = New System.Drawing.Point(0, 0)
        Me.DevTree.Name = "DevTree"
        Me.DevTree.Size = New System.Drawing.Size(220, 540)
        Me.DevTree.TabIndex = 0
        '
        'TabUser
        '
        Me.TabUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabUser.Location = New System.Drawing.Point(220, 0)
        Me.TabUser.Name = "TabUser"
        Me.TabUser.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.PageList, Me.PageDetail})
        Me.TabUser.Size = New System.Drawing.Size(580, 540)
        Me.TabUser.TabIndex = 1
        '
        'PageList
        '
        Me.PageList.Controls.Add(Me.GridUser)
        Me.PageList.Controls.Add(Me.KryptonPanel1)
        Me.PageList.Name = "PageList"
        Me.PageList.Text = "Users"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.FindUser)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(4)
        Me.KryptonPanel1.Size = New System.Drawing.Size(580, 32)
        Me.KryptonPanel1.TabIndex = 0
        '
        'FindUser
        '
        Me.FindUser.Dock = System.Windows.Forms.DockStyle.Left
        Me.FindUser.Name = "FindUser"
        Me.FindUser.Size = New System.Drawing.Size(300, 24)
        Me.FindUser.TabIndex = 0
        '
        'GridUser
        '
        Me.GridUser.AllowUserToAddRows = False
        Me.GridUser.AllowUserToDeleteRows = False
        Me.GridUser.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clUserEnrollNumber, Me.clUserEnrollName, Me.clUserCardNo, Me.clUserPW, Me.clUserPrivilege, Me.clCreatedTime, Me.clUserIndex})
        Me.GridUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridUser.MultiSelect = False
        Me.GridUser.Name = "GridUser"
        Me.GridUser.ReadOnly = True
        Me.GridUser.RowHeadersVisible = False
        Me.GridUser.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridUser.TabIndex = 1
        '
        'clUserEnrollNumber
        '
        Me.clUserEnrollNumber.DataPropertyName = "Pin"
        Me.clUserEnrollNumber.HeaderText = "Enroll number"
        Me.clUserEnrollNumber.Name = "clUserEnrollNumber"
        '
        'clUserEnrollName
        '
        Me.clUserEnrollName.DataPropertyName = "Name"
        Me.clUserEnrollName.HeaderText = "Name"
        Me.clUserEnrollName.Name = "clUserEnrollName"
        '
        'clUserCardNo
        '
        Me.clUserCardNo.DataPropertyName = "Card"
        Me.clUserCardNo.HeaderText = "Card number"
        Me.clUserCardNo.Name = "clUserCardNo"
        '
        'clUserPW
        '
        Me.clUserPW.DataPropertyName = "Passwd"
        Me.clUserPW.HeaderText = "Password"
        Me.clUserPW.Name = "clUserPW"
        '
        'clUserPrivilege
        '
        Me.clUserPrivilege.DataPropertyName = "Pri"
        Me.clUserPrivilege.HeaderText = "Privilege"
        Me.clUserPrivilege.Name = "clUserPrivilege"
        '
        'clCreatedTime
        '
        Me.clCreatedTime.DataPropertyName = "CreatedTime"
        Me.clCreatedTime.HeaderText = "Created time"
        Me.clCreatedTime.Name = "clCreatedTime"
        '
        'clUserIndex
        '
        Me.clUserIndex.DataPropertyName = "UID"
        Me.clUserIndex.HeaderText = "Index"
        Me.clUserIndex.Name = "clUserIndex"
        '
        'PageDetail
        '
        Me.PageDetail.Controls.Add(Me.TabInfoRegister)
        Me.PageDetail.Name = "PageDetail"
        Me.PageDetail.Text = "Biometric data"
        '
        'TabInfoRegister
        '
        Me.TabInfoRegister.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabInfoRegister.Name = "TabInfoRegister"
        Me.TabInfoRegister.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.PageQuickView, Me.PageBioData})
        Me.TabInfoRegister.TabIndex = 0
        '
        'PageQuickView
        '
        Me.PageQuickView.Controls.Add(Me.KryptonPanel2)
        Me.PageQuickView.Name = "PageQuickView"
        Me.PageQuickView.Text = "Quick view"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.BoxUserPhoto)
        Me.KryptonPanel2.Controls.Add(Me.BoxVLFace)
        Me.KryptonPanel2.Controls.Add(Me.BoxFP)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.TabIndex = 0
        '
        'BoxFP
        '
        Me.BoxFP.Location = New System.Drawing.Point(8, 8)
        Me.BoxFP.Name = "BoxFP"
        Me.BoxFP.Panel.Controls.Add(Me.PanelFP)
        Me.BoxFP.Size = New System.Drawing.Size(390, 90)
        Me.BoxFP.TabIndex = 0
        Me.BoxFP.Values.Heading = "Fingerprints (0 - 9)"
        '
        'PanelFP
        '
        Me.PanelFP.Controls.AddRange(New System.Windows.Forms.Control() {Me.FP0, Me.FP1, Me.FP2, Me.FP3, Me.FP4, Me.FP5, Me.FP6, Me.FP7, Me.FP8, Me.FP9})
        Me.PanelFP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFP.Name = "PanelFP"
        Me.PanelFP.TabIndex = 0
        '
        'FP0
        '
        Me.FP0.Location = New System.Drawing.Point(8, 8)
        Me.FP0.Name = "FP0"
        Me.FP0.Size = New System.Drawing.Size(30, 40)
        Me.FP0.TabIndex = 0
        '
        'FP1
        '
        Me.FP1.Location = New System.Drawing.Point(44, 8)
        Me.FP1.Name = "FP1"
        Me.FP1.Size = New System.Drawing.Size(30, 40)
        Me.FP1.TabIndex = 1
        '
        'FP2
        '
        Me.FP2.Location = New System.Drawing.Point(80, 8)
        Me.FP2.Name = "FP2"
        Me.FP2.Size = New System.Drawing.Size(30, 40)
        Me.FP2.TabIndex = 2
        '
        'FP3
        '
        Me.FP3.Location = New System.Drawing.Point(116, 8)
        Me.FP3.Name = "FP3"
        Me.FP3.Size = New System.Drawing.Size(30, 40)
        Me.FP3.TabIndex = 3
        '
        'FP4
        '
        Me.FP4.Location = New System.Drawing.Point(152, 8)
        Me.FP4.Name = "FP4"
        Me.FP4.Size = New System.Drawing.Size(30, 40)
        Me.FP4.TabIndex = 4
        '
        'FP5
        '
        Me.FP5.Location = New System.Drawing.Point(188, 8)
        Me.FP5.Name = "FP5"
        Me.FP5.Size = New System.Drawing.Size(30, 40)
        Me.FP5.TabIndex = 5
        '
        'FP6
        '
        Me.FP6.Location = New System.Drawing.Point(224, 8)
        Me.FP6.Name = "FP6"
        Me.FP6.Size = New System.Drawing.Size(30, 40)
        Me.FP6.TabIndex = 6
        '
        'FP7
        '
        Me.FP7.Location = New System.Drawing.Point(260, 8)
        Me.FP7.Name = "FP7"
        Me.FP7.Size = New System.Drawing.Size(30, 40)
        Me.FP7.TabIndex = 7
        '
        'FP8
        '
        Me.FP8.Location = New System.Drawing.Point(296, 8)
        Me.FP8.Name = "FP8"
        Me.FP8.Size = New System.Drawing.Size(30, 40)
        Me.FP8.TabIndex = 8
        '
        'FP9
        '
        Me.FP9.Location = New System.Drawing.Point(332, 8)
        Me.FP9.Name = "FP9"
        Me.FP9.Size = New System.Drawing.Size(30, 40)
        Me.FP9.TabIndex = 9
        '
        'BoxVLFace
        '
        Me.BoxVLFace.Location = New System.Drawing.Point(8, 104)
        Me.BoxVLFace.Name = "BoxVLFace"
        Me.BoxVLFace.Panel.Controls.Add(Me.chkIsEnrollPalm)
        Me.BoxVLFace.Panel.Controls.Add(Me.chkIsEnrollFace)
        Me.BoxVLFace.Panel.Controls.Add(Me.Face)
        Me.BoxVLFace.Size = New System.Drawing.Size(390, 90)
        Me.BoxVLFace.TabIndex = 1
        Me.BoxVLFace.Values.Heading = "Face and palm"
        '
        'Face
        '
        Me.Face.Location = New System.Drawing.Point(8, 8)
        Me.Face.Name = "Face"
        Me.Face.Size = New System.Drawing.Size(40, 40)
        Me.Face.TabIndex = 0
        '
        'chkIsEnrollFace
        '
        Me.chkIsEnrollFace.AutoCheck = False
        Me.chkIsEnrollFace.Location = New System.Drawing.Point(60, 8)
        Me.chkIsEnrollFace.Name = "chkIsEnrollFace"
        Me.chkIsEnrollFace.Size = New System.Drawing.Size(150, 22)
        Me.chkIsEnrollFace.TabIndex = 1
        Me.chkIsEnrollFace.Text = "Face enrolled"
        '
        'chkIsEnrollPalm
        '
        Me.chkIsEnrollPalm.AutoCheck = False
        Me.chkIsEnrollPalm.Location = New System.Drawing.Point(60, 32)
        Me.chkIsEnrollPalm.Name = "chkIsEnrollPalm"
        Me.chkIsEnrollPalm.Size = New System.Drawing.Size(150, 22)
        Me.chkIsEnrollPalm.TabIndex = 2
        Me.chkIsEnrollPalm.Text = "Palm enrolled"
        '
        'BoxUserPhoto
        '
        Me.BoxUserPhoto.Location = New System.Drawing.Point(406, 8)
        Me.BoxUserPhoto.Name = "BoxUserPhoto"
        Me.BoxUserPhoto.Panel.Controls.Add(Me.PanelUserPhoto)
        Me.BoxUserPhoto.Size = New System.Drawing.Size(140, 186)
        Me.BoxUserPhoto.TabIndex = 2
        Me.BoxUserPhoto.Values.Heading = "Photo"
        '
        'PanelUserPhoto
        '
        Me.PanelUserPhoto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PanelUserPhoto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUserPhoto.Name = "PanelUserPhoto"
        Me.PanelUserPhoto.TabIndex = 0
        '
        'PageBioData
        '
        Me.PageBioData.Controls.Add(Me.GridBioData)
        Me.PageBioData.Name = "PageBioData"
        Me.PageBioData.Text = "Biometric templates"
        '
        'GridBioData
        '
        Me.GridBioData.AllowUserToAddRows = False
        Me.GridBioData.AllowUserToDeleteRows = False
        Me.GridBioData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clPin, Me.clBioNo, Me.clBioIndex, Me.clBioType, Me.clMajorVer, Me.clMinorVer})
        Me.GridBioData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridBioData.Name = "GridBioData"
        Me.GridBioData.ReadOnly = True
        Me.GridBioData.RowHeadersVisible = False
        Me.GridBioData.TabIndex = 0
        '
        'clPin
        '
        Me.clPin.DataPropertyName = "Pin"
        Me.clPin.HeaderText = "Enroll number"
        Me.clPin.Name = "clPin"
        '
        'clBioNo
        '
        Me.clBioNo.DataPropertyName = "BioNo"
        Me.clBioNo.HeaderText = "No"
        Me.clBioNo.Name = "clBioNo"
        '
        'clBioIndex
        '
        Me.clBioIndex.DataPropertyName = "BioIndex"
        Me.clBioIndex.HeaderText = "Index"
        Me.clBioIndex.Name = "clBioIndex"
        '
        'clBioType
        '
        Me.clBioType.DataPropertyName = "BioType"
        Me.clBioType.HeaderText = "Type"
        Me.clBioType.Name = "clBioType"
        '
        'clMajorVer
        '
        Me.clMajorVer.DataPropertyName = "MajorVer"
        Me.clMajorVer.HeaderText = "Major version"
        Me.clMajorVer.Name = "clMajorVer"
        '
        'clMinorVer
        '
        Me.clMinorVer.DataPropertyName = "MinorVer"
        Me.clMinorVer.HeaderText = "Minor version"
        Me.clMinorVer.Name = "clMinorVer"
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.StatusStrip1)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(800, 24)
        Me.PanelBottom.TabIndex = 2
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbTotal})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'lbTotal
        '
        Me.lbTotal.Name = "lbTotal"
        '
        'EnrollUserForm
        '
        Me.ClientSize = New System.Drawing.Size(800, 564)
        Me.Controls.Add(Me.TabUser)
        Me.Controls.Add(Me.DevTree)
        Me.Controls.Add(Me.PanelBottom)
        Me.Name = "EnrollUserForm"
        CType(Me.GridUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridBioData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DevTree As FilterTreePanel
    Friend WithEvents TabUser As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageList As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageDetail As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PanelBottom As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GridUser As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents clUserEnrollNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserEnrollName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserCardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserPW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserPrivilege As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents clCreatedTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clUserIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabInfoRegister As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageQuickView As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageBioData As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelFP As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP7 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FP0 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIsEnrollPalm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Face As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIsEnrollFace As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents GridBioData As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents clPin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clBioNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clBioIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clBioType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents clMajorVer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clMinorVer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BoxUserPhoto As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents PanelUserPhoto As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents BoxFP As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents BoxVLFace As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lbTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FindUser As FindPanel
End Class
