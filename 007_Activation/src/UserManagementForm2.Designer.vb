<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserManagementForm2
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
        Me.PanelLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DevTree = New FilterTreePanel()
        Me.PanelRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkFP = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFace = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPalm = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBioPhoto = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btUpdateUserInfo = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btExit = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridUser = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.clIsChecked = New ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn()
        Me.clUserEnrollNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserEnrollName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserCardNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserPW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserPrivilege = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.clUserIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelTop = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FindUser = New FindPanel()
        Me.chkIsChecked = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lbTotal = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.GridUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.DevTree)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(220, 500)
        Me.PanelLeft.TabIndex = 0
        '
        'DevTree
        '
        Me.DevTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DevTree.Name = "DevTree"
        Me.DevTree.TabIndex = 0
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.btExit)
        Me.PanelRight.Controls.Add(Me.btUpdateUserInfo)
        Me.PanelRight.Controls.Add(Me.chkBioPhoto)
        Me.PanelRight.Controls.Add(Me.chkPalm)
        Me.PanelRight.Controls.Add(Me.chkFace)
        Me.PanelRight.Controls.Add(Me.chkFP)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(170, 500)
        Me.PanelRight.TabIndex = 2
        '
        'chkFP
        '
        Me.chkFP.Location = New System.Drawing.Point(8, 8)
        Me.chkFP.Name = "chkFP"
        Me.chkFP.Size = New System.Drawing.Size(150, 22)
        Me.chkFP.TabIndex = 0
        Me.chkFP.Text = "Fingerprints"
        '
        'chkFace
        '
        Me.chkFace.Location = New System.Drawing.Point(8, 33)
        Me.chkFace.Name = "chkFace"
        Me.chkFace.Size = New System.Drawing.Size(150, 22)
        Me.chkFace.TabIndex = 1
        Me.chkFace.Text = "Face"
        '
        'chkPalm
        '
        Me.chkPalm.Location = New System.Drawing.Point(8, 58)
        Me.chkPalm.Name = "chkPalm"
        Me.chkPalm.Size = New System.Drawing.Size(150, 22)
        Me.chkPalm.TabIndex = 2
        Me.chkPalm.Text = "Palm"
        '
        'chkBioPhoto
        '
        Me.chkBioPhoto.Location = New System.Drawing.Point(8, 83)
        Me.chkBioPhoto.Name = "chkBioPhoto"
        Me.chkBioPhoto.Size = New System.Drawing.Size(150, 22)
        Me.chkBioPhoto.TabIndex = 3
        Me.chkBioPhoto.Text = "Biometric photo"
        '
        'btUpdateUserInfo
        '
        Me.btUpdateUserInfo.Location = New System.Drawing.Point(8, 120)
        Me.btUpdateUserInfo.Name = "btUpdateUserInfo"
        Me.btUpdateUserInfo.Size = New System.Drawing.Size(150, 28)
        Me.btUpdateUserInfo.TabIndex = 4
        Me.btUpdateUserInfo.Text = "Send users"
        '
        'btExit
        '
        Me.btExit.Location = New System.Drawing.Point(8, 154)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(150, 28)
        Me.btExit.TabIndex = 5
        Me.btExit.Text = "Exit"
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GridUser)
        Me.PanelMain.Controls.Add(Me.PanelTop)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.TabIndex = 1
        '
        'GridUser
        '
        Me.GridUser.AllowUserToAddRows = False
        Me.GridUser.AllowUserToDeleteRows = False
        Me.GridUser.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clIsChecked, Me.clUserEnrollNumber, Me.clUserEnrollName, Me.clUserCardNo, Me.clUserPW, Me.clUserPrivilege, Me.clUserIndex})
        Me.GridUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridUser.Name = "GridUser"
        Me.GridUser.RowHeadersVisible = False
        Me.GridUser.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridUser.TabIndex = 1
        '
        'clIsChecked
        '
        Me.clIsChecked.DataPropertyName = "IsChecked"
        Me.clIsChecked.HeaderText = ""
        Me.clIsChecked.Name = "clIsChecked"
        Me.clIsChecked.Width = 30
        '
        'clUserEnrollNumber
        '
        Me.clUserEnrollNumber.DataPropertyName = "Pin"
        Me.clUserEnrollNumber.HeaderText = "Enroll number"
        Me.clUserEnrollNumber.Name = "clUserEnrollNumber"
        Me.clUserEnrollNumber.ReadOnly = True
        '
        'clUserEnrollName
        '
        Me.clUserEnrollName.DataPropertyName = "Name"
        Me.clUserEnrollName.HeaderText = "Name"
        Me.clUserEnrollName.Name = "clUserEnrollName"
        Me.clUserEnrollName.ReadOnly = True
        '
        'clUserCardNo
        '
        Me.clUserCardNo.DataPropertyName = "Card"
        Me.clUserCardNo.HeaderText = "Card number"
        Me.clUserCardNo.Name = "clUserCardNo"
        Me.clUserCardNo.ReadOnly = True
        '
        'clUserPW
        '
        Me.clUserPW.DataPropertyName = "Passwd"
        Me.clUserPW.HeaderText = "Password"
        Me.clUserPW.Name = "clUserPW"
        Me.clUserPW.ReadOnly = True
        '
        'clUserPrivilege
        '
        Me.clUserPrivilege.DataPropertyName = "Pri"
        Me.clUserPrivilege.HeaderText = "Privilege"
        Me.clUserPrivilege.Name = "clUserPrivilege"
        Me.clUserPrivilege.ReadOnly = True
        '
        'clUserIndex
        '
        Me.clUserIndex.DataPropertyName = "UID"
        Me.clUserIndex.HeaderText = "Index"
        Me.clUserIndex.Name = "clUserIndex"
        Me.clUserIndex.ReadOnly = True
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.FindUser)
        Me.PanelTop.Controls.Add(Me.chkIsChecked)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(410, 32)
        Me.PanelTop.TabIndex = 0
        '
        'chkIsChecked
        '
        Me.chkIsChecked.Location = New System.Drawing.Point(6, 6)
        Me.chkIsChecked.Name = "chkIsChecked"
        Me.chkIsChecked.Size = New System.Drawing.Size(60, 22)
        Me.chkIsChecked.TabIndex = 0
        Me.chkIsChecked.Text = "All"
        '
        'FindUser
        '
        Me.FindUser.Location = New System.Drawing.Point(70, 4)
        Me.FindUser.Name = "FindUser"
        Me.FindUser.Size = New System.Drawing.Size(300, 24)
        Me.FindUser.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbTotal})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'lbTotal
        '
        Me.lbTotal.Name = "lbTotal"
        '
        'UserManagementForm2
        '
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "UserManagementForm2"
        CType(Me.GridUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FindUser As FindPanel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lbTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GridUser As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents DevTree As FilterTreePanel
    Friend WithEvents clIsChecked As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn
    Friend WithEvents clUserEnrollNumber As DataGridViewTextBoxColumn
    Friend WithEvents clUserEnrollName As DataGridViewTextBoxColumn
    Friend WithEvents clUserCardNo As DataGridViewTextBoxColumn
    Friend WithEvents clUserPW As DataGridViewTextBoxColumn
    Friend WithEvents clUserPrivilege As DataGridViewComboBoxColumn
    Friend WithEvents clUserIndex As DataGridViewTextBoxColumn
    Friend WithEvents chkIsChecked As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFace As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPalm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btUpdateUserInfo As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkBioPhoto As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btExit As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
