Imports LorbeTro.Models

Friend Class SyncDataRepository
    Inherits BaseMainRepository

    ''' <summary>
    ''' These three lists stay Nothing until something assigns them.
    ''' </summary>
    Public Property Machines As List(Of MachineModel)

    Public Property SyncGroups As List(Of SyncGroupModel)

    Public Property SyncPrivileges As List(Of SyncPrivilegeModel)
End Class
