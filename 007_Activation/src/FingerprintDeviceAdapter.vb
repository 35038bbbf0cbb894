Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Controls

''' <summary>
''' Binds the terminals of the proxy's data folder (each a folder holding its file SN&lt;serial&gt;.db)
''' to a device tree: a node a terminal, Name its serial number, under the node Devices (Name "0").
''' </summary>
Friend Class FingerprintDeviceAdapter
    Implements IFilterableTreeBinder

    ''' <summary>The serial numbers of the terminals that have a data folder.</summary>
    Friend Shared Function SerialNumbers() As List(Of String)
        If Not IO.Directory.Exists(AppState.DataDirectory) Then Return New List(Of String)
        Return IO.Directory.GetDirectories(AppState.DataDirectory).Select(AddressOf IO.Path.GetFileName).
            Where(Function(sn) IO.File.Exists(IO.Path.Combine(AppState.DataDirectory, sn, $"SN{sn}.db"))).OrderBy(Function(sn) sn).ToList()
    End Function

    Public Sub BindFilterableTree(deviceTree As FilterableTreeView) Implements IFilterableTreeBinder.BindFilterableTree
        Dim root As New KryptonTreeNode("Devices") With {.Name = "0"}
        For Each sn In SerialNumbers()
            root.Nodes.Add(New KryptonTreeNode(sn) With {.Name = sn})
        Next
        deviceTree.TreeView.BeginUpdate()
        deviceTree.TreeView.Nodes.Clear()
        deviceTree.TreeView.Nodes.Add(root)
        root.Expand()
        deviceTree.TreeView.EndUpdate()
    End Sub
End Class
