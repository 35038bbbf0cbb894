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
