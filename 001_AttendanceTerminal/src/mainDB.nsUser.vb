Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class UserQueueRepository
    Inherits MainDatabaseRepository
    Implements IUserPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        ' The main database path is taken once, here, from shared state.
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(34988) <> 0
        ' Separate locks for the queue and for writes; code holding both must take them in one
        ' fixed order.
        _queueLock = New Object
        _writeLock = New Object
        ' Each entry is a batch of staff records, taken out in arrival order.
        _queue = New Queue(Of List(Of UserModel))()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private _queue As Queue(Of List(Of UserModel))

End Class
