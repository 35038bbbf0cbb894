''' <summary>
''' Keeps the shared list of connected managers and the lock DropGone takes.
''' </summary>
Friend Module ManagerRegistry

    Friend Managers As New List(Of IManagerSocket)
    Private ReadOnly _syncRoot As New Object

End Module
