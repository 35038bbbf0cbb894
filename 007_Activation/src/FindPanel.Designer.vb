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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtFind = New LorbeTro.Controls.WseTextBox()
        Me.btOption = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.btFind = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.SuspendLayout()
        '
        'btOption
        '
        Me.btOption.Text = "..."
        '
        'btFind
        '
        Me.btFind.Text = "Find"
        '
        'txtFind
        '
        Me.txtFind.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.btOption, Me.btFind})
        Me.txtFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFind.Location = New System.Drawing.Point(0, 0)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(300, 24)
        Me.txtFind.TabIndex = 0
        '
        'FindPanel
        '
        Me.Controls.Add(Me.txtFind)
        Me.Name = "FindPanel"
        Me.Size = New System.Drawing.Size(300, 24)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents txtFind As LorbeTro.Controls.WseTextBox
    Friend WithEvents btOption As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents btFind As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
