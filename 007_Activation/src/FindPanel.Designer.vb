<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FindPanel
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

    Friend WithEvents txtFind As LorbeTro.Controls.WseTextBox
    Friend WithEvents btOption As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents btFind As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
