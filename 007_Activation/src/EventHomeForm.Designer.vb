<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventHomeForm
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


    Friend WithEvents PanelBottom As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lbInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents CollapsibleSplitter1 As LorbeTro.Controls.CollapsibleSplitter
    Friend WithEvents LstPhotos As ListView
    Friend WithEvents CollapsibleSplitter2 As LorbeTro.Controls.CollapsibleSplitter
    Friend WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents ListEvent As ListView
    Friend WithEvents ListAttlog As ListView
    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lbServerStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btStopService As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btStartService As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btRestartService As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Timer1 As Timer
    Friend WithEvents DevTree As DeviceTreePanel
    Friend WithEvents chkShowRequest As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonButton1 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btFindDevice As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
