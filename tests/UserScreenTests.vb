Imports System.IO
Imports Activation
Imports LorbeTro.DeviceCommand
Imports LorbeTro.Models
Imports Xunit

''' <summary>
''' The user screens' jobs (issue 10) through the classes their forms call, since the forms need a
''' display: DeviceUserRepository over a terminal's file, and Command for what they queue.
''' </summary>
Public Class UserScreenTests
    Implements IDisposable

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "UserScreenTests-" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Directory.Exists(_dir) Then Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' A terminal's file as the proxy stores uploads: users 1 Anna, 2 Bob, 3 Carl (cards 1001..1003);
    ''' user n has fingers 0 to n, and user 3 a face too.
    ''' </summary>
    Private Function Terminal(sn As String) As DeviceUserRepository
        Dim users As New DeviceUserRepository(sn, _dir)
        For i = 1 To 3
            users.AddNew("UserInfo", {"UID", "PIN", "Name", "Pri", "Card"}, {i, CStr(i), {"Anna", "Bob", "Carl"}(i - 1), 0, "100" & i})
            For finger = 0 To i
                users.AddNew("BioTemplate", {"Pin", "BioNo", "BioIndex", "BioType", "MajorVer", "Tmp"}, {CStr(i), finger, 0, CInt(BioTypes.Fingerprint), 12, New Byte() {1, 2}})
            Next
        Next
        users.AddNew("BioTemplate", {"Pin", "BioNo", "BioIndex", "BioType"}, {"3", 0, 0, CInt(BioTypes.VisibleLightFace)})
        Return users
    End Function

    Private Shared Function Pins(users As List(Of UserModel)) As String()
        Return users.Select(Function(u) u.Pin).ToArray()
    End Function

    <Fact>
    Public Sub EnrollUserListsTheUsersAndTheSelectedUsersBiometricData()
        Dim users As IUserRepository = Terminal("T1")
        Assert.Equal({"1", "2", "3"}, Pins(users.GetUsers()))
        Assert.Equal("Bob", users.GetUsers()(1).Name)
        Dim bob = users.LoadUser("2")
        Assert.Equal({0, 1, 2}, bob.Fingers)
        Assert.False(bob.HasFace)
        Assert.True(users.LoadUser("3").HasFace)
        Assert.Equal(3, users.GetBioDataEvents("2").Count)
    End Sub

    <Fact>
    Public Sub FindNarrowsByTheTickedOptionsAndAnEmptyBoxFindsAll()
        Dim users As IUserListProvider = Terminal("T1")
        users.UserFilter = "bo"
        Assert.Equal({"2"}, Pins(users.LoadUsers()))
        users.UserFilter = "1003"
        Assert.Equal({"3"}, Pins(users.LoadUsers()))
        users.UserFilter = " "
        Assert.Equal(3, users.LoadUsers().Count)
        SettingsAccess.Settings.IsCardNoFind = False
        Try
            users.UserFilter = "1003"
            Assert.Empty(users.LoadUsers())
        Finally
            SettingsAccess.Settings.IsCardNoFind = True
        End Try
    End Sub

    <Fact>
    Public Sub SendingTwoCheckedUsersQueuesTwoUserCommandsOnEachTerminal()
        Dim checkedUsers = Terminal("T1").GetUsers().Take(2).ToList()
        For Each sn In {"T2", "T3"}
            Dim cmd As New Command(sn, _dir)
            For Each user In checkedUsers
                cmd.CreateCommandUser(user, New RegisterModel)
            Next
            Dim queued = cmd.GetTableByStr("Command", "Select CAST(CommandValue AS TEXT) From Command", "CmdType", CInt(CommandsType.UpdateUser))
            Assert.Equal(2, queued.Rows.Count)
            Assert.Contains("PIN=2" & vbTab & "Name=Bob", CStr(queued.Rows(1)(0)))
        Next
    End Sub

    <Fact>
    Public Sub DeletingFingerprintThreeQueuesThatDelete()
        Dim users = Terminal("T1")
        Dim cmd As New Command(users.SerialNumber, _dir)
        cmd.CreateCommandDeleteFP(users.GetUsers()(1).Pin, 3)
        Assert.EndsWith("DATA DELETE FINGERTMP PIN=2" & vbTab & "FID=3", CStr(cmd.GetData("Command", "CAST(CommandValue AS TEXT)")))
    End Sub

End Class
