Imports System.Security.Cryptography
Imports System.IO.Compression

''' <summary>
''' IsInitialized is Shared, so one flag is shared by all code in the AppDomain; it reads False
''' until assigned.
''' </summary>
Class AppState

    Friend Shared IsInitialized As Boolean

End Class
