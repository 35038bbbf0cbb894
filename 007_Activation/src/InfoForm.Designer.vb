<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InfoForm
    Inherits LorbeTro.Controls.WseChildForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btExit = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lstInfo = New System.Windows.Forms.ListView()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btExit)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Size = New System.Drawing.Size(420, 44)
        '
        'btExit
        '
        Me.btExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btExit.Location = New System.Drawing.Point(316, 8)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(96, 28)
        Me.btExit.Text = "Exit"
        '
        'lstInfo
        '
        Me.lstInfo.Columns.Add("", 140)
        Me.lstInfo.Columns.Add("", 260)
        Me.lstInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstInfo.FullRowSelect = True
        Me.lstInfo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstInfo.Name = "lstInfo"
        Me.lstInfo.View = System.Windows.Forms.View.Details
        '
        'InfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 200)
        Me.Controls.Add(Me.lstInfo)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Name = "InfoForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btExit As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstInfo As ListView
End Class
