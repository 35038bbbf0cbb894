' Queues lists of face templates and hands each list to Write for the Face table. Push passes the
' list, the queue, its lock, the busy flag and Drain to Enqueue. Drain holds _writeLock while it
' takes lists back through Dequeue until it returns False, so two drains never write at once.
Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class FaceQueueRepository
    Inherits MainDatabaseRepository
    Implements IFpPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(33612) <> 0
        _queueLock = New Object
        _writeLock = New Object
        _queue = New Queue(Of List(Of TemplateModel))()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private _queue As Queue(Of List(Of TemplateModel))

    Public Property Host As ServerHost

    Public Sub Push(templates As List(Of TemplateModel)) Implements IFpPush.Push
        Enqueue(_queue, _queueLock, _isBusy, templates, AddressOf Drain)
    End Sub

    Private Sub Drain(state As Object)
        SyncLock _writeLock
            Dim templates As List(Of TemplateModel) = Nothing
            Do While Dequeue(_queue, _queueLock, _isBusy, templates)
                ' Same columns and row shape as the Fingerprint queue; only the table name
                ' differs.
                Write(Me, Host, "RegisteredDataColor", "Face", {"Pin", "TmpIndex", "TmpSize", "Valid", "Tmp"}, 2,
                      templates.Select(Function(t) New Object() {t.Pin, t.TmpIndex, t.TmpSize, t.Valid, t.Tmp}))
            Loop
        End SyncLock
    End Sub

End Class
