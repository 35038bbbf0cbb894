<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FilterTreePanel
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

    Friend WithEvents tvDev As LorbeTro.Controls.FilterableTreeView
End Class
