Namespace LorbeTro.Models
    ''' <summary>
    ''' The fields of an attendance record that go to the main database.
    ''' </summary>
    Partial Public Class AttLogModel
        Public Property Pin As String
        Public Property TimeStr As String
        Public Property Status As Integer
        Public Property Verify As Integer
        Public Property Workcode As Integer
    End Class

    ''' <summary>
    ''' A row of the main database's Machines: the terminal's serial number, and the address that
    ''' the terminal maker's SDK polls it at.
    ''' </summary>
    Partial Public Class MachineModel
        Public Property SerialNumber As String
        Public Property IPAddress As String
        Public Property Port As Integer
    End Class
End Namespace
