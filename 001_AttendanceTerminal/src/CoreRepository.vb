Imports LorbeTro.MainDatabase

Partial Friend Class CoreRepository
    Inherits MainDatabaseRepository
    Implements IDeviceEntry

    Private _session As IMachineSettings

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Public Sub New()
        MyBase.New(AppState._mainDatabase)
    End Sub

    ''' <summary>
    ''' This property implements IDeviceEntry.Session, so callers going through the interface use that
    ''' name. It stays Nothing until it is set.
    ''' </summary>
    Public Property Session As IMachineSettings Implements IDeviceEntry.Session
        Get
            Return _session
        End Get
        Set(value As IMachineSettings)
            _session = value
        End Set
    End Property

End Class
