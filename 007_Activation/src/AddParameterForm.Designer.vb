<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddParameterForm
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

    Friend WithEvents txtParam As LorbeTro.Controls.WseTextBox
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btExecute As ComponentFactory.Krypton.Toolkit.KryptonButton

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtParam = New LorbeTro.Controls.WseTextBox()
        Me.btExecute = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(12, 17)
        Me.KryptonLabel2.Values.Text = "Name=Value:"
        '
        'txtParam
        '
        Me.txtParam.Location = New System.Drawing.Point(130, 14)
        Me.txtParam.Size = New System.Drawing.Size(230, 23)
        '
        'btExecute
        '
        Me.btExecute.Location = New System.Drawing.Point(174, 54)
        Me.btExecute.Size = New System.Drawing.Size(90, 28)
        Me.btExecute.Text = "Execute"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(270, 54)
        Me.btCancel.Size = New System.Drawing.Size(90, 28)
        Me.btCancel.Text = "Cancel"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel2)
        Me.KryptonPanel1.Controls.Add(Me.txtParam)
        Me.KryptonPanel1.Controls.Add(Me.btExecute)
        Me.KryptonPanel1.Controls.Add(Me.btCancel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'AddParameterForm
        '
        Me.AcceptButton = Me.btExecute
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(380, 96)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
End Class
