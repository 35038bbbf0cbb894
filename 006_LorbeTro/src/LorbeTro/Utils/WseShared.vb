Imports System.IO

Namespace LorbeTro.Utils
Public Module WseShared

    ''' <summary>
    ''' The CPU use, in percent, above which the data calls wait. The host sets it from its
    ''' "LimitedCPU" parameter; until then 100, so that a fresh start never waits.
    ''' </summary>
    Public Property LimitedCPU As Integer = 100

    Private ReadOnly _sampleLock As New Object
    Private _lastBusy, _lastTotal As Long
    Private _lastSample As Date = Date.MinValue
    Private _usage As Integer

    ''' <summary>
    ''' The whole machine's CPU use, in percent, between two readings of /proc/stat at least half a
    ''' second apart. 0 until there are two readings, or where /proc/stat cannot be read.
    ''' </summary>
    Public ReadOnly Property CpuUsageTotal As Integer
        Get
            SyncLock _sampleLock
                If (Now - _lastSample).TotalMilliseconds >= 500 Then
                    _lastSample = Now
                    Try
                        ' cpu  user nice system idle iowait irq softirq steal ...
                        Dim fields = File.ReadLines("/proc/stat").First().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Skip(1).Select(Function(f) CLng(f)).ToArray()
                        Dim total = fields.Take(8).Sum()
                        Dim busy = total - fields(3) - fields(4)
                        If _lastTotal > 0 AndAlso total > _lastTotal Then
                            _usage = CInt(100 * (busy - _lastBusy) / (total - _lastTotal))
                        End If
                        _lastBusy = busy
                        _lastTotal = total
                    Catch ex As Exception
                        _usage = 0
                    End Try
                End If
                Return _usage
            End SyncLock
        End Get
    End Property

End Module
End Namespace
