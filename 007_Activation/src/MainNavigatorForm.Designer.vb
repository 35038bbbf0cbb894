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

    Friend WithEvents NavigatorMain As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents PageParameters As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageDevice As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageUser As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageMainDatabase As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageSetting As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageWindowsService As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents PageHome As ComponentFactory.Krypton.Navigator.KryptonPage

End Class
