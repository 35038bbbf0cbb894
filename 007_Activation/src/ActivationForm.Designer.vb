<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivationForm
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

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btThoat As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btThucHien As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtDeviceCodeBox As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btCopy As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtDeviceActiveBox As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btPasteActivationCode As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtDeviceCodeBox = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btCopy = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtDeviceActiveBox = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox()
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btPasteActivationCode = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btThucHien = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btThoat = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.SuspendLayout()
        '
        'txtDeviceCodeBox
        '
        Me.txtDeviceCodeBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDeviceCodeBox.ReadOnly = True
        '
        'btCopy
        '
        Me.btCopy.Location = New System.Drawing.Point(6, 6)
        Me.btCopy.Size = New System.Drawing.Size(88, 28)
        Me.btCopy.Text = "Copy"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.btCopy)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.KryptonPanel2.Width = 100
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.txtDeviceCodeBox)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.KryptonPanel2)
        Me.KryptonGroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonGroupBox2.Height = 120
        Me.KryptonGroupBox2.Values.Heading = "Device code"
        '
        'txtDeviceActiveBox
        '
        Me.txtDeviceActiveBox.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'btPasteActivationCode
        '
        Me.btPasteActivationCode.Location = New System.Drawing.Point(6, 6)
        Me.btPasteActivationCode.Size = New System.Drawing.Size(88, 28)
        Me.btPasteActivationCode.Text = "Paste"
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.btPasteActivationCode)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.KryptonPanel3.Width = 100
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtDeviceActiveBox)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.KryptonPanel3)
        Me.KryptonGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonGroupBox1.Values.Heading = "Activation code"
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'btThucHien
        '
        Me.btThucHien.Location = New System.Drawing.Point(290, 8)
        Me.btThucHien.Size = New System.Drawing.Size(90, 28)
        Me.btThucHien.Text = "Activate"
        '
        'btThoat
        '
        Me.btThoat.Location = New System.Drawing.Point(386, 8)
        Me.btThoat.Size = New System.Drawing.Size(90, 28)
        Me.btThoat.Text = "Exit"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btThucHien)
        Me.KryptonPanel1.Controls.Add(Me.btThoat)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Height = 44
        '
        'ActivationForm
        '
        Me.CancelButton = Me.btThoat
        Me.ClientSize = New System.Drawing.Size(484, 300)
        Me.Controls.Add(Me.KryptonPanel4)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class
