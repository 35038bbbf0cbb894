Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class FilterTreePanel
    Private ReadOnly _renderer As IFilterableTreeRenderer

    ''' <summary>
    ''' tvDev is used from the next line on, so InitializeComponent runs first. The tvDev_RefreshOrSelect handler runs
    ''' on every refresh action and every selection change.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        tvDev.WaterMarkText = Localizer.Localize(24, "Filter")
        _renderer = New DeviceTreeRenderer()
        AddHandler tvDev.RefreshAction, AddressOf tvDev_RefreshOrSelect
        AddHandler Me.Load, AddressOf FilterTreePanel_Load
        AddHandler tvDev.AfterSelect, AddressOf tvDev_RefreshOrSelect
    End Sub

    Public Event NodeSelected As EventHandler(Of TreeViewEventArgs)

    Public Event Refreshed As EventHandler

    ''' <summary>
    ''' DefaultValue only affects designer serialization. The property still starts False
    ''' because that is the Boolean default.
    ''' </summary>
    <DefaultValue(False)>
    Public Property IsFilterEnabled As Boolean

    Public Property SelectedNode As KryptonTreeNode
        Get
            Return tvDev.SelectedNode
        End Get
        Set(value As KryptonTreeNode)
            tvDev.SelectedNode = value
        End Set
    End Property

    Public ReadOnly Property NodeCount As Integer
        Get
            Return tvDev.CountNode
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each read, so changing it does not change the tree.
    ''' </summary>
    Public ReadOnly Property VisibleNodes As List(Of KryptonTreeNode)
        Get
            Dim devices = New List(Of KryptonTreeNode)()
            Dim tvDevice = ComboBoxBinder.AllNodes(tvDev)
            For Each deviceNode In tvDevice
                With deviceNode
                    ' Nodes named "0" are never returned.
                    If .Name = "0" Then Continue For
                    devices.Add(deviceNode)
                End With
            Next deviceNode
            Return devices
        End Get
    End Property

    ''' <summary>
    ''' Fills the tree with the terminals that have a file in the data folder.
    ''' </summary>
    Public Sub LoadTree()
        _renderer.RenderFilterableTree(tvDev, False)
    End Sub

    Private Sub FilterTreePanel_Load(sender As Object, e As EventArgs)
        If tvDev.CountNode = 0 Then LoadTree()
    End Sub

    ''' <summary>
    ''' A selection raises NodeSelected; a refresh fills the tree again and raises Refreshed.
    ''' </summary>
    Private Sub tvDev_RefreshOrSelect(sender As Object, e As EventArgs)
        If TypeOf e Is TreeViewEventArgs Then
            RaiseEvent NodeSelected(Me, DirectCast(e, TreeViewEventArgs))
        Else
            LoadTree()
            RaiseEvent Refreshed(Me, EventArgs.Empty)
        End If
    End Sub
End Class
