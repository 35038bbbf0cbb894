Imports LorbeTro.Models

Friend Class ZkemMachineModel
    Inherits MachineModel

    Private _device As zkemkeeper.CZKEMClass

    Public Sub New()
        ' The base constructor runs first, so this assignment replaces any MachineID set
        ' there.
        MyBase.MachineID = EmbeddedPayload.mg(37112)
    End Sub

End Class
