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
    ''' The proxy's data folder: one folder per terminal and the proxy's own store
    ''' (ProxyDataRepository), by default LorbeTroProxy in the user's home as the proxy has it.
    ''' </summary>
    Friend Shared DataDirectory As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "LorbeTroProxy")

End Class
