' Stand-in for the terminal maker's SDK (zkemkeeper, a COM library these machines cannot have),
' with the members that ZkemMachineModel.Poll calls. No device is rebuilt: Connect_Net opens a TCP
' connection to the terminal's address, and as the terminal's own protocol is not spoken, there are
' no attendance records to read.
Namespace zkemkeeper
    Public Class CZKEMClass

        Private _client As System.Net.Sockets.TcpClient

        Public Function Connect_Net(IPAdd As String, Port As Integer) As Boolean
            _client = New System.Net.Sockets.TcpClient
            Try
                Return _client.ConnectAsync(IPAdd, Port).Wait(3000)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function ReadGeneralLogData(dwMachineNumber As Integer) As Boolean
            Return False
        End Function

        Public Function SSR_GetGeneralLogData(dwMachineNumber As Integer, ByRef dwEnrollNumber As String, ByRef dwVerifyMode As Integer,
                                              ByRef dwInOutMode As Integer, ByRef dwYear As Integer, ByRef dwMonth As Integer, ByRef dwDay As Integer,
                                              ByRef dwHour As Integer, ByRef dwMinute As Integer, ByRef dwSecond As Integer, ByRef dwWorkCode As Integer) As Boolean
            Return False
        End Function

        Public Sub Disconnect()
            _client?.Close()
        End Sub

    End Class
End Namespace
