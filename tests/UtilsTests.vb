Imports System.Net
Imports System.Net.Sockets
Imports LorbeTro.Utils
Imports Xunit

Public Class UtilsTests

    Public Class Shift
        Public Property Name As String
        Public Property Days As List(Of ShiftDay)
    End Class

    Public Class ShiftDay
        Public Property Number As Integer
    End Class

    Private Shared Function NewShift(ParamArray days As Integer()) As Shift
        Return New Shift With {.Days = days.Select(Function(d) New ShiftDay With {.Number = d}).ToList()}
    End Function

    <Fact>
    Public Sub CheckParsesTheWayItsCallersRelyOn()
        Assert.True(Check.ParserBool("1"))
        Assert.True(Check.ParserBool("True"))
        Assert.False(Check.ParserBool("abc"))
        ' The Object overload reads text as the String one does.
        Assert.True(Check.ParserBool(CObj("1")))
        Assert.True(Check.ParserBool(CObj("True")))
        Assert.False(Check.ParserBool(CObj("0")))
        Assert.Equal(0, Check.ParserInt("12a"))
        Assert.True(Check.ValidateIPv4("127.0.0.1"))
        Assert.False(Check.ValidateIPv4("127.0.0.256"))
        Assert.True(Check.IsValid_MAC_Address("00-1A-2B-3C-4D-5E"))
        Assert.False(Check.IsValid_MAC_Address("001A2B3C4D5"))
    End Sub

    <Fact>
    Public Sub Compare2ObjectsIsTrueForADifferenceInAnyElementAndLeavesTheObjectsAsTheyWere()
        Assert.True(Comparing.Compare2Objects(NewShift(1, 2), NewShift(9, 2)))
        Assert.True(Comparing.Compare2Objects(NewShift(1, 2), NewShift(1, 3)))
        Assert.True(Comparing.Compare2Objects(NewShift(1, 2), NewShift(1, 2, 3)))
        Dim other = NewShift(2, 1)
        Assert.False(Comparing.Compare2Objects(NewShift(1, 2), other))
        Assert.Equal(2, other.Days.Count)
        Assert.True(Comparing.Compare2Objects(New Shift With {.Days = New List(Of ShiftDay)}, New Shift With {.Name = "B", .Days = New List(Of ShiftDay)}))
    End Sub

    <Fact>
    Public Sub OneAddressGivesTheRangeOfItsSlash24()
        Assert.Equal("10.1.2.0-10.1.2.255", LANHelper.GetIPRange("10.1.2.3"))
        Assert.Equal("172.16.5.0-172.16.5.255", LANHelper.GetIPRange("172.16.5.4"))
    End Sub

    <Fact>
    Public Sub IsPortOpenGivesUpAtItsTimeoutOnAHostThatDoesNotAnswer()
        ' A listener that accepts nothing: once its queue is full, further connects get no answer.
        Dim listener As New TcpListener(IPAddress.Loopback, 18161)
        listener.Start(1)
        Dim waiting As New List(Of TcpClient)
        Try
            For i = 1 To 4
                Dim client As New TcpClient()
                client.BeginConnect("127.0.0.1", 18161, Nothing, Nothing)
                waiting.Add(client)
            Next
            Threading.Thread.Sleep(500)
            Dim watch = Diagnostics.Stopwatch.StartNew()
            Assert.False(LANHelper.IsPortOpen("127.0.0.1", 18161, 300, 1))
            Assert.True(watch.ElapsedMilliseconds < 5000, watch.ElapsedMilliseconds & " ms")
        Finally
            waiting.ForEach(Sub(c) c.Close())
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ATokenIsReadWithItsKeyOnly()
        Dim key = Text.Encoding.ASCII.GetBytes("0123456789abcdef")
        Dim iv = Text.Encoding.ASCII.GetBytes("fedcba9876543210")
        Dim token = New JWT_AES_CBC With {.Key = key, .IV = iv}.EncryptJWT("PIN=1")
        Assert.Equal("PIN=1", New JWT_AES_CBC With {.Key = key, .IV = iv}.DecryptJWT(token))
        Dim stranger As New JWT_AES_CBC With {.Key = Text.Encoding.ASCII.GetBytes("another key 16 b"), .IV = iv}
        Assert.ThrowsAny(Of Exception)(Function() stranger.DecryptJWT(token))
    End Sub

End Class
