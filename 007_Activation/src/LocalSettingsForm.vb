' Lets the user choose the proxy's data folder (the default one or a chosen folder), set the
' colours of nine kinds of events and set a CPU limit, then save them. On load, the folder comes
' from AppState and the colours and CPU limit from the server parameters held by
' ProxyDataRepository for the current data folder. The interface properties convert between
' control state and the strings or integers that are stored. Saving writes the folder first, then
' every parameter, to the store of the resulting data folder. Radio, browse and colour-button
' changes are re-raised through the IConnectionConfigView events for any listener.
Imports LorbeTro.Utils
Imports LorbeTro.LocalDatabase

Partial Public Class LocalSettingsForm
    Implements IConnectionConfigView

    ''' <summary>
    ''' Raised only after a radio-button click or a confirmed folder pick; typing in the path box
    ''' does not raise it.
    ''' </summary>
    Public Event SelectedPathChanged As EventHandler Implements IConnectionConfigView.SelectedPathChanged
    Public Event SelectedColorChanged As EventHandler Implements IConnectionConfigView.SelectedColorChanged

    ''' <summary>
    ''' Folder as loaded or as last saved successfully, compared against on save to set PathChanged.
    ''' </summary>
    Private _ocurrentpath As String
    Private _chgpath As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' The window icon is made from the bitmap returned by ResourceAccess.setting.
        Icon = Icon.FromHandle(ResourceAccess.setting.GetHicon)

        Me.Text = Localizer.Localize(889, "Local settings")
        Me.GrpLocaldatabase.Values.Heading = Localizer.Localize(849, "Device database")
        Me.GrpColor.Values.Heading = Localizer.Localize(883, "Color of events")

        AddHandler Load, AddressOf LocalSettingsForm_Load
        AddHandler rdDefaultPath.Click, AddressOf rdPath_Click
        AddHandler rdOtherFolder.Click, AddressOf rdPath_Click
        AddHandler btGetPath.Click, AddressOf btGetPath_Click
        ' Every colour button forwards its change with itself as sender, so a listener can tell
        ' which colour changed.
        For Each colorButton In {btRequestColor, btOpLogColor, btErrorColor, btUserInfoColor, btRegisteredDataColor, btAttlogColor, btCreateCmdColor, btSendCmdColor, btResultCmdColor}
            AddHandler colorButton.SelectedColorChanged, Sub(s, e) RaiseEvent SelectedColorChanged(s, e)
        Next
        AddHandler btExecute.Click, AddressOf btExecute_Click
        ' Closes without writing anything; only btExecute saves.
        AddHandler btCancel.Click, Sub() Close()
    End Sub

    Private Sub LocalSettingsForm_Load(sender As Object, e As EventArgs)
        ' An empty configured folder selects the default option; any other value selects "other
        ' folder".
        OriginalPath = AppState.ConfiguredDataDirectory()
        OptionByFolder = OriginalPath <> ""
        PathLocal = AppState.DataDirectory
        ' Parameters are keyed by name. A duplicated name makes ToDictionary throw, and any of the
        ' ten names read below that is missing raises KeyNotFoundException, so loading fails in
        ' either case.
        Dim p = New ProxyDataRepository(AppState.DataDirectory).GetServerParameters().ToDictionary(Function(x) x.ParamName, Function(x) x.ParamValue)
        ColorOperation = p("RequestColor")
        ColorOperationLog = p("OpLogColor")
        ColorError = p("ErrorColor")
        ColorUserInfo = p("UserInfoColor")
        ColorRegistedData = p("RegisteredDataColor")
        AttlogColorHtml = p("AttlogColor")
        CreateCmdColorHtml = p("CreateCmdColor")
        SendCmdColorHtml = p("SendCmdColor")
        ResultCmdColorHtml = p("ResultCmdColor")
        LimitedCpuCount = Check.ParserInt(p("LimitedCPU"))
    End Sub

    Private Sub rdPath_Click(sender As Object, e As EventArgs)
        OptionByFolder = rdOtherFolder.Checked
        RaiseEvent SelectedPathChanged(Me, e)
    End Sub

    Private Sub btGetPath_Click(sender As Object, e As EventArgs)
        ' The dialog opens at the folder currently typed in the path box. Cancelling returns
        ' before the event is raised.
        Using dialog As New FolderBrowserDialog With {.SelectedPath = PathLocal}
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            PathLocal = dialog.SelectedPath
        End Using
        RaiseEvent SelectedPathChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Saves the data folder in the proxy's settings file, then the colours and the CPU limit in
    ''' the proxy's store of that folder.
    ''' </summary>
    Private Sub btExecute_Click(sender As Object, e As EventArgs)
        ' With the default option the saved folder is "". For example, if OriginalPath is
        ' "D:\Data" and the user picks the default, folder is "" and PathChanged becomes True.
        Dim folder = If(OptionByFolder, PathLocal.Trim(), "")
        PathChanged = folder <> OriginalPath
        Try
            ' The folder is set before the store is built, so the parameters go to whatever
            ' AppState.DataDirectory reports after the change.
            If PathChanged Then AppState.SetDataDirectory(folder)
            Dim store As New ProxyDataRepository(AppState.DataDirectory)
            ' The names must match those read in LocalSettingsForm_Load so that a saved value is
            ' read back next time.
            For Each p In New Dictionary(Of String, String) From {
                    {"RequestColor", ColorOperation}, {"OpLogColor", ColorOperationLog}, {"ErrorColor", ColorError},
                    {"UserInfoColor", ColorUserInfo}, {"RegisteredDataColor", ColorRegistedData}, {"AttlogColor", AttlogColorHtml},
                    {"CreateCmdColor", CreateCmdColorHtml}, {"SendCmdColor", SendCmdColorHtml}, {"ResultCmdColor", ResultCmdColorHtml},
                    {"LimitedCPU", CStr(LimitedCpuCount)}}
                store.SetServerParameter(p.Key, p.Value)
            Next
        Catch ex As Exception
            MessageBox.Show(Me, "Not saved: " & ex.Message, Text)
            ' Returning here leaves OriginalPath unchanged, so a retry still detects the path
            ' change.
            Return
        End Try
        ' After a successful save, clicking again without edits gives PathChanged False and only
        ' "Saved.".
        OriginalPath = folder
        MessageBox.Show(Me, If(PathChanged, "Saved. The proxy uses the new data folder after its restart.", "Saved."), Text)
    End Sub

    Public Property OriginalPath As String Implements IConnectionConfigView.OriginalPath
        Get
            Return _ocurrentpath
        End Get
        Set(value As String)
            _ocurrentpath = value
        End Set
    End Property

    Public Property PathChanged As Boolean Implements IConnectionConfigView.PathChanged
        Get
            Return _chgpath
        End Get
        Set(value As Boolean)
            _chgpath = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only rdDefaultPath. The setter keeps both radios opposite and enables the
    ''' path box and browse button only for a chosen folder.
    ''' </summary>
    Property OptionByFolder As Boolean Implements IConnectionConfigView.OptionByFolder
        Get
            Return Not rdDefaultPath.Checked
        End Get
        Set(value As Boolean)
            rdDefaultPath.Checked = Not value
            rdOtherFolder.Checked = value
            txtDataDirectory.Enabled = value
            btGetPath.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The raw box text. Trimming happens only when saving.
    ''' </summary>
    Property PathLocal As String Implements IConnectionConfigView.PathLocal
        Get
            Return txtDataDirectory.Text
        End Get
        Set(value As String)
            txtDataDirectory.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Each colour property turns the button's colour into an HTML colour-code string with Tranfer,
    ''' which is the form stored as a parameter, and parses it back with Tranfer when set. The eight
    ''' properties below follow the same pattern.
    ''' </summary>
    Property ColorOperation As String Implements IConnectionConfigView.ColorOperation
        Get
            Return Tranfer.ToHtmlColorCode(btRequestColor.SelectedColor)
        End Get
        Set(value As String)
            btRequestColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorOperationLog As String Implements IConnectionConfigView.ColorOperationLog
        Get
            Return Tranfer.ToHtmlColorCode(btOpLogColor.SelectedColor)
        End Get
        Set(value As String)
            btOpLogColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorError As String Implements IConnectionConfigView.ColorError
        Get
            Return Tranfer.ToHtmlColorCode(btErrorColor.SelectedColor)
        End Get
        Set(value As String)
            btErrorColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorUserInfo As String Implements IConnectionConfigView.ColorUserInfo
        Get
            Return Tranfer.ToHtmlColorCode(btUserInfoColor.SelectedColor)
        End Get
        Set(value As String)
            btUserInfoColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorRegistedData As String Implements IConnectionConfigView.ColorRegistedData
        Get
            Return Tranfer.ToHtmlColorCode(btRegisteredDataColor.SelectedColor)
        End Get
        Set(value As String)
            btRegisteredDataColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property AttlogColorHtml As String Implements IConnectionConfigView.AttlogColorHtml
        Get
            Return Tranfer.ToHtmlColorCode(btAttlogColor.SelectedColor)
        End Get
        Set(value As String)
            btAttlogColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property CreateCmdColorHtml As String Implements IConnectionConfigView.CreateCmdColorHtml
        Get
            Return Tranfer.ToHtmlColorCode(btCreateCmdColor.SelectedColor)
        End Get
        Set(value As String)
            btCreateCmdColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property SendCmdColorHtml As String Implements IConnectionConfigView.SendCmdColorHtml
        Get
            Return Tranfer.ToHtmlColorCode(btSendCmdColor.SelectedColor)
        End Get
        Set(value As String)
            btSendCmdColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ResultCmdColorHtml As String Implements IConnectionConfigView.ResultCmdColorHtml
        Get
            Return Tranfer.ToHtmlColorCode(btResultCmdColor.SelectedColor)
        End Get
        Set(value As String)
            btResultCmdColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as text through CStr when saving and parsed back with Check.ParserInt on load.
    ''' </summary>
    Property LimitedCpuCount As Integer Implements IConnectionConfigView.LimitedCpuCount
        Get
            Return CInt(nmrLimitedCPU.Value)
        End Get
        Set(value As Integer)
            nmrLimitedCPU.Value = value
        End Set
    End Property

End Class
