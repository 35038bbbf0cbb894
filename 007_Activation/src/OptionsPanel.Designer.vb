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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btApply = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkIsUserNameFind = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkIsCardNoFind = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkIsUserEnrollFind = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonPanel1.SuspendLayout()
        Me.KryptonPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btApply)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 84)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Size = New System.Drawing.Size(220, 32)
        Me.KryptonPanel1.TabIndex = 1
        '
        'btApply
        '
        Me.btApply.Location = New System.Drawing.Point(135, 4)
        Me.btApply.Name = "btApply"
        Me.btApply.Size = New System.Drawing.Size(80, 25)
        Me.btApply.TabIndex = 0
        Me.btApply.Text = "Apply"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.chkIsUserEnrollFind)
        Me.KryptonPanel2.Controls.Add(Me.chkIsCardNoFind)
        Me.KryptonPanel2.Controls.Add(Me.chkIsUserNameFind)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.Size = New System.Drawing.Size(220, 84)
        Me.KryptonPanel2.TabIndex = 0
        '
        'chkIsUserNameFind
        '
        Me.chkIsUserNameFind.AutoSize = True
        Me.chkIsUserNameFind.Location = New System.Drawing.Point(8, 6)
        Me.chkIsUserNameFind.Name = "chkIsUserNameFind"
        Me.chkIsUserNameFind.Size = New System.Drawing.Size(165, 22)
        Me.chkIsUserNameFind.TabIndex = 0
        Me.chkIsUserNameFind.Text = "Find by user name"
        '
        'chkIsCardNoFind
        '
        Me.chkIsCardNoFind.AutoSize = True
        Me.chkIsCardNoFind.Location = New System.Drawing.Point(8, 31)
        Me.chkIsCardNoFind.Name = "chkIsCardNoFind"
        Me.chkIsCardNoFind.Size = New System.Drawing.Size(165, 22)
        Me.chkIsCardNoFind.TabIndex = 1
        Me.chkIsCardNoFind.Text = "Find by card number"
        '
        'chkIsUserEnrollFind
        '
        Me.chkIsUserEnrollFind.AutoSize = True
        Me.chkIsUserEnrollFind.Location = New System.Drawing.Point(8, 56)
        Me.chkIsUserEnrollFind.Name = "chkIsUserEnrollFind"
        Me.chkIsUserEnrollFind.Size = New System.Drawing.Size(165, 22)
        Me.chkIsUserEnrollFind.TabIndex = 2
        Me.chkIsUserEnrollFind.Text = "Find by enroll number"
        '
        'OptionsPanel
        '
        Me.Controls.Add(Me.KryptonPanel2)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Name = "OptionsPanel"
        Me.Size = New System.Drawing.Size(220, 116)
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btApply As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIsUserNameFind As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkIsCardNoFind As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkIsUserEnrollFind As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
