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
