Imports LorbeTro.Utils

Partial Public Class LocalSettingsForm
    Implements IConnectionConfigView

    Public Event SelectedPathChanged As EventHandler Implements IConnectionConfigView.bks
    Public Event SelectedColorChanged As EventHandler Implements IConnectionConfigView.bkt

    Private _ocurrentpath As String
    Private _chgpath As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim bmp = ResourceAccess.setting
        ' The window icon is made from the bitmap returned by ResourceAccess.setting.
        Icon = Icon.FromHandle(bmp.GetHicon)

        Me.Text = Localizer.amw(889, "Local settings")
        Me.GrpLocaldatabase.Values.Heading = Localizer.amw(849, "Device database")
        Me.GrpColor.Values.Heading = Localizer.amw(883, "Color of events")
    End Sub

    ''' <summary>
    ''' OriginalPath and PathChanged only store what the caller sets and are not tied to any
    ''' control.
    ''' </summary>
    Public Property OriginalPath As String Implements IConnectionConfigView.bke
        Get
            Return _ocurrentpath
        End Get
        Set(value As String)
            _ocurrentpath = value
        End Set
    End Property

    Public Property PathChanged As Boolean Implements IConnectionConfigView.bkf
        Get
            Return _chgpath
        End Get
        Set(value As Boolean)
            _chgpath = value
        End Set
    End Property

    ''' <summary>
    ''' Only rdDefaultPath is read, so the getter returns True whenever the default option is
    ''' unchecked. The setter keeps both radio buttons opposite and enables the folder text box and
    ''' browse button only for the chosen-folder option.
    ''' </summary>
    Property OptionByFolder As Boolean Implements IConnectionConfigView.bkg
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
    ''' The text is returned whichever option is selected, so OptionByFolder tells whether it
    ''' applies.
    ''' </summary>
    Property PathLocal As String Implements IConnectionConfigView.bkh
        Get
            Return txtDataDirectory.Text
        End Get
        Set(value As String)
            txtDataDirectory.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Each colour property passes an HTML colour code string to and from its colour button.
    ''' Tranfer does the conversion both ways.
    ''' </summary>
    Property ColorOperation As String Implements IConnectionConfigView.bki
        Get
            Return Tranfer.ToHtmlColorCode(btRequestColor.SelectedColor)
        End Get
        Set(value As String)
            btRequestColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorOperationLog As String Implements IConnectionConfigView.bkj
        Get
            Return Tranfer.ToHtmlColorCode(btOpLogColor.SelectedColor)
        End Get
        Set(value As String)
            btOpLogColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorError As String Implements IConnectionConfigView.bkk
        Get
            Return Tranfer.ToHtmlColorCode(btErrorColor.SelectedColor)
        End Get
        Set(value As String)
            btErrorColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorUserInfo As String Implements IConnectionConfigView.bkl
        Get
            Return Tranfer.ToHtmlColorCode(btUserInfoColor.SelectedColor)
        End Get
        Set(value As String)
            btUserInfoColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ColorRegistedData As String Implements IConnectionConfigView.bkm
        Get
            Return Tranfer.ToHtmlColorCode(btRegisteredDataColor.SelectedColor)
        End Get
        Set(value As String)
            btRegisteredDataColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property AttlogColorHtml As String Implements IConnectionConfigView.bkn
        Get
            Return Tranfer.ToHtmlColorCode(btAttlogColor.SelectedColor)
        End Get
        Set(value As String)
            btAttlogColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property CreateCmdColorHtml As String Implements IConnectionConfigView.bko
        Get
            Return Tranfer.ToHtmlColorCode(btCreateCmdColor.SelectedColor)
        End Get
        Set(value As String)
            btCreateCmdColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property SendCmdColorHtml As String Implements IConnectionConfigView.bkp
        Get
            Return Tranfer.ToHtmlColorCode(btSendCmdColor.SelectedColor)
        End Get
        Set(value As String)
            btSendCmdColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property ResultCmdColorHtml As String Implements IConnectionConfigView.bkr
        Get
            Return Tranfer.ToHtmlColorCode(btResultCmdColor.SelectedColor)
        End Get
        Set(value As String)
            btResultCmdColor.SelectedColor = Tranfer.ToDrawingColor(value)
        End Set
    End Property

    Property LimitedCpuCount As Integer Implements IConnectionConfigView.bkq
        Get
            ' CInt rounds a Decimal to the nearest whole number, with halves going to the even
            ' one, so 2.5 gives 2 and 3.5 gives 4.
            Return CInt(nmrLimitedCPU.Value)
        End Get
        Set(value As Integer)
            ' Setting a NumericUpDown value outside its Minimum to Maximum range throws
            ' ArgumentOutOfRangeException.
            nmrLimitedCPU.Value = value
        End Set
    End Property

End Class
