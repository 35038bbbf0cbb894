Imports ComponentFactory.Krypton.Toolkit
Imports LorbeTro.Controls
Imports LorbeTro.Models

''' <summary>
''' Fills the lists of the forms' combo boxes and grid columns, and reads back what they hold.
''' </summary>
Friend Module ComboBoxBinder
    ''' <summary>Lists the terminals' time zones, GMT-12 to GMT+14 in whole hours.</summary>
    Friend Sub FillTimeZones(cb As ComboBox)
        cb.Items.Clear()
        For hours = -12 To 14
            cb.Items.Add("GMT" & If(hours < 0, "-", "+") & Math.Abs(hours).ToString("00") & ":00")
        Next
    End Sub

    ''' <summary>Selects the time zone of hours (a TimeZone option); none for one out of range.</summary>
    Friend Sub SelectTimeZone(cb As ComboBox, hours As Integer)
        cb.SelectedIndex = If(hours >= -12 AndAlso hours <= 14, hours + 12, -1)
    End Sub

    ''' <summary>The hours of the selected time zone.</summary>
    Friend Function SelectedTimeZone(cb As ComboBox) As Integer
        Return cb.SelectedIndex - 12
    End Function

    ''' <summary>Every node the tree shows, parents before their children.</summary>
    Friend Function AllNodes(tree As FilterableTreeView) As List(Of KryptonTreeNode)
        Dim nodes As New List(Of KryptonTreeNode)
        Dim add As Action(Of TreeNodeCollection) =
            Sub(level)
                For Each node In level.OfType(Of KryptonTreeNode)()
                    nodes.Add(node)
                    add(node.Nodes)
                Next
            End Sub
        add(tree.TreeView.Nodes)
        Return nodes
    End Function

    ''' <summary>Group sync off or on: SelectedValue is the Boolean.</summary>
    Friend Sub FillGroupSync(cb As ComboBox)
        cb.DisplayMember = "Value"
        cb.ValueMember = "Key"
        cb.DataSource = New List(Of KeyValuePair(Of Boolean, String)) From {
            New KeyValuePair(Of Boolean, String)(False, "No"),
            New KeyValuePair(Of Boolean, String)(True, "Yes")}
    End Sub

    ''' <summary>A user's privilege on the terminal (UserInfo Pri) shown by name.</summary>
    Friend Sub FillPrivilege(column As DataGridViewComboBoxColumn)
        column.DisplayMember = "Value"
        column.ValueMember = "Key"
        column.DataSource = New List(Of KeyValuePair(Of Integer, String)) From {
            New KeyValuePair(Of Integer, String)(0, "User"),
            New KeyValuePair(Of Integer, String)(2, "Enroller"),
            New KeyValuePair(Of Integer, String)(6, "Administrator"),
            New KeyValuePair(Of Integer, String)(14, "Super administrator")}
    End Sub

    ''' <summary>The kinds of biometric template, by name.</summary>
    Friend Sub FillBioType(column As DataGridViewComboBoxColumn)
        column.ValueType = GetType(BioTypes)
        column.DataSource = [Enum].GetValues(GetType(BioTypes))
    End Sub
End Module
