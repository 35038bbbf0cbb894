Imports System.IO
Imports LorbeTro.DeviceCommand
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports LorbeTro.Utils
Imports Xunit

''' <summary>
''' A Command on a terminal's file, beside the DeviceDataRepository that 001 opens on the same file.
''' </summary>
Public Class CommandTests
    Implements IDisposable

    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), "cmdtests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Repo As DeviceDataRepository
    Private ReadOnly m_Command As ICommand

    Public Sub New()
        m_Repo = New DeviceDataRepository("T1", m_Folder)
        m_Command = New Command("T1", m_Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Folder, True)
    End Sub

    Private Function Rows() As List(Of CommandEventModel)
        Return Tranfer.ConvertDataTable(Of CommandEventModel)(m_Repo.GetTableByStr("Command", "Select ID, CommandGroup, BioIndex, IsFP, CAST(CommandValue AS TEXT) AS CommandValue From Command Order By ID"))
    End Function

    <Fact>
    Public Sub EachCommandIsOneRowInTheTerminalsGrammar()
        Dim user = m_Command.CreateCommandUser(New UserModel With {.Pin = "1", .Name = "Ann", .Pri = 14, .Passwd = "", .Card = "123", .Grp = 1, .TZ = "0000000000000000", .Verify = 0, .ViceCard = ""},
                                              New RegisterModel With {.IsFP = True}, True)
        m_Command.CreateCommandDeleteFP("1", 3)
        m_Command.CreateCommandByTime(CommandsType.QueryAttLog, "2024-01-01 00:00:00", "2024-01-31 23:59:59")
        m_Command.CreateControlCommand(CommandsType.Reboot)

        Dim t = vbTab
        Assert.Equal({$"C:1:DATA UPDATE USERINFO PIN=1{t}Name=Ann{t}Pri=14{t}Passwd={t}Card=123{t}Grp=1{t}TZ=0000000000000000{t}Verify=0{t}ViceCard=",
                      $"C:2:DATA DELETE FINGERTMP PIN=1{t}FID=3",
                      $"C:3:DATA QUERY ATTLOG StartTime=2024-01-01 00:00:00{t}EndTime=2024-01-31 23:59:59",
                      "C:4:REBOOT"}, Rows().Select(Function(r) r.CommandValue).ToArray())
        Dim first = Rows()(0)
        Assert.Equal(user.CommandValue, first.CommandValue)
        Assert.True(first.IsFP)
        Assert.Equal(1, first.CommandGroup)
        Assert.Equal(3, Rows()(1).BioIndex)

        m_Command.DeleteAllCommands()
        Assert.Empty(Rows())
        ' An emptied table hands its IDs out again from 1.
        Assert.Equal("C:1:INFO", m_Command.CreateControlCommand(CommandsType.Info).CommandValue)
    End Sub

    <Fact>
    Public Sub OptionsAreReadAndStampsReset()
        Assert.Equal(New Version(2, 3, 0), m_Command.PushVer)
        m_Repo.SaveOption("Stamp", "9999", False)
        m_Command.ResetStamp()
        Assert.Equal("0", m_Repo.GetOptionValue("Stamp", False))
        Assert.False(m_Command.FingerFunOn())
    End Sub

End Class
