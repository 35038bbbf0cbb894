' Queues lists of biometric templates and hands each list to Write for the BioTemplate table. Push
' passes the list, the queue, its lock, the busy flag and Drain to Enqueue. Drain holds _writeLock
' and takes lists back through Dequeue until it returns False, so batches are written one after
' another.
Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class UnifiedTemplateQueueRepository
    Inherits MainDatabaseRepository
    Implements IBioDataPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(32944) <> 0
        _queueLock = New Object
        _writeLock = New Object
        _queue = New Queue(Of List(Of UnifiedTemplateModel))()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private _queue As Queue(Of List(Of UnifiedTemplateModel))

    Public Property Host As ServerHost

    Public Sub Push(templates As List(Of UnifiedTemplateModel)) Implements IBioDataPush.Push
        Enqueue(_queue, _queueLock, _isBusy, templates, AddressOf Drain)
    End Sub

    Private Sub Drain(state As Object)
        SyncLock _writeLock
            Dim templates As List(Of UnifiedTemplateModel) = Nothing
            Do While Dequeue(_queue, _queueLock, _isBusy, templates)
                ' Ten columns and ten values per row, in the same order; BioType is converted with
                ' CInt before it goes in.
                Write(Me, Host, "RegisteredDataColor", "BioTemplate", {"Pin", "BioType", "BioNo", "BioIndex", "Valid", "Duress", "MajorVer", "MinorVer", "BioFormat", "Tmp"}, 4,
                      templates.Select(Function(t) New Object() {t.Pin, CInt(t.BioType), t.BioNo, t.BioIndex, t.Valid, t.Duress, t.MajorVer, t.MinorVer, t.BioFormat, t.Tmp}))
            Loop
        End SyncLock
    End Sub

End Class
