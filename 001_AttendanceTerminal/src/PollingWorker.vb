Imports System.Threading
Imports LorbeTro.Utils

Partial Public Class PollingWorker

    Private _enabled As Boolean
    Private _syncRoot As Object

    Public Sub New()
        _enabled = EmbeddedPayload.mg(36964) <> 0
        _syncRoot = New Object
        ' The thread is created but not started; ServerHost starts it as a background thread, so
        ' it does not keep the process alive.
        NewThread = New Thread(AddressOf PollLoop)
    End Sub

    Public Property NewThread As Thread

    Public Property Host As ServerHost

    ''' <summary>
    ''' The terminals polled through the terminal maker's SDK; while there is none, the main
    ''' database's machines that have an IP address.
    ''' </summary>
    Friend ReadOnly Property Machines As New List(Of ZkemMachineModel)

    ''' <summary>
    ''' Every minute while the server runs, reads each terminal's attendance records and hands them
    ''' to the queue to the main database; a terminal that cannot be reached is reported.
    ''' </summary>
    Private Sub PollLoop()
        If Not _enabled Then Return
        Host.Report("RequestColor", "Polling worker started")
        Do While Host.IsRunning
            SyncLock _syncRoot
                Try
                    If Machines.Count = 0 Then Machines.AddRange(Tranfer.ConvertDataTable(Of ZkemMachineModel)(New SyncDataRepository().GetTable("Machines", "*")).Where(Function(m) Not Check.IsNullOrEmpty(m.IPAddress)))
                Catch ex As Exception
                    Host.Report("ErrorColor", "Polling: main database: " & ex.Message)
                End Try
                For Each machine In Machines
                    Dim logs = machine.Poll()
                    If logs Is Nothing Then
                        Host.Report("ErrorColor", $"{machine.SerialNumber} ({machine.IPAddress}:{machine.Port}) not reached")
                        Continue For
                    End If
                    Host.Report("AttlogColor", $"{machine.SerialNumber} ({machine.IPAddress}:{machine.Port}) polled: {logs.Count} attendance records")
                    If logs.Count > 0 Then Host.AttLogQueue.Push(machine.SerialNumber, logs)
                Next
            End SyncLock
            Thread.Sleep(60000)
        Loop
    End Sub

End Class
