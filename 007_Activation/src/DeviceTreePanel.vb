''' <summary>
''' Wraps a filterable device tree. Binding happens on the Load event and again on every
''' RefreshAction from the inner control. Selection, hover and click events from the inner control
''' are passed on as the panel's own events, with the panel as sender.
''' </summary>
Public Class DeviceTreePanel

    Private ReadOnly _treeBinder As IFilterableTreeBinder

    Public Sub New()
        InitializeComponent()
        tvDev.WaterMarkText = Localizer.Localize(24, "Filter")
        _treeBinder = New DeviceTreeBinder()
        AddHandler tvDev.RefreshAction, AddressOf tvDev_RefreshAction
        ' These lambdas pass Me as sender, so handlers see this panel rather than the inner tree
        ' control.
        AddHandler tvDev.AfterSelect, Sub(sender, e) RaiseEvent NodeSelected(Me, e)
        AddHandler tvDev.TreeView.NodeMouseHover, Sub(sender, e) RaiseEvent NodeHovered(Me, e)
        AddHandler tvDev.TreeView.NodeMouseClick, Sub(sender, e) RaiseEvent NodeClicked(Me, e)
        ' Running the same handler on Load fills the tree when the panel is first shown.
        AddHandler Me.Load, AddressOf tvDev_RefreshAction
    End Sub

    ''' <summary>Lists the terminals again.</summary>
    Private Sub tvDev_RefreshAction(sender As Object, e As EventArgs)
        _treeBinder.BindFilterableTree(tvDev)
        ' RefreshRequested is raised only after rebinding finishes, so listeners see the refreshed
        ' nodes.
        RaiseEvent RefreshRequested(Me, EventArgs.Empty)
    End Sub

    Public Event NodeSelected As EventHandler(Of TreeViewEventArgs)
    Public Event RefreshRequested As EventHandler(Of EventArgs)
    Public Event NodeHovered As EventHandler(Of TreeNodeMouseHoverEventArgs)
    Public Event NodeClicked As EventHandler(Of TreeNodeMouseClickEventArgs)

    Public Property SelectedTreeNode As ComponentFactory.Krypton.Toolkit.KryptonTreeNode
        Get
            ' Reads and writes go straight through to the inner tree, so nothing is cached here.
            Return tvDev.SelectedNode
        End Get
        Set(value As ComponentFactory.Krypton.Toolkit.KryptonTreeNode)
            tvDev.SelectedNode = value
        End Set
    End Property
End Class
