' Panel whose tree is filled once, in the constructor, by a tri-state checked-device renderer,
' with a localized watermark on the filter box.
Partial Public Class DeviceFilterPanel

    Private ReadOnly _treeRenderer As ITriStateTreeRenderer
    Private _filteredNodes As List(Of ComponentFactory.Krypton.Toolkit.KryptonTreeNode)

    Public Sub New()
        InitializeComponent()
        FilterTextBox.WaterMarkText = Localizer.Localize(24, "Filter")
        ' The renderer is created before LoadTree, which uses it. Swapping these lines would call
        ' through an unset field.
        _treeRenderer = New CheckedDeviceTreeRenderer()
        LoadTree()
    End Sub

    Public Event NodeCheckChanged As EventHandler(Of TreeViewEventArgs)
    Public Event NodeExpanded As EventHandler(Of TreeViewEventArgs)
    Public Event NodeCollapsed As EventHandler(Of TreeViewEventArgs)
    Public Event FilterCleared As EventHandler

    Private Sub LoadTree()
        _treeRenderer.RenderTriStateTree(treeDev)
    End Sub

End Class
