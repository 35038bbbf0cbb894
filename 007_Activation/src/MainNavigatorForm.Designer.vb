<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainNavigatorForm
    Inherits LorbeTro.Controls.MainProxyView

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

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.NavigatorMain = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.PageHome = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageParameters = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageMainDatabase = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageSetting = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageDevice = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageUser = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PageWindowsService = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.NavigatorMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'NavigatorMain
        '
        Me.NavigatorMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavigatorMain.Name = "NavigatorMain"
        Me.NavigatorMain.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.PageHome, Me.PageParameters, Me.PageMainDatabase, Me.PageSetting, Me.PageDevice, Me.PageUser, Me.PageWindowsService})
        '
        'PageHome
        '
        Me.PageHome.Name = "PageHome"
        Me.PageHome.Text = "Home"
        '
        'PageParameters
        '
        Me.PageParameters.Name = "PageParameters"
        Me.PageParameters.Text = "Server parameters"
        '
        'PageMainDatabase
        '
        Me.PageMainDatabase.Name = "PageMainDatabase"
        Me.PageMainDatabase.Text = "Main database"
        '
        'PageSetting
        '
        Me.PageSetting.Name = "PageSetting"
        Me.PageSetting.Text = "Local settings"
        '
        'PageDevice
        '
        Me.PageDevice.Name = "PageDevice"
        Me.PageDevice.Text = "Device"
        '
        'PageUser
        '
        Me.PageUser.Name = "PageUser"
        Me.PageUser.Text = "User"
        '
        'PageWindowsService
        '
        Me.PageWindowsService.Name = "PageWindowsService"
        Me.PageWindowsService.Text = "Windows service"
        '
        'MainNavigatorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 680)
        Me.Controls.Add(Me.NavigatorMain)
        Me.Name = "MainNavigatorForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LorbeTro Proxy View"
        Me.NavigatorMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents NavigatorMain As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageParameters As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageDevice As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageUser As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageMainDatabase As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageSetting As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageWindowsService As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageHome As ComponentFactory.Krypton.Navigator.KryptonPage

End Class
