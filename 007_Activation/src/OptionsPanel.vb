Partial Public Class OptionsPanel
    ''' <summary>
    ''' The controls are built once here; Load shows the find options kept in the settings.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf OptionsPanel_Load
        AddHandler btApply.Click, AddressOf btApply_Click
    End Sub

    Public Event ApplyRequested As EventHandler(Of EventArgs)

    Private Sub OptionsPanel_Load(sender As Object, e As EventArgs)
        chkIsUserNameFind.Checked = SettingsAccess.Settings.IsUserNameFind
        chkIsCardNoFind.Checked = SettingsAccess.Settings.IsCardNoFind
        chkIsUserEnrollFind.Checked = SettingsAccess.Settings.IsUserEnrollFind
    End Sub

    ''' <summary>
    ''' Keeps the ticked options in the settings, then raises ApplyRequested.
    ''' </summary>
    Private Sub btApply_Click(sender As Object, e As EventArgs)
        SettingsAccess.Settings.IsUserNameFind = chkIsUserNameFind.Checked
        SettingsAccess.Settings.IsCardNoFind = chkIsCardNoFind.Checked
        SettingsAccess.Settings.IsUserEnrollFind = chkIsUserEnrollFind.Checked
        SettingsAccess.Settings.Save()
        RaiseEvent ApplyRequested(Me, EventArgs.Empty)
    End Sub
End Class
