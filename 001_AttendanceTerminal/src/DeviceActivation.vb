''' <summary>
''' A plain data holder: ID starts at zero and both codes start as Nothing until they are assigned.
''' </summary>
Friend Class DeviceActivation

    ''' <summary>
    ''' 主键编号
    ''' </summary>
    Public Property ID As Integer

    ''' <summary>
    ''' 设备码
    ''' </summary>
    Public Property DeviceCode As String

    ''' <summary>
    ''' 应用码
    ''' </summary>
    Public Property ActivatedCode As String

End Class
