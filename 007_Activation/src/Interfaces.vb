' Declares the contracts that connect screens, data stores and helper services, plus three
' enumerations and one repository class. Each view interface exposes its state as read/write
' properties and raises events when the user asks for something. Code on the other side sets those
' properties and handles the events. The data interfaces are keyed by serial number, user ID or
' database name, and return model lists or a success flag. LocalDeviceRepository gets its storage
' behaviour from DeviceDataRepository and adds a shared constructor that must finish before the
' class can be used.
Option Strict On
Imports ComponentFactory.Krypton.Toolkit
Imports Newtonsoft.Json.Bson
Imports LorbeTro.Controls
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models

#Enable Warning BC42105, BC42106, BC42107

''' <summary>
''' Has no members, so implementing it adds no obligations; LocalDeviceRepository below is its
''' implementer here.
''' </summary>
Interface IOptionStore
End Interface

''' <summary>
''' Reads and replaces the MainDatabaseModel as a whole, with no per-field setters.
''' </summary>
Interface IMainDatabaseProvider
    Function GetMainDatabase() As MainDatabaseModel
    Sub SetMainDatabase(ByVal model As MainDatabaseModel)
End Interface

Interface ITriStateTreeBinder
    Sub BindTriStateTree(ByVal deviceTree As TriStateTreeView)
End Interface

''' <summary>
''' Every save is keyed by serial number, and the Boolean result is the only success signal this
''' contract defines.
''' </summary>
Interface IDeviceService
    Function SaveMac(ByVal serialNumber As String, ByVal mac As String) As Boolean
    Function SaveProductionTime(ByVal serialNumber As String, ByVal productTime As String) As Boolean
    Function SaveParameter(ByVal serialNumber As String, ByVal parameter As String) As Boolean
End Interface

''' <summary>
''' LoadUser returns a FingerprintRecord rather than a UserModel, and GetTemplates also takes a
''' table name, so one user's templates can be read from more than one table.
''' </summary>
Interface IUserRepository

    Function GetUsers() As List(Of UserModel)
    Function LoadUser(ByVal UserID As String) As FingerprintRecord
    Function GetBioDataEvents(ByVal UserID As String) As List(Of BioDataEventModel)
    Function GetTemplates(ByVal table As String, ByVal UserID As String) As List(Of TemplateModel)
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

''' <summary>
''' LoadUsers takes no arguments, so any filtering it applies can only come from UserFilter as set
''' before the call.
''' </summary>
Interface IUserListProvider
    Property UserFilter As String
    Function LoadUsers() As List(Of UserModel)
End Interface
''' <summary>
''' FormatDeviceEndpoint turns a subnet and a port into one string, while ScanDevices takes no
''' input.
''' </summary>
Interface IFoundDeviceScanner
    Function FormatDeviceEndpoint(ByVal subNet As String, ByVal port As Integer) As String
    Function ScanDevices() As List(Of FoundDeviceModel)
End Interface
''' <summary>
''' Parameters are read as a list of models but written one key and string value at a time.
''' </summary>
Interface IServerParameterProvider
    Function GetServerParameters() As List(Of ServerParameterModel)
    Sub SetServerParameter(ByVal key As String, ByVal value As String)
End Interface
''' <summary>
''' The typed setters (Integer, Boolean, String) sit beside GetRequestParameters, which returns
''' values as Object. SetConnectionOptions has two overloads: one sets a single key with a default
''' and an encrypted flag, and the other takes a whole dictionary.
''' </summary>
Public Interface IDeviceCommandSink
    Function GetRequestParameters() As Dictionary(Of String, Object)
    Sub SetIntParameter(ByVal key As String, ByVal value As Integer)
    Sub SetFlag(ByVal value As Boolean)
    Sub SetStringParameter(ByVal key As String, ByVal value As String)
    Sub SetConnectionOptions(ByVal key As String, ByVal value As String, ByVal defaultValue As Integer, ByVal encrypted As Boolean)
    Sub SetConnectionOptions(ByVal values As Dictionary(Of String, Object))
End Interface

''' <summary>
''' Members are used under the names as they stand: four properties and one plain EventHandler
''' event.
''' </summary>
Interface IPageItemView
    Property bhe As String
    Property bhf As Boolean
    Property bhg As List(Of String)
    Property bhh As Boolean

    Event bhi As EventHandler
End Interface

''' <summary>
''' Holds fields for a file path, a SQL Server login and a local server side by side.
''' ConnectionLabel and ConnectionHint are read-only, so callers can only read them from the view.
''' </summary>
Interface IDatabaseConnectionView
    Property StatusMessage As String
    Property IsConfirmed As Boolean
    Property DatabaseType As DatabaseTypes
    Property AccessDatabasePath As String
    Property SqlServerName As String
    Property SqlDataName As String
    Property SqlUserID As String
    Property SqlPassword As String
    Property ConnectionSqlType As ConnSQLTypes
    Property LocalServerName As String
    Property LocalDataName As String
    ReadOnly Property ConnectionLabel As String
    ReadOnly Property ConnectionHint As String
    Event ExecuteRequested As EventHandler
    Event PathRequested As EventHandler
End Interface

''' <summary>
''' The many Enabled flags, delays and indexes are plain properties, so callers read and write them
''' one by one. Some events use EventHandler and others EventHandler(Of EventArgs); these share a
''' signature but are separate delegate types.
''' </summary>
Interface ITreeEditorView
    Property CurrentKey As String
    Property IsModified As Boolean
    Property StatusIndex As Integer
    Property AttLogEnabled As Boolean
    Property OpLogEnabled As Boolean
    Property AttPhotoEnabled As Boolean
    Property EnrollUserEnabled As Boolean
    Property ChgUserEnabled As Boolean
    Property EnrollFPEnabled As Boolean
    Property ChgFPEnabled As Boolean
    Property FPImgEnabled As Boolean
    Property FaceEnabled As Boolean
    Property UserPicEnabled As Boolean
    Property WorkcodeEnabled As Boolean
    Property ComparisonPhotoEnabled As Boolean
    Property LastRecordDate As DateTime
    Property ErrorDelay As Integer
    Property Delay As Integer
    Property CycleReload As Integer
    Property TimeZoneIndex As Integer
    Property RegDataPriorityIndex As Integer
    Property DoRestart As Boolean
    ''' <summary>
    ''' SerialNumber is WriteOnly, so callers that need the serial number must keep their own copy.
    ''' </summary>
    WriteOnly Property SerialNumber As String
    ''' <summary>
    ''' Readable and writable, unlike SerialNumber below it.
    ''' </summary>
    Property SelectedNode As KryptonTreeNode
    Event NodeSelected As EventHandler(Of TreeViewEventArgs)
    Event UpdateParamsRequested As EventHandler
    Event AddMacRequested As EventHandler
    Event AddProductionTimeRequested As EventHandler
    Event DeleteRequested As EventHandler
    Event OnlineLicenseRequested As EventHandler
    Event OfflineLicenseRequested As EventHandler
    Event AllOnlineLicenseRequested As EventHandler
    Event ConnectAllRequested As EventHandler
    Event DisconnectAllRequested As EventHandler(Of EventArgs)
    Event AddOtherParameterRequested As EventHandler(Of EventArgs)
    Event DeleteAllCommandRequested As EventHandler(Of EventArgs)
End Interface
''' <summary>
''' Exposes Cursor and IsBound as settable state. UsersSelected carries its data in UsersEventArgs
''' rather than plain EventArgs.
''' </summary>
Interface IBindingView
    Property Cursor As Cursor
    Property BindingKey As String
    Property IsBound As Boolean
    Event NodeSelected As EventHandler(Of TreeViewEventArgs)
    Event ReloadRequested As EventHandler(Of EventArgs)
    Event UsersSelected As EventHandler(Of UsersEventArgs)
End Interface

Interface IListViewItemView
    Property bjn As String
    Property bjo As Boolean
    Property bjp As String
    Property bjq As String
    Property bjr As Boolean
    Event bjs As EventHandler
End Interface

Interface IEditableItem
    Property SysLoading As String
    Property IsFirstLoad As Boolean
End Interface

Interface IDeviceFormView
    Property bjv As Boolean
    Property bjw As String
    Property bjx As Boolean
    Property bjy As String
    Property bjz As String
    Property bka As String
    Event bkb As EventHandler
    Event bkc As EventHandler
    Event bkd As EventHandler
End Interface

''' <summary>
''' Colours are exchanged as strings, not Color values, so any conversion is up to the code on each
''' side. OriginalPath and PathChanged sit beside PathLocal, so the earlier path can be kept
''' alongside the current one.
''' </summary>
Interface IConnectionConfigView
    Property OriginalPath As String
    Property PathChanged As Boolean
    Property OptionByFolder As Boolean
    Property PathLocal As String
    Property ColorOperation As String
    Property ColorOperationLog As String
    Property ColorError As String
    Property ColorUserInfo As String
    Property ColorRegistedData As String
    Property AttlogColorHtml As String
    Property CreateCmdColorHtml As String
    Property SendCmdColorHtml As String
    Property LimitedCpuCount As Integer
    Property ResultCmdColorHtml As String
    Event SelectedPathChanged As EventHandler
    Event SelectedColorChanged As EventHandler
End Interface

''' <summary>
''' Port, buffer size and the timeouts are Integer, and this contract states no range for them.
''' </summary>
Interface IPageSettingsView
    Property CodeID As String
    Property IsVisible As Boolean
    Property AutoStartServerWhenStartWindows As Boolean
    Property NetAddress As String
    Property TCPPort As Integer
    Property KeyMac As String
    Property SelectedGroupSync As Boolean
    Property BufferSize As Integer
    Property ReceiveTimeout As Integer
    Property SendTimeout As Integer
    Property UpdateCloudServerInfo As Boolean
    Property UserFullCodeLength As Integer
    Property TimeOutWebsocketEnabled As Boolean
    Property AlwaysUpdateUserFullCode As Boolean
    Event ExecuteClicked As EventHandler
    Event ClosingClicked As EventHandler
    Event GetIPClicked As EventHandler
End Interface

''' <summary>
''' Declared Public, like IDeviceCommandSink and the two string interfaces below. When windowsAuth
''' is omitted from FindEntityIn, it is True.
''' </summary>
Public Interface IEntityResolver
    Function LookupName(ByVal databaseName As String) As String
    Function FormatEntity(ByVal mainDatabaseModel As EntityKey) As String
    Function FindEntity(ByVal databaseName As String) As EntityKey
    Function FindEntityIn(ByVal databaseName As String, ByVal sqlServerAddress As String, Optional ByVal windowsAuth As Boolean = True) As EntityRecord
End Interface

Public Interface IStringTransformer
    Function TrimValue(ByVal databaseName As String) As String
End Interface

''' <summary>
''' Format has two overloads; the second takes an extra substitute string.
''' </summary>
Public Interface IStringFormatter
    Function Normalize(ByVal databaseName As String) As String
    Function Format(ByVal tranSql As String) As String
    Function Format(ByVal tranSql As String, ByVal substitute As String) As String
    Function Encode(ByVal databaseName As String) As String
    Function FormatNumber(ByVal user_count As Integer) As String
    Function Decode(ByVal databaseName As String) As String
End Interface

''' <summary>
''' Each member has an explicit value, so reordering members does not change the integer behind any
''' of them.
''' </summary>
Enum ExportFormat As Integer
    Csv = 0
    Json = 1
    Xml = 2
    Binary = 3
End Enum

''' <summary>
''' Numbering starts at 2, so the default value 0 of a ScanMode variable matches none of these
''' names.
''' </summary>
Enum ScanMode As Integer
    Quick = 2
    Full = 3
    Deep = 4
End Enum

''' <summary>
''' Error is bracketed because it is a Visual Basic keyword; the member is still named Error.
''' </summary>
Enum LogLevel As Integer
    Info = 0
    Warning = 1
    [Error] = 2
End Enum

Partial Class LocalDeviceRepository
    Inherits DeviceDataRepository
    Implements IOptionStore

    ''' <summary>
    ''' Runs once, before the first instance is created or shared member used, and calls these seven
    ''' routines in exactly this order. If any of them throws, the type fails to initialize and
    ''' stays unusable for the rest of the process.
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

    ''' <summary>
    ''' Passes the serial number and data folder straight to DeviceDataRepository and keeps no state
    ''' of its own.
    ''' </summary>
    Public Sub New(SN As String, LorbeTroProxyDataDirectory As String)
        MyBase.New(SN, LorbeTroProxyDataDirectory)
    End Sub

End Class
#Enable Warning BC42105, BC42106, BC42107
