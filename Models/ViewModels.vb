Namespace LorbeTro.Models
    ''' <summary>
    ''' Named by 007's IEntityResolver (ed.vb), which nothing implements or calls.
    ''' </summary>
    Public Class EntityKey
    End Class

    Public Class EntityRecord
    End Class

    ' Placeholders so that ed.vb builds until the device screens (IDeviceService: DeviceRecord,
    ' OnlineDeviceModel) bring their own: delete each here when its own lands.
    Public Class DeviceRecord
    End Class

    Public Class OnlineDeviceModel
    End Class
End Namespace
