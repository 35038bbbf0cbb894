<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventHomeForm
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


    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelTop = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.ListEvent = New System.Windows.Forms.ListView()
        Me.ListAttlog = New System.Windows.Forms.ListView()
        Me.CollapsibleSplitter2 = New LorbeTro.Controls.CollapsibleSplitter()
        Me.LstPhotos = New System.Windows.Forms.ListView()
        Me.CollapsibleSplitter1 = New LorbeTro.Controls.CollapsibleSplitter()
        Me.DevTree = New DeviceTreePanel()
        Me.PanelRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lbServerStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btStartService = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btStopService = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btRestartService = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.chkShowRequest = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btFindDevice = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton1 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.PanelBottom = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lbInfo = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelTop.SuspendLayout()
        Me.KryptonSplitContainer1.Panel1.SuspendLayout()
        Me.KryptonSplitContainer1.Panel2.SuspendLayout()
        Me.KryptonSplitContainer1.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.KryptonSplitContainer1)
        Me.PanelTop.Controls.Add(Me.CollapsibleSplitter2)
        Me.PanelTop.Controls.Add(Me.LstPhotos)
        Me.PanelTop.Controls.Add(Me.CollapsibleSplitter1)
        Me.PanelTop.Controls.Add(Me.DevTree)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTop.Name = "PanelTop"
        '
        'KryptonSplitContainer1
        '
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        Me.KryptonSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.ListEvent)
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.ListAttlog)
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(500, 600)
        Me.KryptonSplitContainer1.SplitterDistance = 360
        '
        'ListEvent
        '
        Me.ListEvent.Columns.Add("Time", 70)
        Me.ListEvent.Columns.Add("Event", 600)
        Me.ListEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListEvent.FullRowSelect = True
        Me.ListEvent.Name = "ListEvent"
        Me.ListEvent.View = System.Windows.Forms.View.Details
        '
        'ListAttlog
        '
        Me.ListAttlog.Columns.Add("Time", 70)
        Me.ListAttlog.Columns.Add("Attendance", 600)
        Me.ListAttlog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListAttlog.FullRowSelect = True
        Me.ListAttlog.Name = "ListAttlog"
        Me.ListAttlog.View = System.Windows.Forms.View.Details
        '
        'CollapsibleSplitter2
        '
        Me.CollapsibleSplitter2.ControlToHide = Me.LstPhotos
        Me.CollapsibleSplitter2.Dock = System.Windows.Forms.DockStyle.Right
        Me.CollapsibleSplitter2.Name = "CollapsibleSplitter2"
        '
        'LstPhotos
        '
        Me.LstPhotos.Dock = System.Windows.Forms.DockStyle.Right
        Me.LstPhotos.LargeImageList = New System.Windows.Forms.ImageList(Me.components) With {.ImageSize = New System.Drawing.Size(64, 64), .ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit}
        Me.LstPhotos.Name = "LstPhotos"
        Me.LstPhotos.Size = New System.Drawing.Size(170, 600)
        Me.LstPhotos.View = System.Windows.Forms.View.LargeIcon
        '
        'CollapsibleSplitter1
        '
        Me.CollapsibleSplitter1.ControlToHide = Me.DevTree
        Me.CollapsibleSplitter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.CollapsibleSplitter1.Name = "CollapsibleSplitter1"
        '
        'DevTree
        '
        Me.DevTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.DevTree.Name = "DevTree"
        Me.DevTree.Size = New System.Drawing.Size(210, 600)
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.lbServerStatus)
        Me.PanelRight.Controls.Add(Me.btStartService)
        Me.PanelRight.Controls.Add(Me.btStopService)
        Me.PanelRight.Controls.Add(Me.btRestartService)
        Me.PanelRight.Controls.Add(Me.chkShowRequest)
        Me.PanelRight.Controls.Add(Me.btFindDevice)
        Me.PanelRight.Controls.Add(Me.KryptonButton1)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(170, 600)
        '
        'lbServerStatus
        '
        Me.lbServerStatus.Location = New System.Drawing.Point(10, 12)
        Me.lbServerStatus.Name = "lbServerStatus"
        '
        'btStartService
        '
        Me.btStartService.Location = New System.Drawing.Point(10, 44)
        Me.btStartService.Name = "btStartService"
        Me.btStartService.Size = New System.Drawing.Size(150, 28)
        '
        'btStopService
        '
        Me.btStopService.Location = New System.Drawing.Point(10, 78)
        Me.btStopService.Name = "btStopService"
        Me.btStopService.Size = New System.Drawing.Size(150, 28)
        '
        'btRestartService
        '
        Me.btRestartService.Location = New System.Drawing.Point(10, 112)
        Me.btRestartService.Name = "btRestartService"
        Me.btRestartService.Size = New System.Drawing.Size(150, 28)
        '
        'chkShowRequest
        '
        Me.chkShowRequest.AutoSize = True
        Me.chkShowRequest.Checked = True
        Me.chkShowRequest.Location = New System.Drawing.Point(10, 156)
        Me.chkShowRequest.Name = "chkShowRequest"
        '
        'btFindDevice
        '
        Me.btFindDevice.Location = New System.Drawing.Point(10, 190)
        Me.btFindDevice.Name = "btFindDevice"
        Me.btFindDevice.Size = New System.Drawing.Size(150, 28)
        '
        'KryptonButton1
        '
        Me.KryptonButton1.Location = New System.Drawing.Point(10, 224)
        Me.KryptonButton1.Name = "KryptonButton1"
        Me.KryptonButton1.Size = New System.Drawing.Size(150, 28)
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.lbInfo)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(1000, 26)
        '
        'lbInfo
        '
        Me.lbInfo.Location = New System.Drawing.Point(6, 5)
        Me.lbInfo.Name = "lbInfo"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'EventHomeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.PanelBottom)
        Me.Name = "EventHomeForm"
        Me.PanelTop.ResumeLayout(False)
        Me.KryptonSplitContainer1.Panel1.ResumeLayout(False)
        Me.KryptonSplitContainer1.Panel2.ResumeLayout(False)
        Me.KryptonSplitContainer1.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.PanelRight.PerformLayout()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelBottom As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lbInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelTop As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents CollapsibleSplitter1 As LorbeTro.Controls.CollapsibleSplitter
    Friend WithEvents LstPhotos As ListView
    Friend WithEvents CollapsibleSplitter2 As LorbeTro.Controls.CollapsibleSplitter
    Friend WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents ListEvent As ListView
    Friend WithEvents ListAttlog As ListView
    Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lbServerStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btStopService As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btStartService As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btRestartService As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Timer1 As Timer
    Friend WithEvents DevTree As DeviceTreePanel
    Friend WithEvents chkShowRequest As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonButton1 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btFindDevice As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
