' Reads the main database's Machines, SyncGroup and SyncPrivilege tables into typed lists when
' Load is called.
Imports LorbeTro.Models
Imports LorbeTro.Utils

Friend Class SyncDataRepository
    Inherits BaseMainRepository

    Public Property Machines As List(Of MachineModel)

    Public Property SyncGroups As List(Of SyncGroupModel)

    Public Property SyncPrivileges As List(Of SyncPrivilegeModel)

    ''' <summary>
    ''' Reads the three lists from the main database.
    ''' </summary>
    Public Sub Load()
        ' The lists are Nothing until Load runs. SyncWorker falls back to ServerHost.Terminals()
        ' while Machines is Nothing.
        Machines = Tranfer.ConvertDataTable(Of MachineModel)(GetTable("Machines", "*"))
        SyncGroups = Tranfer.ConvertDataTable(Of SyncGroupModel)(GetTable("SyncGroup", "*"))
        SyncPrivileges = Tranfer.ConvertDataTable(Of SyncPrivilegeModel)(GetTable("SyncPrivilege", "*"))
    End Sub
End Class
