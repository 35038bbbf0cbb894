<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocalSettingsForm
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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GrpLocaldatabase = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.rdDefaultPath = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rdOtherFolder = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonLabel7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDataDirectory = New LorbeTro.Controls.WseTextBox()
        Me.btGetPath = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.GrpColor = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.btRequestColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btOpLogColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btErrorColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btUserInfoColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btRegisteredDataColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btAttlogColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btCreateCmdColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btSendCmdColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.btResultCmdColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nmrLimitedCPU = New LorbeTro.Controls.WseNumericUpDown()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btExecute = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.PanelMain.SuspendLayout()
        Me.KryptonPanel1.SuspendLayout()
        Me.GrpLocaldatabase.SuspendLayout()
        Me.GrpColor.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GrpLocaldatabase)
        Me.PanelMain.Controls.Add(Me.GrpColor)
        Me.PanelMain.Controls.Add(Me.KryptonLabel1)
        Me.PanelMain.Controls.Add(Me.nmrLimitedCPU)
        Me.PanelMain.Controls.Add(Me.KryptonLabel2)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Name = "PanelMain"
        '
        'GrpLocaldatabase
        '
        Me.GrpLocaldatabase.Panel.Controls.Add(Me.rdDefaultPath)
        Me.GrpLocaldatabase.Panel.Controls.Add(Me.rdOtherFolder)
        Me.GrpLocaldatabase.Panel.Controls.Add(Me.KryptonLabel7)
        Me.GrpLocaldatabase.Panel.Controls.Add(Me.txtDataDirectory)
        Me.GrpLocaldatabase.Panel.Controls.Add(Me.btGetPath)
        Me.GrpLocaldatabase.Location = New System.Drawing.Point(12, 8)
        Me.GrpLocaldatabase.Name = "GrpLocaldatabase"
        Me.GrpLocaldatabase.Size = New System.Drawing.Size(460, 110)
        '
        'rdDefaultPath
        '
        Me.rdDefaultPath.Checked = True
        Me.rdDefaultPath.Location = New System.Drawing.Point(12, 4)
        Me.rdDefaultPath.Name = "rdDefaultPath"
        Me.rdDefaultPath.Size = New System.Drawing.Size(200, 20)
        Me.rdDefaultPath.Text = "Default folder"
        '
        'rdOtherFolder
        '
        Me.rdOtherFolder.Location = New System.Drawing.Point(12, 28)
        Me.rdOtherFolder.Name = "rdOtherFolder"
        Me.rdOtherFolder.Size = New System.Drawing.Size(200, 20)
        Me.rdOtherFolder.Text = "Other folder"
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(12, 56)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(80, 20)
        Me.KryptonLabel7.Text = "Folder"
        '
        'txtDataDirectory
        '
        Me.txtDataDirectory.Location = New System.Drawing.Point(98, 54)
        Me.txtDataDirectory.Name = "txtDataDirectory"
        Me.txtDataDirectory.Size = New System.Drawing.Size(300, 23)
        '
        'btGetPath
        '
        Me.btGetPath.Location = New System.Drawing.Point(404, 53)
        Me.btGetPath.Name = "btGetPath"
        Me.btGetPath.Size = New System.Drawing.Size(34, 25)
        Me.btGetPath.Text = "..."
        '
        'GrpColor
        '
        Me.GrpColor.Panel.Controls.Add(Me.btRequestColor)
        Me.GrpColor.Panel.Controls.Add(Me.btOpLogColor)
        Me.GrpColor.Panel.Controls.Add(Me.btErrorColor)
        Me.GrpColor.Panel.Controls.Add(Me.btUserInfoColor)
        Me.GrpColor.Panel.Controls.Add(Me.btRegisteredDataColor)
        Me.GrpColor.Panel.Controls.Add(Me.btAttlogColor)
        Me.GrpColor.Panel.Controls.Add(Me.btCreateCmdColor)
        Me.GrpColor.Panel.Controls.Add(Me.btSendCmdColor)
        Me.GrpColor.Panel.Controls.Add(Me.btResultCmdColor)
        Me.GrpColor.Location = New System.Drawing.Point(12, 124)
        Me.GrpColor.Name = "GrpColor"
        Me.GrpColor.Size = New System.Drawing.Size(460, 150)
        '
        'btRequestColor
        '
        Me.btRequestColor.Location = New System.Drawing.Point(12, 8)
        Me.btRequestColor.Name = "btRequestColor"
        Me.btRequestColor.Size = New System.Drawing.Size(140, 28)
        Me.btRequestColor.Text = "Request"
        '
        'btOpLogColor
        '
        Me.btOpLogColor.Location = New System.Drawing.Point(158, 8)
        Me.btOpLogColor.Name = "btOpLogColor"
        Me.btOpLogColor.Size = New System.Drawing.Size(140, 28)
        Me.btOpLogColor.Text = "Operation log"
        '
        'btErrorColor
        '
        Me.btErrorColor.Location = New System.Drawing.Point(304, 8)
        Me.btErrorColor.Name = "btErrorColor"
        Me.btErrorColor.Size = New System.Drawing.Size(140, 28)
        Me.btErrorColor.Text = "Error"
        '
        'btUserInfoColor
        '
        Me.btUserInfoColor.Location = New System.Drawing.Point(12, 44)
        Me.btUserInfoColor.Name = "btUserInfoColor"
        Me.btUserInfoColor.Size = New System.Drawing.Size(140, 28)
        Me.btUserInfoColor.Text = "User info"
        '
        'btRegisteredDataColor
        '
        Me.btRegisteredDataColor.Location = New System.Drawing.Point(158, 44)
        Me.btRegisteredDataColor.Name = "btRegisteredDataColor"
        Me.btRegisteredDataColor.Size = New System.Drawing.Size(140, 28)
        Me.btRegisteredDataColor.Text = "Registered data"
        '
        'btAttlogColor
        '
        Me.btAttlogColor.Location = New System.Drawing.Point(304, 44)
        Me.btAttlogColor.Name = "btAttlogColor"
        Me.btAttlogColor.Size = New System.Drawing.Size(140, 28)
        Me.btAttlogColor.Text = "Attendance log"
        '
        'btCreateCmdColor
        '
        Me.btCreateCmdColor.Location = New System.Drawing.Point(12, 80)
        Me.btCreateCmdColor.Name = "btCreateCmdColor"
        Me.btCreateCmdColor.Size = New System.Drawing.Size(140, 28)
        Me.btCreateCmdColor.Text = "Create command"
        '
        'btSendCmdColor
        '
        Me.btSendCmdColor.Location = New System.Drawing.Point(158, 80)
        Me.btSendCmdColor.Name = "btSendCmdColor"
        Me.btSendCmdColor.Size = New System.Drawing.Size(140, 28)
        Me.btSendCmdColor.Text = "Send command"
        '
        'btResultCmdColor
        '
        Me.btResultCmdColor.Location = New System.Drawing.Point(304, 80)
        Me.btResultCmdColor.Name = "btResultCmdColor"
        Me.btResultCmdColor.Size = New System.Drawing.Size(140, 28)
        Me.btResultCmdColor.Text = "Command result"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 286)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(160, 20)
        Me.KryptonLabel1.Text = "CPU limit"
        '
        'nmrLimitedCPU
        '
        Me.nmrLimitedCPU.Location = New System.Drawing.Point(178, 284)
        Me.nmrLimitedCPU.Name = "nmrLimitedCPU"
        Me.nmrLimitedCPU.Size = New System.Drawing.Size(80, 23)
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(264, 286)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(30, 20)
        Me.KryptonLabel2.Text = "%"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btExecute)
        Me.KryptonPanel1.Controls.Add(Me.btCancel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 44)
        '
        'btExecute
        '
        Me.btExecute.Location = New System.Drawing.Point(286, 8)
        Me.btExecute.Name = "btExecute"
        Me.btExecute.Size = New System.Drawing.Size(90, 28)
        Me.btExecute.Text = "Save"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(382, 8)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 28)
        Me.btCancel.Text = "Cancel"
        '
        'LocalSettingsForm
        '
        Me.ClientSize = New System.Drawing.Size(484, 370)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Name = "LocalSettingsForm"
        Me.GrpLocaldatabase.ResumeLayout(False)
        Me.GrpLocaldatabase.PerformLayout()
        Me.GrpColor.ResumeLayout(False)
        Me.GrpColor.PerformLayout()
        Me.PanelMain.ResumeLayout(False)
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents rdOtherFolder As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rdDefaultPath As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btExecute As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btGetPath As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtDataDirectory As LorbeTro.Controls.WseTextBox
    Friend WithEvents KryptonLabel7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GrpLocaldatabase As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GrpColor As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents btRequestColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btErrorColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btOpLogColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btResultCmdColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btAttlogColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btSendCmdColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btCreateCmdColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btRegisteredDataColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents btUserInfoColor As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents nmrLimitedCPU As LorbeTro.Controls.WseNumericUpDown
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
