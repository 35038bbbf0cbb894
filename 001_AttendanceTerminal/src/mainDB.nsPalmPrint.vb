Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class TemplateBackupQueueRepository
    Inherits MainDatabaseRepository
    Implements IFpPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        ' The main database path is taken once, here, from shared state.
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(33612) <> 0
        ' Separate locks for the queue and for writes; code holding both must take them in one
        ' fixed order.
        _queueLock = New Object
        _writeLock = New Object
        ' Each entry is one batch of templates, taken out in arrival order.
        _queue = New Queue(Of List(Of TemplateModel))()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private _queue As Queue(Of List(Of TemplateModel))

End Class
