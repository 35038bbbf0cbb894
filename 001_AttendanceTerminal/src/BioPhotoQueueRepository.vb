' Queues biometric photos one at a time and hands each to Write as a single row of the BioPhoto
' table. Push passes the photo, the queue, its lock, the busy flag and Drain to Enqueue. Drain
' holds _writeLock and takes photos back through Dequeue until it returns False.
Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class BioPhotoQueueRepository
    Inherits MainDatabaseRepository
    Implements IBioPhotoPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(33220) <> 0
        _queueLock = New Object
        _writeLock = New Object
        _queue = New Queue(Of BioPhotoModel)()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private _queue As Queue(Of BioPhotoModel)

    Public Property Host As ServerHost

    Public Sub Push(photo As BioPhotoModel) Implements IBioPhotoPush.Push
        Enqueue(_queue, _queueLock, _isBusy, photo, AddressOf Drain)
    End Sub

    Private Sub Drain(state As Object)
        SyncLock _writeLock
            Dim photo As BioPhotoModel = Nothing
            Do While Dequeue(_queue, _queueLock, _isBusy, photo)
                ' BioType goes through CInt, so the row holds an Integer; the values follow the
                ' column names position by position.
                Write(Me, Host, "RegisteredDataColor", "BioPhoto", {"Pin", "BioType", "FileName", "BioSize", "BioContent"}, 2,
                      {New Object() {photo.Pin, CInt(photo.BioType), photo.FileName, photo.BioSize, photo.BioContent}})
            Loop
        End SyncLock
    End Sub

End Class
