Imports System.Threading
Imports LorbeTro.MainDatabase

Partial Friend Class PeriodicSyncRepository
    Inherits MainDatabaseRepository

    Private _enabled As Boolean
    Private _interval As Integer
    Private _lastRunTime As Date
    Private _nextRunTime As Date
    Private _tableName As String
    Private _keyField As String
    Private _filterText As String
    Private _batchSize As Integer
    Private _sourceName As String
    Private _targetName As String
    Private _statusText As String
    Private _isBusy As Boolean
    Private _hasChanges As Boolean
    Private _errorCount As Integer
    Private _lastError As String
    Private _userTable As String
    Private _templateTable As String
    Private _photoTable As String
    Private _syncUsers As Boolean
    Private _syncTemplates As Boolean
    Private _syncPhotos As Boolean
    Private _syncLogs As Boolean

    Public Sub New()
        MyBase.New(AppState._mainDatabase)
        ' The interval is taken as a raw runtime value; its unit depends on how PeriodicLoop
        ' uses it.
        _interval = EmbeddedPayload.mg(36784)
        _enabled = EmbeddedPayload.mg(36788) <> 0
        ' The thread is created but not started, so the owner must call Start. ServerHost starts
        ' it as a background thread, so it does not keep the process alive.
        NewThread = New Thread(AddressOf PeriodicLoop)
    End Sub

    Public Property NewThread As Thread

    Public Property Host As ServerHost

    ''' <summary>
    ''' While the periodic sync is on and the server runs, runs a sync (SyncWorker) every _interval
    ''' minutes, the first one an interval after the start, which has its own.
    ''' </summary>
    Private Sub PeriodicLoop()
        If Not _enabled Then Return
        Host.Report("RequestColor", $"Periodic sync started: every {_interval} minutes")
        _nextRunTime = Now.AddMinutes(_interval)
        Do While Host.IsRunning
            If Now >= _nextRunTime Then
                _lastRunTime = Now
                _nextRunTime = _lastRunTime.AddMinutes(_interval)
                Dim sync As New SyncWorker With {.Host = Host}
                sync.NewThread.Start()
                sync.NewThread.Join()
            End If
            Thread.Sleep(1000)
        Loop
    End Sub

End Class
