' Opens the base repository on AppState._mainDatabase and also keeps a DeviceLogRepository built
' from dataPath, along with dataPath itself.
Imports LorbeTro.MainDatabase

Friend Class LegacyDatabaseRepository
    Inherits MainDatabaseRepository

    Private ReadOnly _deviceLog As DeviceLogRepository
    Private _dataPath As String

    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <param name="dataPath">数据库文件路径</param>
    Public Sub New(dataPath As String)
        MyBase.New(AppState._mainDatabase)

        _deviceLog = New DeviceLogRepository(dataPath)
        _dataPath = dataPath
    End Sub

End Class
