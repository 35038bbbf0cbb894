Option Strict On
Imports ComponentFactory.Krypton.Toolkit
Imports Newtonsoft.Json.Bson
Imports LorbeTro.Controls
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models

#Enable Warning BC42105, BC42106, BC42107

''' <summary>
''' Interfaces declared with no access modifier here are Friend, so only this assembly can implement
''' or call them.
''' </summary>
Interface IOptionStore
    Function GetSettings() As Dictionary(Of String, String)
    Sub ApplyConfig(ByVal Status As ConfigPayload)
    Function GetExportFormat() As ExportFormat
    Function Serialize(ByVal Enrollnumber As Object) As String
    ''' <summary>
    ''' The caller supplies the raw BSON bytes; the returned BsonDataReader reads that buffer
    ''' through Newtonsoft.Json's BSON support.
    ''' </summary>
    Function CreateBsonReader(ByVal data As Byte()) As BsonDataReader
    ''' <summary>
    ''' Options is a read-write List, so callers can mutate the store's list directly or replace it
    ''' outright.
    ''' </summary>
    Property Options As List(Of OptionModel)
End Interface

Interface IMainDatabaseProvider
    Function GetMainDatabase() As MainDatabaseModel
    Sub SetMainDatabase(ByVal model As MainDatabaseModel)
End Interface

Interface ITriStateTreeBinder
    Sub BindTriStateTree(ByVal deviceTree As TriStateTreeView)
End Interface

Interface IDeviceService
    Function LoadDevice(ByVal version As String) As DeviceRecord
    Sub SaveDevice(ByVal key As String, ByVal value As OnlineDeviceModel)
    Function ResolveDeviceName(ByVal key As String) As String
    Function IsDeviceOnline(ByVal value As String) As Boolean
    Function IsDeviceRegistered(ByVal key As String) As Boolean
    Sub RegisterDevice(ByVal key As String, ByVal value As String)
    Sub RenameDevice(ByVal key As String, ByVal value As String)
    Sub RemoveDevice(ByVal key As String)
    Sub SetDeviceOption(ByVal key As String, ByVal value As Integer)
    Sub UpdateDeviceAddress(ByVal UID As String, ByVal Bio As String)
    Sub ResetDevice(ByVal UID As String)
    Function GetDeviceStatus(ByVal jsonStr As String) As String
    Function GetDeviceProperties(ByVal jsonStr As String) As Dictionary(Of String, String)
End Interface

Interface IUserRepository

    Function GetUsers() As List(Of UserModel)
    Function LoadUser(ByVal UserID As String) As FingerprintRecord
    Function GetBioDataEvents(ByVal UserID As String) As List(Of BioDataEventModel)
End Interface

Interface IFilterableTreeBinder
    Sub BindFilterableTree(ByVal deviceTree As FilterableTreeView)
End Interface

Interface ITriStateTreeRenderer
    Sub RenderTriStateTree(ByVal deviceTree As TriStateTreeView)
End Interface

Interface IFilterableTreeRenderer
    Sub RenderFilterableTree(ByVal deviceTree As FilterableTreeView, ByVal addEmployees As Boolean)
End Interface

Interface IUserListProvider
    Property UserFilter As String
    Function LoadUsers() As List(Of UserModel)
End Interface
Interface IFoundDeviceScanner
    Function FormatDeviceEndpoint(ByVal subNet As String, ByVal port As Integer) As String
    Function ScanDevices() As List(Of FoundDeviceModel)
End Interface
Interface IServerParameterProvider
    Function GetServerParameters() As List(Of ServerParameterModel)
    Sub SetServerParameter(ByVal key As String, ByVal value As String)
End Interface
''' <summary>
''' This interface is Public, so every type in its member signatures must also be Public or the
''' declaration will not compile.
''' </summary>
Public Interface IDeviceCommandSink
    Function GetRequestParameters() As Dictionary(Of String, Object)
    Sub SetIntParameter(ByVal key As String, ByVal value As Integer)
    Sub SetFlag(ByVal value As Boolean)
    Sub SetStringParameter(ByVal key As String, ByVal value As String)
    ''' <summary>
    ''' This overload sets one option per call; the overload that takes a Dictionary accepts many
    ''' key/value pairs in one call.
    ''' </summary>
    Sub SetConnectionOptions(ByVal key As String, ByVal value As String, ByVal defaultValue As Integer, ByVal encrypted As Boolean)
    Sub SetConnectionOptions(ByVal values As Dictionary(Of String, Object))
End Interface

Interface IPageItemView
    Property Title As String
    Property IsSelected As Boolean
    Property Tags As List(Of String)
    Property IsEnabled As Boolean

    Sub Reload()
    Sub Clear()
    Sub Close()
    ''' <summary>
    ''' A WinForms ListViewItem can belong to only one ListView at a time; adding an item that
    ''' another list already owns throws ArgumentException.
    ''' </summary>
    Sub AddItem(ByVal item As ListViewItem)


    Event SelectionChanged As EventHandler
End Interface

Interface IDatabaseConnectionView
    Property Host As String
    Property UseSsl As Boolean
    Property DatabaseType As DatabaseTypes
    Property Server As String
    Property Database As String
    Property UserName As String
    Property Password As String
    Property ConnectionString As String
    Property SqlConnectionType As ConnSQLTypes
    Property ServiceName As String
    Property Instance As String
    ReadOnly Property ValidationMessage() As String
    ReadOnly Property StatusText() As String
    Sub ApplySettings()
    Sub TestConnection()
    Sub Connect()
    Event Connected As EventHandler
    Event Disconnected As EventHandler
    Sub Disconnect()
End Interface

Interface ITreeEditorView
    Property Caption As String
    Property IsExpanded As Boolean
    Property Depth As Integer
    Property IsChecked As Boolean
    Property IsVisible As Boolean
    Property IsReadOnly As Boolean
    Property IsEditable As Boolean
    Property IsRequired As Boolean
    Property IsDirty As Boolean
    Property IsLocked As Boolean
    Property IsHighlighted As Boolean
    Property IsSelectable As Boolean
    Property IsCollapsible As Boolean
    Property IsSorted As Boolean
    Property IsFiltered As Boolean
    Property LastModified As DateTime
    Property RowIndex As Integer
    Property ColumnIndex As Integer
    Property PageIndex As Integer
    Property PageSize As Integer
    Property TotalCount As Integer
    Property HasChanges As Boolean
    ''' <summary>
    ''' FilterText is WriteOnly, so callers that need the current filter must keep their own copy.
    ''' </summary>
    WriteOnly Property FilterText As String
    Property RootNode As KryptonTreeNode
    Sub ResetView()
    Sub LoadTextPairs(ByVal nodeAccessVisible As Boolean, ByVal cameras As List(Of TextPairModel))
    Sub RefreshTree()
    Sub ApplyFilter(ByVal value As String)
    Function GetCheckedPaths() As List(Of String)
    Sub RenameNode(ByVal deviceGroup As String, ByVal deviceName As String)
    Event NodeSelected As EventHandler(Of TreeViewEventArgs)
    Event Loaded As EventHandler
    Event Saved As EventHandler
    Event Cancelled As EventHandler
    Event Deleted As EventHandler
    Event Added As EventHandler
    Event Edited As EventHandler
    Event Expanded As EventHandler
    Event Collapsed As EventHandler
    Event Activated As EventHandler(Of EventArgs)
    Event Deactivated As EventHandler(Of EventArgs)
    Event Focused As EventHandler(Of EventArgs)
End Interface
Interface IBindingView
    Property Cursor As Cursor
    Property bji As String
    Property bjj As Boolean
    Event bjk As EventHandler(Of TreeViewEventArgs)
    Event bjl As EventHandler(Of EventArgs)
    Event bjm As EventHandler(Of UsersEventArgs)
End Interface

Interface IListViewItemView
    Property Label As String
    Property IsActive As Boolean
    Property Group As String
    Property Subtitle As String
    Property IsPinned As Boolean

    ''' <summary>
    ''' Select is a Visual Basic keyword, so the member name must be bracketed.
    ''' </summary>
    Sub [Select]()
    Sub Deselect()

    Sub Activate()
    Sub SetItem(ByVal item As ListViewItem)

    Event ItemChecked As EventHandler
End Interface

Interface IEditableItem
    Property Key As String
    Property IsSaved As Boolean
    Sub Commit()
End Interface

Interface IDeviceFormView
    Property IsOpen As Boolean
    Property Header As String
    Property IsModified As Boolean
    Property Footer As String
    Property Message As String
    Property IconName As String
    Event Opened As EventHandler
    Event Closed As EventHandler
    Event Validated As EventHandler
    Sub Initialize()
    Sub Show()
    Sub Hide()
End Interface

Interface IConnectionConfigView
    Property HostName As String
    Property IsTrusted As Boolean
    Property UseProxy As Boolean
    Property ProxyHost As String
    Property ProxyPort As String
    Property ProxyUser As String
    Property ProxyPassword As String
    Property Endpoint As String
    Property ApiKey As String
    Property Token As String
    Property Region As String
    Property Protocol As String
    Property TimeoutSeconds As Integer
    Property CertificatePath As String
    Event ConfigChanged As EventHandler
    Event ConfigReset As EventHandler
    Sub LoadConfig()
    Sub SaveConfig()
    Sub ValidateConfig()
End Interface

Interface IPageSettingsView
    Property Theme As String
    Property ShowGrid As Boolean
    Property ShowHeaders As Boolean
    Property Layout As String
    Property FontSize As Integer
    Property Language As String
    Property AutoRefresh As Boolean
    Property RefreshInterval As Integer
    Property PageCount As Integer
    Property MaxRows As Integer
    Property EnableSorting As Boolean
    Property ColumnWidth As Integer
    Property ShowIcons As Boolean
    Property Compact As Boolean
    Event SettingsChanged As EventHandler
    Event ThemeChanged As EventHandler
    Event LayoutChanged As EventHandler
    Sub ExportSettings()
    Sub ImportSettings()
End Interface

''' <summary>
''' This interface is Public, so EntityKey and EntityRecord must also be Public for these signatures
''' to compile.
''' </summary>
Public Interface IEntityResolver
    Function LookupName(ByVal databaseName As String) As String
    Function FormatEntity(ByVal mainDatabaseModel As EntityKey) As String
    Function FindEntity(ByVal databaseName As String) As EntityKey
    ''' <summary>
    ''' The default value of an Optional parameter is compiled into each call site. Callers that
    ''' omit windowsAuth pass True, and changing the default only reaches callers after they are
    ''' rebuilt.
    ''' </summary>
    Function FindEntityIn(ByVal databaseName As String, ByVal sqlServerAddress As String, Optional ByVal windowsAuth As Boolean = True) As EntityRecord
End Interface

Public Interface IStringTransformer
    Function TrimValue(ByVal databaseName As String) As String
End Interface

Public Interface IStringFormatter
    Function Normalize(ByVal databaseName As String) As String
    Function Format(ByVal tranSql As String) As String
    ''' <summary>
    ''' This overload adds a substitute argument to the single-argument Format.
    ''' </summary>
    Function Format(ByVal tranSql As String, ByVal substitute As String) As String
    Function Encode(ByVal databaseName As String) As String
    Function FormatNumber(ByVal user_count As Integer) As String
    Function Decode(ByVal databaseName As String) As String
End Interface

''' <summary>
''' Each member has an explicit value so the integer for each name stays fixed when members are
''' reordered or added.
''' </summary>
Enum ExportFormat As Integer
    Csv = 0
    Json = 1
    Xml = 2
    Binary = 3
End Enum

''' <summary>
''' Numbering starts at 2, so the default value 0 of an unassigned ScanMode matches no named member,
''' and Enum.IsDefined returns False for it.
''' </summary>
Enum ScanMode As Integer
    Quick = 2
    Full = 3
    Deep = 4
End Enum

Enum LogLevel As Integer
    Info = 0
    Warning = 1
    ''' <summary>
    ''' Error is a Visual Basic keyword, so the member name must be bracketed.
    ''' </summary>
    [Error] = 2
End Enum

Partial Class LocalDeviceRepository
    Inherits DeviceDataRepository
    Implements IOptionStore

    ''' <summary>
    ''' The shared constructor runs once per AppDomain, before the first instance is created or the
    ''' first shared member is accessed. The calls run in the order listed. If any of them throws,
    ''' every later use of LocalDeviceRepository fails with a TypeInitializationException.
    ''' </summary>
    Shared Sub New()
        aus()
        aur()
        auq()
        auo()
        aun()
        aum()
        bri()
    End Sub

End Class
#Enable Warning BC42105, BC42106, BC42107
