Imports System.Threading
Imports LorbeTro.MainDatabase

''' <summary>
''' The steps that the queues to the main database share. A queue is idle until its first push, which
''' starts a drain on the thread pool; the drain takes the entries out in arrival order until the
''' queue is empty, and the queue is idle again. A drain holds the queue's write lock and takes the
''' queue lock inside it, never the other way round.
''' </summary>
Friend Module MainDatabaseQueue

    Friend Sub Enqueue(Of T)(queue As Queue(Of T), queueLock As Object, ByRef isBusy As Boolean, entry As T, drain As WaitCallback)
        SyncLock queueLock
            queue.Enqueue(entry)
            If isBusy Then Return
            isBusy = True
        End SyncLock
        ThreadPool.QueueUserWorkItem(drain)
    End Sub

    Friend Function Dequeue(Of T)(queue As Queue(Of T), queueLock As Object, ByRef isBusy As Boolean, ByRef entry As T) As Boolean
        SyncLock queueLock
            isBusy = queue.Count > 0
            If isBusy Then entry = queue.Dequeue()
            Return isBusy
        End SyncLock
    End Function

    ''' <summary>
    ''' Writes the rows to the table, each in place of the row that has its values in the first
    ''' keys columns, and reports it in colour. When the main database cannot be reached the failure
    ''' is reported and the rows are dropped; the terminal's own file keeps them.
    ''' </summary>
    Friend Sub Write(database As MainDatabaseRepository, host As ServerHost, colour As String, table As String, columns As String(), keys As Integer, rows As IEnumerable(Of Object()))
        Try
            Dim count = 0
            For Each row In rows
                database.Delete(table, columns.Take(keys).ToArray(), Enumerable.Repeat("=", keys).ToArray(), row.Take(keys).ToArray())
                count += database.AddNew(table, columns, row)
            Next
            host.Report(colour, $"Main database: {count} rows written to {table}")
        Catch ex As Exception
            host.Report("ErrorColor", $"Main database: {table} not written: {ex.Message}")
        End Try
    End Sub

End Module
