' Stand-in for the ComponentFactory Krypton Navigator (not served here): a tab control whose pages
' are KryptonPages, with only the members that 007 and its designer code use.
Namespace ComponentFactory.Krypton.Navigator

    Public Enum NavigatorMode
        BarTabGroup
        ''' <summary>Only the selected page shows, with no tabs.</summary>
        Panel
    End Enum

    Public Class KryptonPage : Inherits TabPage
    End Class

    Public Class KryptonPageEventArgs : Inherits EventArgs
        Public Sub New(page As KryptonPage)
            Item = page
        End Sub

        Public ReadOnly Property Item As KryptonPage
    End Class

    Public Class KryptonNavigator : Inherits TabControl
        Private _mode As NavigatorMode

        ''' <summary>Raised when the user picks a page by its tab.</summary>
        Public Event TabClicked As EventHandler(Of KryptonPageEventArgs)

        Public ReadOnly Property Pages As TabPageCollection
            Get
                Return TabPages
            End Get
        End Property

        Public Property SelectedPage As KryptonPage
            Get
                Return TryCast(SelectedTab, KryptonPage)
            End Get
            Set(value As KryptonPage)
                SelectedTab = value
            End Set
        End Property

        Public Property NavigatorMode As NavigatorMode
            Get
                Return _mode
            End Get
            Set(value As NavigatorMode)
                _mode = value
                If value = NavigatorMode.Panel Then
                    Appearance = TabAppearance.FlatButtons
                    ItemSize = New Size(0, 1)
                    SizeMode = TabSizeMode.Fixed
                Else
                    Appearance = TabAppearance.Normal
                    ItemSize = New Size(0, Font.Height + 8)
                    SizeMode = TabSizeMode.Normal
                End If
            End Set
        End Property

        Protected Overrides Sub OnSelected(e As TabControlEventArgs)
            MyBase.OnSelected(e)
            If e.Action = TabControlAction.Selected AndAlso TypeOf e.TabPage Is KryptonPage Then
                RaiseEvent TabClicked(Me, New KryptonPageEventArgs(DirectCast(e.TabPage, KryptonPage)))
            End If
        End Sub
    End Class

End Namespace
