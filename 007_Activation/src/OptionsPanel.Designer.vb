<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class OptionsPanel
    Inherits UserControl

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btApply As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIsUserNameFind As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkIsCardNoFind As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkIsUserEnrollFind As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
