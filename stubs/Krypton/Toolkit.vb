' Stand-in for the ComponentFactory Krypton Toolkit (not served here): each type is a thin subclass
' of the matching Windows Forms control or component, with only the members that 007 and its
' designer code use, written from those callers.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>The texts a label or group box shows: Text (or Heading) then ExtraText.</summary>
    Public Class ContentValues
        Private ReadOnly _owner As Control
        Private _text, _extraText As String

        Public Sub New(owner As Control)
            _owner = owner
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                _owner.Text = If(String.IsNullOrEmpty(_extraText), value, value & " " & _extraText)
            End Set
        End Property

        Public Property ExtraText As String
            Get
                Return _extraText
            End Get
            Set(value As String)
                _extraText = value
                Text = _text
            End Set
        End Property

        Public Property Heading As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
    End Class

    Public Class KryptonPanel : Inherits Panel
    End Class

    Public Class KryptonLabel : Inherits Label
        Public Sub New()
            AutoSize = True
            Values = New ContentValues(Me)
        End Sub

        Public ReadOnly Property Values As ContentValues
    End Class

    ''' <summary>A group box whose contents go in Panel, which fills it below the heading.</summary>
    Public Class KryptonGroupBox : Inherits GroupBox
        Public Sub New()
            Values = New ContentValues(Me)
            Panel = New KryptonPanel With {.Dock = DockStyle.Fill}
            Controls.Add(Panel)
        End Sub

        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property Panel As KryptonPanel
    End Class

    Public Class KryptonSplitContainer : Inherits SplitContainer
    End Class

    Public Class KryptonButton : Inherits Button
    End Class

    Public Class KryptonCheckBox : Inherits CheckBox
    End Class

    Public Class KryptonRadioButton : Inherits RadioButton
    End Class

    Public Class KryptonRichTextBox : Inherits RichTextBox
    End Class

    Public Class KryptonListBox : Inherits ListBox
    End Class

    Public Class KryptonDataGridView : Inherits DataGridView
    End Class

    Public Class KryptonDataGridViewCheckBoxColumn : Inherits DataGridViewCheckBoxColumn
    End Class

    Public Class KryptonTreeView : Inherits TreeView
    End Class

    Public Class KryptonTreeNode : Inherits TreeNode
        Public Sub New()
        End Sub

        Public Sub New(text As String)
            MyBase.New(text)
        End Sub
    End Class

    ''' <summary>A button that shows its colour and lets the user pick another.</summary>
    Public Class KryptonColorButton : Inherits Button
        Private _color As Color = Color.Red

        Public Event SelectedColorChanged As EventHandler

        Public Sub New()
            SelectedColor = _color
        End Sub

        Public Property SelectedColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                BackColor = value
                ForeColor = If(value.GetBrightness() < 0.5F, Color.White, Color.Black)
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Using dialog As New ColorDialog With {.Color = _color}
                If dialog.ShowDialog(Me) = DialogResult.OK Then SelectedColor = dialog.Color
            End Using
        End Sub
    End Class

    ''' <summary>An action that menu items run: Execute is raised when one of them is clicked.</summary>
    Public Class KryptonCommand : Inherits Component
        Public Property Text As String
        Public Event Execute As EventHandler

        Public Sub PerformExecute()
            RaiseEvent Execute(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class KryptonContextMenuItem : Inherits Component
        Public Property Text As String
        Public Property KryptonCommand As KryptonCommand
    End Class

    Public Class KryptonContextMenuItems : Inherits Component
        Public ReadOnly Property Items As New List(Of KryptonContextMenuItem)
    End Class

    ''' <summary>A menu of groups of items, shown as a context menu strip.</summary>
    Public Class KryptonContextMenu : Inherits Component
        Public ReadOnly Property Items As New List(Of KryptonContextMenuItems)

        Public Sub Show(owner As Control, location As Point)
            Dim strip As New ContextMenuStrip()
            For Each group In Items
                If strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator())
                For Each item In group.Items
                    Dim target = item
                    strip.Items.Add(item.Text, Nothing, Sub() target.KryptonCommand?.PerformExecute())
                Next
            Next
            strip.Show(owner, location)
        End Sub
    End Class

    ''' <summary>A button that drops its context menu down below itself when clicked.</summary>
    Public Class KryptonDropButton : Inherits Button
        Public Property KryptonContextMenu As KryptonContextMenu

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If KryptonContextMenu IsNot Nothing Then KryptonContextMenu.Show(Me, New Point(0, Height))
        End Sub
    End Class

    ''' <summary>A small button that a text box shows at its right edge (see ButtonSpecs).</summary>
    Public Class ButtonSpecAny : Inherits Component
        Public Property Text As String
        Public Event Click As EventHandler

        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' The button specs of a text box: each added one becomes a button docked right in it: a label
    ''' with a border, drawing its text as GDI+ does, which fits in the box's height under Mono (a
    ''' button's text does not).
    ''' </summary>
    Public Class ButtonSpecs : Inherits Collection(Of ButtonSpecAny)
        Private ReadOnly _owner As Control

        Public Sub New(owner As Control)
            _owner = owner
        End Sub

        Public Sub AddRange(specs As ButtonSpecAny())
            For Each spec In specs
                Add(spec)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, spec As ButtonSpecAny)
            MyBase.InsertItem(index, spec)
            Dim button As New Label With {.Dock = DockStyle.Right, .AutoSize = True, .Text = spec.Text,
                .BorderStyle = BorderStyle.FixedSingle, .UseCompatibleTextRendering = True, .Cursor = Cursors.Default}
            AddHandler button.Click, Sub() spec.PerformClick()
            _owner.Controls.Add(button)
        End Sub
    End Class

End Namespace
