Imports System.Threading
Imports LorbeTro.Server

Public Class ServerHost

    Private _listener As IWiseListener
    Private _serverThread As Thread
    Private _isRunning As Boolean
    Private _pollingWorker As PollingWorker
    Private _syncWorker As SyncWorker
    Private _periodicSync As PeriodicSyncRepository
    Private _heartbeatWorker As HeartbeatWorker
    ''' <summary>
    ''' Shared, so every ServerHost instance sees one start time.
    ''' </summary>
    Private Shared _startTime As Date

    ''' <summary>
    ''' This thread is not created by ServerHost itself; it stays Nothing until it is assigned.
    ''' </summary>
    Public Property NewThread As Thread
End Class
