Imports System.Security.Cryptography
Imports System.IO.Compression

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("Tests")>

''' <summary>
''' IsInitialized is Shared, so one flag is shared by all code in the AppDomain; it reads False
''' until assigned.
''' </summary>
Class AppState

    Friend Shared IsInitialized As Boolean

    ''' <summary>
    ''' The proxy's settings file, beside this program (both are installed in one folder): its
    ''' DataDirectory setting names the data folder for both programs, empty for the default.
    ''' </summary>
    Friend Shared ProxyConfigFile As String = IO.Path.Combine(Application.StartupPath, "LorbeTroProxy.exe.config")

    ''' <summary>
    ''' The proxy's data folder: one folder per terminal and the proxy's own store
    ''' (ProxyDataRepository), by default LorbeTroProxy in the user's home as the proxy has it.
    ''' </summary>
    Friend Shared DataDirectory As String = DataFolder(ConfiguredDataDirectory())

    Private Shared Function DataFolder(setting As String) As String
        Return If(setting <> "", setting, IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "LorbeTroProxy"))
    End Function

    Private Shared Function DataDirectorySetting(config As XDocument) As XElement
        Return config.Descendants("setting").First(Function(s) s.@name = "DataDirectory").<value>.First()
    End Function

    ''' <summary>The folder that the proxy's settings file names ("" for the default).</summary>
    Friend Shared Function ConfiguredDataDirectory() As String
        Return If(IO.File.Exists(ProxyConfigFile), DataDirectorySetting(XDocument.Load(ProxyConfigFile)).Value, "")
    End Function

    ''' <summary>
    ''' Names folder ("" for the default) in the proxy's settings file, and uses it here, once the
    ''' proxy's store opened there: a folder that cannot hold it throws and leaves the file as it was.
    ''' </summary>
    Friend Shared Sub SetDataDirectory(folder As String)
        Dim store As New LorbeTro.LocalDatabase.ProxyDataRepository(DataFolder(folder))
        Dim config = XDocument.Load(ProxyConfigFile)
        DataDirectorySetting(config).Value = folder
        config.Save(ProxyConfigFile)
        DataDirectory = DataFolder(folder)
    End Sub

End Class
