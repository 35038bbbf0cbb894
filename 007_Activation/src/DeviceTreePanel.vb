Public Class DeviceTreePanel

    Private ReadOnly _treeBinder As IFilterableTreeBinder

    ''' <summary>
    ''' InitializeComponent must come first, since tvDev is Nothing until it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        tvDev.WaterMarkText = Localizer.GetText(24, "Filter")
        _treeBinder = New FingerprintDeviceAdapter()
        ' The handler is attached here, after tvDev exists.
        AddHandler tvDev.RefreshAction, AddressOf tvDev_RefreshAction
    End Sub

    Public Event NodeSelected As EventHandler(Of TreeViewEventArgs)
    Public Event RefreshRequested As EventHandler(Of EventArgs)
    Public Event NodeHovered As EventHandler(Of TreeNodeMouseHoverEventArgs)
    Public Event NodeClicked As EventHandler(Of TreeNodeMouseClickEventArgs)

    ''' <summary>
    ''' Reads and writes the inner tree's selection directly, so setting it selects that node in
    ''' tvDev.
    ''' </summary>
    Public Property SelectedTreeNode As ComponentFactory.Krypton.Toolkit.KryptonTreeNode
        Get
            Return tvDev.SelectedNode
        End Get
        Set(value As ComponentFactory.Krypton.Toolkit.KryptonTreeNode)
            tvDev.SelectedNode = value
        End Set
    End Property
End Class
