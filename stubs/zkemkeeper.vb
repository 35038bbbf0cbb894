' Stand-in for the terminal maker's SDK (zkemkeeper, a COM library these machines cannot have): a
' plain class that lets ZkemMachineModel build. No device is rebuilt; the members its callers use
' come with them.
Namespace zkemkeeper
    Public Class CZKEMClass
    End Class
End Namespace
