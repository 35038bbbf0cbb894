Imports System.IO
Imports System.Threading

' The tests drive the workers through the program's own classes.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Tests")>

Partial Public Class ServerHost

    ''' <summary>
    ''' The queues to the main database that HttpRequestHandler hands each stored upload to.
    ''' </summary>
    Friend AttLogQueue As IAttLogPush, UserQueue As IUserPush, FingerprintQueue As IFpPush, FaceQueue As IFpPush,
        BioDataQueue As IBioDataPush, BioPhotoQueue As IBioPhotoPush

    Friend ReadOnly Property IsRunning As Boolean
        Get
            Return _isRunning
        End Get
    End Property

    ''' <summary>
    ''' The serial numbers of the terminals: the folders of the data folder that hold a terminal's
    ''' file.
    ''' </summary>
    Friend Shared Function Terminals() As List(Of String)
        Return Directory.GetDirectories(AppState._databasePath).Select(Function(folder) Path.GetFileName(folder)).
            Where(Function(sn) File.Exists(Path.Combine(AppState._databasePath, sn, $"SN{sn}.db"))).ToList()
    End Function

    ''' <summary>
    ''' Creates the queues and starts the workers, after ProxyMainRepository has resolved the main
    ''' database that they bind to. The workers end with the server (Stop).
    ''' </summary>
    Private Sub StartWorkers()
        AttLogQueue = New AttLogQueueRepository With {.Host = Me}
        UserQueue = New UserQueueRepository With {.Host = Me}
        FingerprintQueue = New FingerprintQueueRepository With {.Host = Me}
        FaceQueue = New FaceQueueRepository With {.Host = Me}
        BioDataQueue = New UnifiedTemplateQueueRepository With {.Host = Me}
        BioPhotoQueue = New BioPhotoQueueRepository With {.Host = Me}
        _pollingWorker = New PollingWorker With {.Host = Me}
        _syncWorker = New SyncWorker With {.Host = Me}
        _periodicSync = New PeriodicSyncRepository With {.Host = Me}
        _heartbeatWorker = New HeartbeatWorker With {.Host = Me}
        For Each worker In {_pollingWorker.NewThread, _syncWorker.NewThread, _periodicSync.NewThread, _heartbeatWorker.NewThread}
            worker.IsBackground = True
            worker.Start()
        Next
    End Sub

End Class
