Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Controls

''' <summary>
''' The device trees: a root node "Devices" (Name "0") holding a node for each terminal that has a
''' file in the data folder (ServerFormDefaults.GetSerialNumbers), named by its serial number.
''' </summary>
Friend Module DeviceTreeNodes
    Friend Function Build() As KryptonTreeNode
        Dim root As New KryptonTreeNode("Devices") With {.Name = "0"}
        For Each sn In New ServerFormDefaults().GetSerialNumbers()
            root.Nodes.Add(New KryptonTreeNode(sn) With {.Name = sn})
        Next
        root.Expand()
        Return root
    End Function
End Module

''' <summary>The home page's device tree.</summary>
Friend Class DeviceTreeBinder
    Implements IFilterableTreeBinder

    Public Sub BindFilterableTree(deviceTree As FilterableTreeView) Implements IFilterableTreeBinder.BindFilterableTree
        deviceTree.TreeView.Nodes.Clear()
        deviceTree.TreeView.Nodes.Add(DeviceTreeNodes.Build())
    End Sub
End Class

''' <summary>The device tree of the device and user screens (no caller asks for the users under the terminals).</summary>
Class DeviceTreeRenderer
    Inherits DeviceTreeBinder
    Implements IFilterableTreeRenderer

    Public Sub RenderFilterableTree(deviceTree As FilterableTreeView, addEmployees As Boolean) Implements IFilterableTreeRenderer.RenderFilterableTree
        BindFilterableTree(deviceTree)
    End Sub
End Class

''' <summary>The device tree with check boxes: checking the root checks every terminal.</summary>
Class CheckedDeviceTreeRenderer
    Implements ITriStateTreeRenderer

    Public Sub RenderTriStateTree(deviceTree As TriStateTreeView) Implements ITriStateTreeRenderer.RenderTriStateTree
        deviceTree.Nodes.Clear()
        deviceTree.Nodes.Add(DeviceTreeNodes.Build())
    End Sub
End Class
