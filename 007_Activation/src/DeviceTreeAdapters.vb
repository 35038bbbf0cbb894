Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Controls

''' <summary>
''' The device trees: a root node named "0" holding a node for each terminal that has a file in the
''' data folder, named by its serial number.
''' </summary>
Friend Module DeviceTreeNodes
    Friend Function Build(Optional addEmployees As Boolean = False) As KryptonTreeNode
        Dim devices As New ServerFormDefaults()
        Dim root As New KryptonTreeNode("Devices") With {.Name = "0"}
        For Each sn In devices.GetSerialNumbers()
            Dim node As New KryptonTreeNode(sn) With {.Name = sn}
            If addEmployees Then
                For Each user In devices.GetUsers(sn)
                    node.Nodes.Add(New KryptonTreeNode($"{user.Pin} {user.Name}") With {.Name = user.Pin})
                Next
            End If
            root.Nodes.Add(node)
        Next
        root.Expand()
        Return root
    End Function
End Module

''' <summary>The device tree of the device and user screens; addEmployees adds each terminal's users under it.</summary>
Class CardDeviceAdapter
    Implements IFilterableTreeRenderer

    Public Sub RenderFilterableTree(deviceTree As FilterableTreeView, addEmployees As Boolean) Implements IFilterableTreeRenderer.RenderFilterableTree
        deviceTree.TreeView.Nodes.Clear()
        deviceTree.TreeView.Nodes.Add(DeviceTreeNodes.Build(addEmployees))
    End Sub
End Class

''' <summary>The device tree with check boxes: checking the root checks every terminal.</summary>
Class PalmDeviceAdapter
    Implements ITriStateTreeRenderer

    Public Sub RenderTriStateTree(deviceTree As TriStateTreeView) Implements ITriStateTreeRenderer.RenderTriStateTree
        deviceTree.Nodes.Clear()
        deviceTree.Nodes.Add(DeviceTreeNodes.Build())
    End Sub
End Class
