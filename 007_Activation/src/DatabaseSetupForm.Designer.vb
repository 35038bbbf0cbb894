<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseSetupForm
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
        Me.groupDatabaseType = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.rdAccess = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rdWindowSQL = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rdSQLServer = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.groupAccess = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.KryptonLabel7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAccessDatabasePath = New LorbeTro.Controls.WseTextBox()
        Me.btGetPath = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.groupWindowSQL = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbSQLLocalServer = New LorbeTro.Controls.WseComboBox()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSQLLocalDataName = New LorbeTro.Controls.WseTextBox()
        Me.groupSQLServer = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSQLServer = New LorbeTro.Controls.WseTextBox()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSQLUserID = New LorbeTro.Controls.WseTextBox()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSQLPassword = New LorbeTro.Controls.WseTextBox()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSQLDataName = New LorbeTro.Controls.WseTextBox()
        Me.btExecute = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel1.SuspendLayout()
        Me.groupDatabaseType.SuspendLayout()
        Me.groupAccess.SuspendLayout()
        Me.groupWindowSQL.SuspendLayout()
        Me.groupSQLServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.groupDatabaseType)
        Me.KryptonPanel1.Controls.Add(Me.groupAccess)
        Me.KryptonPanel1.Controls.Add(Me.groupWindowSQL)
        Me.KryptonPanel1.Controls.Add(Me.groupSQLServer)
        Me.KryptonPanel1.Controls.Add(Me.btExecute)
        Me.KryptonPanel1.Controls.Add(Me.btCancel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Name = "KryptonPanel1"
        '
        'groupDatabaseType
        '
        Me.groupDatabaseType.Panel.Controls.Add(Me.rdAccess)
        Me.groupDatabaseType.Panel.Controls.Add(Me.rdWindowSQL)
        Me.groupDatabaseType.Panel.Controls.Add(Me.rdSQLServer)
        Me.groupDatabaseType.Location = New System.Drawing.Point(12, 8)
        Me.groupDatabaseType.Name = "groupDatabaseType"
        Me.groupDatabaseType.Size = New System.Drawing.Size(460, 84)
        '
        'rdAccess
        '
        Me.rdAccess.Checked = True
        Me.rdAccess.Location = New System.Drawing.Point(12, 4)
        Me.rdAccess.Name = "rdAccess"
        Me.rdAccess.Size = New System.Drawing.Size(420, 20)
        Me.rdAccess.Text = "Microsoft Access"
        '
        'rdWindowSQL
        '
        Me.rdWindowSQL.Location = New System.Drawing.Point(12, 26)
        Me.rdWindowSQL.Name = "rdWindowSQL"
        Me.rdWindowSQL.Size = New System.Drawing.Size(420, 20)
        Me.rdWindowSQL.Text = "Local SQL Server, Windows login"
        '
        'rdSQLServer
        '
        Me.rdSQLServer.Location = New System.Drawing.Point(12, 48)
        Me.rdSQLServer.Name = "rdSQLServer"
        Me.rdSQLServer.Size = New System.Drawing.Size(420, 20)
        Me.rdSQLServer.Text = "SQL Server, SQL login"
        '
        'groupAccess
        '
        Me.groupAccess.Panel.Controls.Add(Me.KryptonLabel7)
        Me.groupAccess.Panel.Controls.Add(Me.txtAccessDatabasePath)
        Me.groupAccess.Panel.Controls.Add(Me.btGetPath)
        Me.groupAccess.Location = New System.Drawing.Point(12, 98)
        Me.groupAccess.Name = "groupAccess"
        Me.groupAccess.Size = New System.Drawing.Size(460, 70)
        Me.groupAccess.Values.Heading = "Microsoft Access"
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(12, 10)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(100, 20)
        Me.KryptonLabel7.Text = "Database file"
        '
        'txtAccessDatabasePath
        '
        Me.txtAccessDatabasePath.Location = New System.Drawing.Point(118, 8)
        Me.txtAccessDatabasePath.Name = "txtAccessDatabasePath"
        Me.txtAccessDatabasePath.Size = New System.Drawing.Size(280, 23)
        '
        'btGetPath
        '
        Me.btGetPath.Location = New System.Drawing.Point(404, 7)
        Me.btGetPath.Name = "btGetPath"
        Me.btGetPath.Size = New System.Drawing.Size(34, 25)
        Me.btGetPath.Text = "..."
        '
        'groupWindowSQL
        '
        Me.groupWindowSQL.Panel.Controls.Add(Me.KryptonLabel5)
        Me.groupWindowSQL.Panel.Controls.Add(Me.cbSQLLocalServer)
        Me.groupWindowSQL.Panel.Controls.Add(Me.KryptonLabel6)
        Me.groupWindowSQL.Panel.Controls.Add(Me.txtSQLLocalDataName)
        Me.groupWindowSQL.Location = New System.Drawing.Point(12, 174)
        Me.groupWindowSQL.Name = "groupWindowSQL"
        Me.groupWindowSQL.Size = New System.Drawing.Size(460, 100)
        Me.groupWindowSQL.Values.Heading = "Local SQL Server"
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(12, 10)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(100, 20)
        Me.KryptonLabel5.Text = "Server"
        '
        'cbSQLLocalServer
        '
        Me.cbSQLLocalServer.Location = New System.Drawing.Point(118, 8)
        Me.cbSQLLocalServer.Name = "cbSQLLocalServer"
        Me.cbSQLLocalServer.Size = New System.Drawing.Size(280, 23)
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(12, 42)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(100, 20)
        Me.KryptonLabel6.Text = "Database"
        '
        'txtSQLLocalDataName
        '
        Me.txtSQLLocalDataName.Location = New System.Drawing.Point(118, 40)
        Me.txtSQLLocalDataName.Name = "txtSQLLocalDataName"
        Me.txtSQLLocalDataName.Size = New System.Drawing.Size(280, 23)
        '
        'groupSQLServer
        '
        Me.groupSQLServer.Panel.Controls.Add(Me.KryptonLabel1)
        Me.groupSQLServer.Panel.Controls.Add(Me.txtSQLServer)
        Me.groupSQLServer.Panel.Controls.Add(Me.KryptonLabel2)
        Me.groupSQLServer.Panel.Controls.Add(Me.txtSQLUserID)
        Me.groupSQLServer.Panel.Controls.Add(Me.KryptonLabel3)
        Me.groupSQLServer.Panel.Controls.Add(Me.txtSQLPassword)
        Me.groupSQLServer.Panel.Controls.Add(Me.KryptonLabel4)
        Me.groupSQLServer.Panel.Controls.Add(Me.txtSQLDataName)
        Me.groupSQLServer.Location = New System.Drawing.Point(12, 280)
        Me.groupSQLServer.Name = "groupSQLServer"
        Me.groupSQLServer.Size = New System.Drawing.Size(460, 160)
        Me.groupSQLServer.Values.Heading = "SQL Server"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 10)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(100, 20)
        Me.KryptonLabel1.Text = "Server"
        '
        'txtSQLServer
        '
        Me.txtSQLServer.Location = New System.Drawing.Point(118, 8)
        Me.txtSQLServer.Name = "txtSQLServer"
        Me.txtSQLServer.Size = New System.Drawing.Size(280, 23)
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(12, 42)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(100, 20)
        Me.KryptonLabel2.Text = "User"
        '
        'txtSQLUserID
        '
        Me.txtSQLUserID.Location = New System.Drawing.Point(118, 40)
        Me.txtSQLUserID.Name = "txtSQLUserID"
        Me.txtSQLUserID.Size = New System.Drawing.Size(280, 23)
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(12, 74)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(100, 20)
        Me.KryptonLabel3.Text = "Password"
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Location = New System.Drawing.Point(118, 72)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.Size = New System.Drawing.Size(280, 23)
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(12, 106)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(100, 20)
        Me.KryptonLabel4.Text = "Database"
        '
        'txtSQLDataName
        '
        Me.txtSQLDataName.Location = New System.Drawing.Point(118, 104)
        Me.txtSQLDataName.Name = "txtSQLDataName"
        Me.txtSQLDataName.Size = New System.Drawing.Size(280, 23)
        '
        'btExecute
        '
        Me.btExecute.Location = New System.Drawing.Point(286, 450)
        Me.btExecute.Name = "btExecute"
        Me.btExecute.Size = New System.Drawing.Size(90, 28)
        Me.btExecute.Text = "Save"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(382, 450)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 28)
        Me.btCancel.Text = "Cancel"
        '
        'DatabaseSetupForm
        '
        Me.ClientSize = New System.Drawing.Size(484, 490)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Name = "DatabaseSetupForm"
        Me.groupDatabaseType.ResumeLayout(False)
        Me.groupDatabaseType.PerformLayout()
        Me.groupAccess.ResumeLayout(False)
        Me.groupAccess.PerformLayout()
        Me.groupWindowSQL.ResumeLayout(False)
        Me.groupWindowSQL.PerformLayout()
        Me.groupSQLServer.ResumeLayout(False)
        Me.groupSQLServer.PerformLayout()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents groupDatabaseType As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents rdSQLServer As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rdWindowSQL As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rdAccess As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents groupWindowSQL As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtSQLLocalDataName As LorbeTro.Controls.WseTextBox
    Friend WithEvents cbSQLLocalServer As LorbeTro.Controls.WseComboBox
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents groupAccess As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents btGetPath As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtAccessDatabasePath As LorbeTro.Controls.WseTextBox
    Friend WithEvents KryptonLabel7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents groupSQLServer As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtSQLDataName As LorbeTro.Controls.WseTextBox
    Friend WithEvents txtSQLPassword As LorbeTro.Controls.WseTextBox
    Friend WithEvents txtSQLUserID As LorbeTro.Controls.WseTextBox
    Friend WithEvents txtSQLServer As LorbeTro.Controls.WseTextBox
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btExecute As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
