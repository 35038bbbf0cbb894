' Stand-in for 001's hidden value store (EmbeddedPayload.mg, ReadInt32 and atn), whose data the
' first commit does not hold. Each offset that the code reads answers the value its caller needs,
' agreeing with 003's stand-in where both read the same option; any other offset throws.
Friend Module EmbeddedPayload

    Friend Function mg(offset As Integer) As Integer
        Select Case offset
            Case 32308, 32944, 33220, 33416, 33612, 34988 : Return 0  ' each main-database queue starts idle
            Case 30632, 30644 : Return 0                              ' LastEventTime, Delay: stored plain, as 003 stores them
            Case 35452 : Return 1                                     ' SyncWorker on
            Case 36784 : Return 60                                    ' PeriodicSyncRepository interval
            Case 36788 : Return 0                                     ' periodic sync off until set
            Case 36964 : Return 0                                     ' PollingWorker off: no SDK-polled terminal here
            Case 37112 : Return 1                                     ' ZkemMachineModel: machine number 1
        End Select
        Throw New ArgumentOutOfRangeException(NameOf(offset))
    End Function

    Friend Function ReadInt32(offset As Integer) As Integer
        If offset = 28928 Then Return 0                               ' ProductLicense.Flag: no licence
        Throw New ArgumentOutOfRangeException(NameOf(offset))
    End Function

    Friend Function atn(offset As Integer) As Double
        If offset = 30636 Then Return 0                               ' LastEventTime when none is stored: now, as 003's default
        Throw New ArgumentOutOfRangeException(NameOf(offset))
    End Function

End Module
