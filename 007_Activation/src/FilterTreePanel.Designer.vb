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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tvDev = New LorbeTro.Controls.FilterableTreeView()
        Me.SuspendLayout()
        '
        'tvDev
        '
        Me.tvDev.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'FilterTreePanel
        '
        Me.Controls.Add(Me.tvDev)
        Me.Size = New System.Drawing.Size(230, 400)
        Me.ResumeLayout(False)
    End Sub
End Class
