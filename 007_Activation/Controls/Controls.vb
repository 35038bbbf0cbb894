Namespace LorbeTro.Controls

    ''' <summary>The manager's main window: it takes the program's icon and owns the navigator.</summary>
    Public Class MainProxyView : Inherits Form
    End Class

    ''' <summary>A page form: shown on its own, or inside a navigator page through ShowIn.</summary>
    Public Class WseChildForm : Inherits Form
        ''' <summary>Shows the form without border, filling container, in place of what it held.</summary>
        Public Sub ShowIn(container As Control)
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
            Dock = DockStyle.Fill
            container.Controls.Clear()
            container.Controls.Add(Me)
            Show()
        End Sub

        ''' <summary>
        ''' Inside a page the form stays when it is closed (its Cancel): the edits are dropped and
        ''' it shows again what Load shows.
        ''' </summary>
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If TopLevel Then Return
            e.Cancel = True
            OnLoad(EventArgs.Empty)
        End Sub
    End Class

    Public Class WseTextBox : Inherits TextBox
        Public Sub New()
            ButtonSpecs = New ButtonSpecs(Me)
        End Sub

        Public ReadOnly Property ButtonSpecs As ButtonSpecs
    End Class

    ''' <summary>A text box that shows WaterMarkText in grey while it is empty and not focused.</summary>
    Public Class WaterMarkTextBox : Inherits WseTextBox
        Private ReadOnly _mark As New Label With {.ForeColor = Color.Gray, .Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(_mark)
            AddHandler _mark.Click, Sub() Focus()
        End Sub

        Public Property WaterMarkText As String
            Get
                Return _mark.Text
            End Get
            Set(value As String)
                _mark.Text = value
            End Set
        End Property

        Private Sub ShowMark() Handles Me.TextChanged, Me.GotFocus, Me.LostFocus
            _mark.Visible = TextLength = 0 AndAlso Not Focused
        End Sub
    End Class

    Public Class WseComboBox : Inherits ComboBox
    End Class

    Public Class WseNumericUpDown : Inherits NumericUpDown
    End Class

    Public Class WseDateTimePicker : Inherits DateTimePicker
    End Class

    ''' <summary>
    ''' A tree under a filter box: typing shows only the nodes whose text holds the filter (with
    ''' their parents); the box's refresh button raises RefreshAction. Nodes go in TreeView.Nodes
    ''' as KryptonTreeNodes.
    ''' </summary>
    Public Class FilterableTreeView : Inherits UserControl
        Private ReadOnly _filter As New WaterMarkTextBox With {.Dock = DockStyle.Top}
        Private _allNodes As List(Of TreeNode)

        Public Event RefreshAction As EventHandler
        Public Event AfterSelect As TreeViewEventHandler

        Public Sub New()
            TreeView = New KryptonTreeView With {.Dock = DockStyle.Fill, .HideSelection = False}
            Controls.Add(TreeView)
            Controls.Add(_filter)
            Dim refresh As New ButtonSpecAny With {.Text = "R"}
            _filter.ButtonSpecs.Add(refresh)
            AddHandler refresh.Click, Sub() RaiseEvent RefreshAction(Me, EventArgs.Empty)
            AddHandler _filter.TextChanged, Sub() ApplyFilter(_filter.Text.Trim())
            AddHandler TreeView.AfterSelect, Sub(sender, e) RaiseEvent AfterSelect(Me, e)
        End Sub

        Public ReadOnly Property TreeView As KryptonTreeView

        Public Property WaterMarkText As String
            Get
                Return _filter.WaterMarkText
            End Get
            Set(value As String)
                _filter.WaterMarkText = value
            End Set
        End Property

        Public Property SelectedNode As KryptonTreeNode
            Get
                Return TryCast(TreeView.SelectedNode, KryptonTreeNode)
            End Get
            Set(value As KryptonTreeNode)
                TreeView.SelectedNode = value
            End Set
        End Property

        ''' <summary>The number of nodes shown, at every level.</summary>
        Public ReadOnly Property CountNode As Integer
            Get
                Return TreeView.GetNodeCount(True)
            End Get
        End Property

        Private Sub ApplyFilter(text As String)
            If _allNodes Is Nothing Then _allNodes = TreeView.Nodes.Cast(Of TreeNode)().ToList()
            TreeView.BeginUpdate()
            TreeView.Nodes.Clear()
            For Each node In _allNodes
                Dim shown = If(text = "", node, Filtered(node, text))
                If shown IsNot Nothing Then TreeView.Nodes.Add(shown)
            Next
            If text = "" Then _allNodes = Nothing Else TreeView.ExpandAll()
            TreeView.EndUpdate()
        End Sub

        Private Shared Function Filtered(node As TreeNode, text As String) As TreeNode
            If node.Text.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0 Then Return DirectCast(node.Clone(), TreeNode)
            Dim copy As New KryptonTreeNode(node.Text) With {.Name = node.Name, .Tag = node.Tag,
                .ImageKey = node.ImageKey, .SelectedImageKey = node.SelectedImageKey}
            For Each child As TreeNode In node.Nodes
                Dim shown = Filtered(child, text)
                If shown IsNot Nothing Then copy.Nodes.Add(shown)
            Next
            Return If(copy.Nodes.Count > 0, copy, Nothing)
        End Function
    End Class

    ''' <summary>A tree with check boxes where checking a node checks its subtree, and a parent is
    ''' checked exactly when all its children are.</summary>
    Public Class TriStateTreeView : Inherits KryptonTreeView
        Private _updating As Boolean

        Public Sub New()
            CheckBoxes = True
        End Sub

        Protected Overrides Sub OnAfterCheck(e As TreeViewEventArgs)
            If Not _updating Then
                _updating = True
                SetSubtree(e.Node)
                Dim parent = e.Node.Parent
                While parent IsNot Nothing
                    parent.Checked = parent.Nodes.Cast(Of TreeNode)().All(Function(n) n.Checked)
                    parent = parent.Parent
                End While
                _updating = False
            End If
            MyBase.OnAfterCheck(e)
        End Sub

        Private Shared Sub SetSubtree(node As TreeNode)
            For Each child As TreeNode In node.Nodes
                child.Checked = node.Checked
                SetSubtree(child)
            Next
        End Sub
    End Class

    ''' <summary>A splitter whose double click hides or shows ControlToHide.</summary>
    Public Class CollapsibleSplitter : Inherits Splitter
        Public Property ControlToHide As Control

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If ControlToHide IsNot Nothing Then ControlToHide.Visible = Not ControlToHide.Visible
        End Sub
    End Class

    ''' <summary>A drop-down that shows a control (Show(owner, location) from ToolStripDropDown).</summary>
    Public Class Popup : Inherits ToolStripDropDown
        Public Sub New(content As Control)
            Padding = Padding.Empty
            Items.Add(New ToolStripControlHost(content) With {.Margin = Padding.Empty, .AutoSize = False, .Size = content.Size})
        End Sub
    End Class

End Namespace
