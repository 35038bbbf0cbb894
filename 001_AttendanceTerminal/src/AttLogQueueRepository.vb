' Buffers attendance logs pushed with a terminal's serial number and hands each batch to Write for
' the AttLog table. Push passes the pair, the queue, its lock, the busy flag and Drain to Enqueue.
' Drain takes pairs back through Dequeue until it returns False. Host goes to Write with every
' batch and stays Nothing until a caller sets it.
Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class AttLogQueueRepository
    Inherits MainDatabaseRepository
    Implements IAttLogPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(32308) <> 0
        _queueLock = New Object
        _writeLock = New Object
        _queue = New Queue(Of KeyValuePair(Of String, List(Of AttLogModel)))()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private ReadOnly _queue As Queue(Of KeyValuePair(Of String, List(Of AttLogModel)))

    Public Property Host As ServerHost

    Public Sub Push(serialNumber As String, logs As List(Of AttLogModel)) Implements IAttLogPush.Push
        Enqueue(_queue, _queueLock, _isBusy, New KeyValuePair(Of String, List(Of AttLogModel))(serialNumber, logs), AddressOf Drain)
    End Sub

    Private Sub Drain(state As Object)
        ' Only one Drain writes at a time; a second one waits here rather than interleaving its
        ' rows.
        SyncLock _writeLock
            Dim batch As KeyValuePair(Of String, List(Of AttLogModel)) = Nothing
            Do While Dequeue(_queue, _queueLock, _isBusy, batch)
                ' Each row starts with the batch's serial number: a batch of ("A1", log with Pin
                ' "5") gives {"A1", "5", TimeStr, Status, Verify, Workcode}, matching the column
                ' names by position.
                Write(Me, Host, "AttlogColor", "AttLog", {"SN", "Pin", "TimeStr", "Status", "Verify", "Workcode"}, 3,
                      batch.Value.Select(Function(log) New Object() {batch.Key, log.Pin, log.TimeStr, log.Status, log.Verify, log.Workcode}))
            Loop
        End SyncLock
    End Sub

End Class
