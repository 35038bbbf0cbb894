Imports LorbeTro.Utils
Imports Xunit

Public Class UtilsTests

    <Fact>
    Public Sub CheckParsesTheWayItsCallersRelyOn()
        Assert.True(Check.ParserBool("1"))
        Assert.True(Check.ParserBool("True"))
        Assert.False(Check.ParserBool("abc"))
        Assert.Equal(0, Check.ParserInt("12a"))
        Assert.True(Check.ValidateIPv4("127.0.0.1"))
        Assert.False(Check.ValidateIPv4("127.0.0.256"))
        Assert.True(Check.IsValid_MAC_Address("00-1A-2B-3C-4D-5E"))
        Assert.False(Check.IsValid_MAC_Address("001A2B3C4D5"))
    End Sub

End Class
