Imports System.IO
Imports LorbeTro.Models

''' <summary>
''' What the proxy's parts share. The data folder comes from the program's setting DataDirectory
''' (LorbeTroProxy.exe.config); the main database is resolved from the proxy's own store by
''' ProxyMainRepository.
''' </summary>
Public Class AppState

    ''' <summary>
    ''' The data folder: one folder per terminal, each holding the terminal's SQLite file.
    ''' </summary>
    Public Shared _databasePath As String = If(My.Settings.DataDirectory <> "", My.Settings.DataDirectory,
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "LorbeTroProxy"))

    ''' <summary>
    ''' The folder of the proxy's own store (ProxyDataRepository): the data folder, where the
    ''' manager finds it too.
    ''' </summary>
    Public Shared _proxyStorePath As String = _databasePath

    Public Shared _mainDatabase As MainDatabaseModel

End Class
