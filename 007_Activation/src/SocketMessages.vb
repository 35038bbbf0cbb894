''' <summary>
''' Plain property holders: a byte payload and a string payload that each carry a type tag, a
''' command pairing an action with a device value, and an empty request type.
''' </summary>
Public Class BinaryPayload
    Public Property type As String
    Public Property data As Byte()
End Class

Public Class TextPayload
    ''' <summary>
    ''' Tags the payload "Buffer" and leaves data Nothing until it is set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.type = "Buffer"
    End Sub
    Public Sub New(ByVal data As String)
        MyBase.New()
        Me.type = "Buffer"
        Me.data = data
    End Sub
    Public Property type As String
    Public Property data As String
End Class

Public Class DeviceCommand
    Public Property Action As String
    Public Property DeviceCoded As String
End Class

Public Class PlaceholderRequest
End Class
