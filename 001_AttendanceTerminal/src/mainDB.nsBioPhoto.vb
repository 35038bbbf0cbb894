Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class BioPhotoQueueRepository
    Inherits MainDatabaseRepository
    Implements IBioPhotoPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        ' The main database path is taken once, here, from shared state.
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(33220) <> 0
        ' Separate locks for the queue and for writes; code holding both must take them in one
        ' fixed order.
        _queueLock = New Object
        _writeLock = New Object
        ' Photos are queued one at a time, not in batches.
        _queue = New Queue(Of BioPhotoModel)()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private _queue As Queue(Of BioPhotoModel)

End Class
