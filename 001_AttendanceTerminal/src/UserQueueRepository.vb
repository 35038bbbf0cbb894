' Queues lists of users and hands each list to Write for the UserInfo table. Push gives Enqueue
' the list with this instance's queue, lock, busy flag and Drain. Drain, under _writeLock, takes
' lists back through Dequeue until it returns False. Host goes to Write with each batch.
Imports LorbeTro.MainDatabase
Imports LorbeTro.Models

Partial Friend Class UserQueueRepository
    Inherits MainDatabaseRepository
    Implements IUserPush

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        MyBase.New(AppState._mainDatabase)

        _isBusy = EmbeddedPayload.mg(34988) <> 0
        _queueLock = New Object
        _writeLock = New Object
        _queue = New Queue(Of List(Of UserModel))()
    End Sub

    Private _queueLock As Object
    Private _writeLock As Object
    Private _isBusy As Boolean
    Private _queue As Queue(Of List(Of UserModel))

    Public Property Host As ServerHost

    Public Sub Push(users As List(Of UserModel)) Implements IUserPush.Push
        Enqueue(_queue, _queueLock, _isBusy, users, AddressOf Drain)
    End Sub

    Private Sub Drain(state As Object)
        SyncLock _writeLock
            Dim users As List(Of UserModel) = Nothing
            Do While Dequeue(_queue, _queueLock, _isBusy, users)
                ' One row per user with Pin first; the values follow the column names position by
                ' position.
                Write(Me, Host, "UserInfoColor", "UserInfo", {"Pin", "Name", "Pri", "Passwd", "Card", "Grp", "TZ", "Verify", "ViceCard"}, 1,
                      users.Select(Function(u) New Object() {u.Pin, u.Name, u.Pri, u.Passwd, u.Card, u.Grp, u.TZ, u.Verify, u.ViceCard}))
            Loop
        End SyncLock
    End Sub

End Class
