' Holds process-wide shared state: a lock object, two capacity limits and two memory streams. All
' of it is set once by the shared constructor.
Imports LorbeTro.Models

Friend Class StreamCache
    ''' <summary>同步锁</summary>
    Private Shared ReadOnly LocalLock As Object

    ''' <summary>默认的缓存容量</summary>
    Private Shared ReadOnly DefaultCapacity As Integer

    ''' <summary>缓存的最大容量</summary>
    Private Shared ReadOnly MaxCapacity As Integer

    Private Shared ReadOnly _ms As System.IO.MemoryStream = Nothing
    Private Shared ReadOnly _videoBuffer As System.IO.MemoryStream = Nothing

    Private Shared ReadOnly PixelByte As Byte

    ''' <summary>
    ''' Runs once, before first use of the class. Shared ReadOnly fields can be assigned only here.
    ''' </summary>
    Shared Sub New()
        StreamCache.DefaultCapacity = Int32.MaxValue
        StreamCache.MaxCapacity = 2882048
        ' Capacity 0 starts the stream empty, and it grows as data is written.
        StreamCache._ms = New System.IO.MemoryStream(0)
        StreamCache._videoBuffer = New System.IO.MemoryStream(0)
        StreamCache.LocalLock = New Object
    End Sub
End Class
