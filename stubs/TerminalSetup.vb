' Stand-in for an attendance terminal's network setup (the terminal is a device these machines
' lack): hands the terminal the address of the server it pushes to, as plain text lines over TCP
' to its setup port (the appSetting TerminalPort, else 4370), and tells whether the terminal took it.
Imports System.Configuration
Imports System.Net.Sockets

Public Class TerminalSetup
    Public Shared Property Port As Integer = CInt(If(ConfigurationManager.AppSettings("TerminalPort"), "4370"))

    Public Shared Function SetServerAddress(terminalAddress As String, serverAddress As String, serverPort As Integer) As Boolean
        Try
            Using client As New TcpClient()
                If Not client.ConnectAsync(terminalAddress, Port).Wait(2000) Then Return False
                Using writer As New IO.StreamWriter(client.GetStream())
                    writer.Write($"ServerAddress={serverAddress}{vbLf}ServerPort={serverPort}{vbLf}")
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
