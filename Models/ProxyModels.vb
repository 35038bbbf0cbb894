Namespace LorbeTro.Models
    ''' <summary>
    ''' One attendance record of a terminal (its AttLog table).
    ''' </summary>
    Public Class AttLogModel
    End Class

    ''' <summary>
    ''' A unified template (BIODATA), as the BioTemplate table holds it.
    ''' </summary>
    Public Class UnifiedTemplateModel
        Inherits BioTemplateModel
    End Class

    ''' <summary>
    ''' A terminal of the main database; MachineID is its machine number.
    ''' </summary>
    Public Class MachineModel
        Public Property MachineID As Integer
    End Class

    Public Class MultiBioSupportModel
    End Class

    Public Class BiometricVersionModel
    End Class

    ''' <summary>
    ''' A terminal's result for one command (/iclock/devicecmd: "ID=1&amp;Return=0&amp;CMD=DATA").
    ''' </summary>
    Public Class ReplyCommandModel
        Public Property ID As Integer
        Public Property [Return] As Integer
        Public Property CMD As String
    End Class

    Public Class SyncGroupModel
    End Class

    Public Class SyncPrivilegeModel
    End Class
End Namespace
