<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UserManagementForm
    Inherits LorbeTro.Controls.WseChildForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
        Me.PanelRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.btDeleteUser = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.chkDelFP = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDelFace = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDelPalm = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btDeleteEnrollment = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.chkFP0 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP1 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP2 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP3 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP4 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP5 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP6 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP7 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP8 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFP9 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btDeleteFP = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridUser = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.clIsChecked = New ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn()
        Me.clUserEnrollNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserEnrollName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserCardNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserPW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clUserPrivilege = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.clUserIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanleTop = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkIsChecked = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.FindUser = New FindPanel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lbTotal = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.GridUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.KryptonGroupBox2)
        Me.PanelRight.Controls.Add(Me.KryptonGroupBox3)
        Me.PanelRight.Controls.Add(Me.KryptonGroupBox4)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(190, 500)
        Me.PanelRight.TabIndex = 1
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(6, 6)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.btDeleteUser)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(178, 70)
        Me.KryptonGroupBox4.TabIndex = 0
        Me.KryptonGroupBox4.Values.Heading = "Users"
        '
        'btDeleteUser
        '
        Me.btDeleteUser.Location = New System.Drawing.Point(8, 8)
        Me.btDeleteUser.Name = "btDeleteUser"
        Me.btDeleteUser.Size = New System.Drawing.Size(155, 28)
        Me.btDeleteUser.TabIndex = 0
        Me.btDeleteUser.Text = "Delete users"
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(6, 82)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkDelFP)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkDelFace)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkDelPalm)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.btDeleteEnrollment)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(178, 145)
        Me.KryptonGroupBox3.TabIndex = 1
        Me.KryptonGroupBox3.Values.Heading = "Enrollments"
        '
        'chkDelFP
        '
        Me.chkDelFP.Location = New System.Drawing.Point(8, 8)
        Me.chkDelFP.Name = "chkDelFP"
        Me.chkDelFP.Size = New System.Drawing.Size(155, 22)
        Me.chkDelFP.TabIndex = 0
        Me.chkDelFP.Text = "Fingerprints"
        '
        'chkDelFace
        '
        Me.chkDelFace.Location = New System.Drawing.Point(8, 33)
        Me.chkDelFace.Name = "chkDelFace"
        Me.chkDelFace.Size = New System.Drawing.Size(155, 22)
        Me.chkDelFace.TabIndex = 1
        Me.chkDelFace.Text = "Face"
        '
        'chkDelPalm
        '
        Me.chkDelPalm.Location = New System.Drawing.Point(8, 58)
        Me.chkDelPalm.Name = "chkDelPalm"
        Me.chkDelPalm.Size = New System.Drawing.Size(155, 22)
        Me.chkDelPalm.TabIndex = 2
        Me.chkDelPalm.Text = "Palm"
        '
        'btDeleteEnrollment
        '
        Me.btDeleteEnrollment.Location = New System.Drawing.Point(8, 86)
        Me.btDeleteEnrollment.Name = "btDeleteEnrollment"
        Me.btDeleteEnrollment.Size = New System.Drawing.Size(155, 28)
        Me.btDeleteEnrollment.TabIndex = 3
        Me.btDeleteEnrollment.Text = "Delete enrollments"
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(6, 233)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        Me.KryptonGroupBox2.Panel.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkFP0, Me.chkFP1, Me.chkFP2, Me.chkFP3, Me.chkFP4, Me.chkFP5, Me.chkFP6, Me.chkFP7, Me.chkFP8, Me.chkFP9, Me.btDeleteFP})
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(178, 125)
        Me.KryptonGroupBox2.TabIndex = 2
        Me.KryptonGroupBox2.Values.Heading = "Fingerprints"
        '
        'chkFP0
        '
        Me.chkFP0.Location = New System.Drawing.Point(8, 8)
        Me.chkFP0.Name = "chkFP0"
        Me.chkFP0.Size = New System.Drawing.Size(30, 22)
        Me.chkFP0.TabIndex = 0
        Me.chkFP0.Text = "0"
        '
        'chkFP1
        '
        Me.chkFP1.Location = New System.Drawing.Point(38, 8)
        Me.chkFP1.Name = "chkFP1"
        Me.chkFP1.Size = New System.Drawing.Size(30, 22)
        Me.chkFP1.TabIndex = 1
        Me.chkFP1.Text = "1"
        '
        'chkFP2
        '
        Me.chkFP2.Location = New System.Drawing.Point(68, 8)
        Me.chkFP2.Name = "chkFP2"
        Me.chkFP2.Size = New System.Drawing.Size(30, 22)
        Me.chkFP2.TabIndex = 2
        Me.chkFP2.Text = "2"
        '
        'chkFP3
        '
        Me.chkFP3.Location = New System.Drawing.Point(98, 8)
        Me.chkFP3.Name = "chkFP3"
        Me.chkFP3.Size = New System.Drawing.Size(30, 22)
        Me.chkFP3.TabIndex = 3
        Me.chkFP3.Text = "3"
        '
        'chkFP4
        '
        Me.chkFP4.Location = New System.Drawing.Point(128, 8)
        Me.chkFP4.Name = "chkFP4"
        Me.chkFP4.Size = New System.Drawing.Size(30, 22)
        Me.chkFP4.TabIndex = 4
        Me.chkFP4.Text = "4"
        '
        'chkFP5
        '
        Me.chkFP5.Location = New System.Drawing.Point(8, 33)
        Me.chkFP5.Name = "chkFP5"
        Me.chkFP5.Size = New System.Drawing.Size(30, 22)
        Me.chkFP5.TabIndex = 5
        Me.chkFP5.Text = "5"
        '
        'chkFP6
        '
        Me.chkFP6.Location = New System.Drawing.Point(38, 33)
        Me.chkFP6.Name = "chkFP6"
        Me.chkFP6.Size = New System.Drawing.Size(30, 22)
        Me.chkFP6.TabIndex = 6
        Me.chkFP6.Text = "6"
        '
        'chkFP7
        '
        Me.chkFP7.Location = New System.Drawing.Point(68, 33)
        Me.chkFP7.Name = "chkFP7"
        Me.chkFP7.Size = New System.Drawing.Size(30, 22)
        Me.chkFP7.TabIndex = 7
        Me.chkFP7.Text = "7"
        '
        'chkFP8
        '
        Me.chkFP8.Location = New System.Drawing.Point(98, 33)
        Me.chkFP8.Name = "chkFP8"
        Me.chkFP8.Size = New System.Drawing.Size(30, 22)
        Me.chkFP8.TabIndex = 8
        Me.chkFP8.Text = "8"
        '
        'chkFP9
        '
        Me.chkFP9.Location = New System.Drawing.Point(128, 33)
        Me.chkFP9.Name = "chkFP9"
        Me.chkFP9.Size = New System.Drawing.Size(30, 22)
        Me.chkFP9.TabIndex = 9
        Me.chkFP9.Text = "9"
        '
        'btDeleteFP
        '
        Me.btDeleteFP.Location = New System.Drawing.Point(8, 62)
        Me.btDeleteFP.Name = "btDeleteFP"
        Me.btDeleteFP.Size = New System.Drawing.Size(155, 28)
        Me.btDeleteFP.TabIndex = 10
        Me.btDeleteFP.Text = "Delete fingerprints"
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GridUser)
        Me.PanelMain.Controls.Add(Me.PanleTop)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.TabIndex = 0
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
        'PanleTop
        '
        Me.PanleTop.Controls.Add(Me.FindUser)
        Me.PanleTop.Controls.Add(Me.chkIsChecked)
        Me.PanleTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanleTop.Name = "PanleTop"
        Me.PanleTop.Size = New System.Drawing.Size(610, 32)
        Me.PanleTop.TabIndex = 0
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
        'UserManagementForm
        '
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "UserManagementForm"
        CType(Me.GridUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanleTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lbTotal As ToolStripStatusLabel
    Friend WithEvents FindUser As FindPanel
    Friend WithEvents GridUser As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents clIsChecked As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn
    Friend WithEvents clUserEnrollNumber As DataGridViewTextBoxColumn
    Friend WithEvents clUserEnrollName As DataGridViewTextBoxColumn
    Friend WithEvents clUserCardNo As DataGridViewTextBoxColumn
    Friend WithEvents clUserPW As DataGridViewTextBoxColumn
    Friend WithEvents clUserPrivilege As DataGridViewComboBoxColumn
    Friend WithEvents clUserIndex As DataGridViewTextBoxColumn
    Friend WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents btDeleteUser As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents btDeleteEnrollment As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkDelPalm As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDelFP As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkDelFace As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents chkFP9 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP4 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP8 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP3 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP7 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP6 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP5 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFP0 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btDeleteFP As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents chkIsChecked As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
