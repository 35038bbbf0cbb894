Imports ComponentFactory.Krypton.Toolkit
Imports System.Threading.Thread
Imports LorbeTro.Models
Imports LorbeTro.LocalDatabase
Imports MainDAO = LorbeTro.MainDatabase.DAO
Imports LorbeTro.DeviceCommand
Partial Public Class EventHomeForm : Inherits LorbeTro.Controls.WseChildForm
    Implements IEditableItem

    '----------------IP Server-------------------------
    Private ServerPort As Integer
    Dim socketserver As WebSocket4Net.WebSocket


    Public Sub New()
        InitializeComponent()
        Me.Icon = Icon.FromHandle(ResourceAccess.home16.GetHicon)
        Me.Text = Localizer.amw(824, "Events - Home page")

        ' Called after InitializeComponent so that the controls created by the designer already
        ' exist.
        BtnLanguage_Click()


        lbServerStatus.Values.Text = Localizer.amw(234, "Server status:")
        ' The label always starts as stopped, because the constructor never queries the service.
        lbServerStatus.Values.ExtraText = Localizer.amw(233, "Stopped")
        ' CommandInterface is ReadOnly, so it can only be assigned here in the constructor or at
        ' its declaration.
        CommandInterface = New ScreenController()


    End Sub


    Private _LastLoadedFirware As Integer

    Private ListViewDevice As ImageList

    Private IsLocked As Integer

    Private ReadOnly CommandInterface As IFoundDeviceScanner

    Private PopupCtl As LorbeTro.Controls.Popup

    Private command As CommandView

    Property _SysLoading As String Implements IEditableItem.bjt

    Property _IsFirstLoad As Boolean Implements IEditableItem.bju


End Class
