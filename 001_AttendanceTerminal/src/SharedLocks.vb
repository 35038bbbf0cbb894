''' <summary>
''' Holds five private lock objects, each created once when the module initializes.
''' </summary>
Friend Module SharedLocks

    Private _readLock As Object = New Object
    Private _writeLock As Object = New Object
    Private _queueLock As Object = New Object
    Private _fileLock As Object = New Object
    Private _logLock As Object = New Object

End Module
