Friend Module PendingItemRegistry

    ''' <summary>
    ''' List(Of T) is not thread-safe, so every thread that adds, removes or enumerates these
    ''' items must hold one common lock.
    ''' </summary>
    Friend PendingItems As New List(Of IWorkerSocket)
    Private ReadOnly _syncRoot As New Object

End Module
