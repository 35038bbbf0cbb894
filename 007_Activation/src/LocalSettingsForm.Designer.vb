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
