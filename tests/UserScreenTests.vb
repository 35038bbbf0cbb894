Imports System.IO
Imports Activation
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports Xunit

''' <summary>
''' The user screens (issue 10) through their forms, on a data folder of their own with the
''' terminals T1, T2 and T3 as the proxy makes them; the windows need a display (xvfb-run).
''' </summary>
Public Class UserScreenTests
    Inherits DataFolderTests

    ''' <summary>
    ''' T1 holds what the proxy stores from uploads: users 1 Anna, 2 Bob, 3 Carl (cards 1001..1003);
    ''' user n has fingers 0 to n, Bob finger 5 as an FP upload, and Carl a face too. T2 and T3 are empty.
    ''' </summary>
    Public Sub New()
        Dim t1 As New DeviceDataRepository("T1", _dir)
        For i = 1 To 3
            t1.AddNew("UserInfo", {"UID", "PIN", "Name", "Pri", "Card"}, {i, CStr(i), {"Anna", "Bob", "Carl"}(i - 1), 0, "100" & i})
            For finger = 0 To i
                t1.AddNew("BioTemplate", {"Pin", "BioNo", "BioIndex", "BioType", "MajorVer", "Tmp"}, {CStr(i), finger, 0, CInt(BioTypes.Fingerprint), 12, New Byte() {1, 2}})
            Next
        Next
        t1.AddNew("BioTemplate", {"Pin", "BioNo", "BioIndex", "BioType"}, {"3", 0, 0, CInt(BioTypes.VisibleLightFace)})
        t1.AddNew("Fingerprint", {"Pin", "TmpIndex", "TmpSize", "Valid", "Tmp"}, {"2", 5, 4, 1, New Byte() {1, 2}})
        For Each sn In {"T2", "T3"}
            Dim empty As New DeviceDataRepository(sn, _dir)
        Next
    End Sub

    Private Shared Function T1() As TreeNode
        Return New TreeNode("T1") With {.Name = "T1"}
    End Function

    Private Shared Function Pins(grid As DataGridView) As String()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) DirectCast(r.DataBoundItem, UserModel).Pin).ToArray()
    End Function

    Private Function Commands(sn As String) As String()
        Return New DeviceDataRepository(sn, _dir).GetTableByStr("Command", "Select CAST(CommandValue AS TEXT) From Command Order By ID").
            Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    ''' <summary>The user page with T1 picked in its tree.</summary>
    Private Shared Function EnrollT1() As EnrollUserForm
        Dim form As New EnrollUserForm()
        form.Show()
        PumpUntil(Function() form.DevTree.VisibleNodes.Count = 3)
        form.DevTree.tvDev.TreeView.SelectedNode = form.DevTree.VisibleNodes.Single(Function(n) n.Name = "T1")
        Return form
    End Function

    <Fact>
    Public Sub EnrollUserListsTheTerminalsUsersAndTheSelectedUsersBiometricData()
        Using form = EnrollT1()
            Assert.Equal({"1", "2", "3"}, Pins(form.GridUser))
            form.GridUser.CurrentCell = form.GridUser.Rows(1).Cells(0)
            Assert.Equal(3, form.GridBioData.Rows.Count)
            Assert.Equal(Drawing.Color.LimeGreen, form.FP2.BackColor)
            Assert.NotEqual(Drawing.Color.LimeGreen, form.FP3.BackColor)
            Assert.Equal(Drawing.Color.LimeGreen, form.FP5.BackColor)
            Assert.False(form.chkIsEnrollFace.Checked)
            Assert.Contains(form.PageDetail, form.TabUser.Pages.Cast(Of TabPage)())
            form.GridUser.CurrentCell = form.GridUser.Rows(2).Cells(0)
            Assert.True(form.chkIsEnrollFace.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub FindNarrowsByTheTickedOptionsAndAnEmptyBoxFindsAll()
        Using form = EnrollT1()
            form.FindUser.txtFind.Text = "bo"
            form.FindUser.btFind.PerformClick()
            Assert.Equal({"2"}, Pins(form.GridUser))
            form.FindUser.txtFind.Text = "1003"
            form.FindUser.btFind.PerformClick()
            Assert.Equal({"3"}, Pins(form.GridUser))
            SettingsAccess.Settings.IsCardNoFind = False
            Try
                form.FindUser.btFind.PerformClick()
                Assert.Empty(Pins(form.GridUser))
            Finally
                SettingsAccess.Settings.IsCardNoFind = True
            End Try
            form.FindUser.txtFind.Text = ""
            form.FindUser.btFind.PerformClick()
            Assert.Equal(3, form.GridUser.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SendingTwoCheckedUsersWithFingerprintsToTwoTerminalsQueuesThemOnEach()
        Using form As New UserManagementForm2 With {.DesNode = T1()}
            form.Show()
            PumpUntil(Function() form.DevTree.VisibleNodes.Count = 3)
            For Each row In {0, 1}
                DirectCast(form.GridUser.Rows(row).DataBoundItem, UserModel).IsChecked = True
            Next
            For Each node In form.DevTree.VisibleNodes.Where(Function(n) n.Name <> "T1")
                node.Checked = True
            Next
            form.chkFP.Checked = True
            form.btUpdateUserInfo.PerformClick()
        End Using
        For Each sn In {"T2", "T3"}
            Dim queued = Commands(sn)
            Assert.Equal(8, queued.Length)
            Assert.StartsWith("C:4:DATA UPDATE USERINFO PIN=2" & vbTab & "Name=Bob", queued(3))
            Assert.Equal("C:8:DATA UPDATE FINGERTMP PIN=2" & vbTab & "FID=5" & vbTab & "Size=4" & vbTab & "Valid=1" & vbTab & "TMP=AQI=", queued(7))
        Next
        Assert.Empty(Commands("T1"))
    End Sub

    <Fact>
    Public Sub DeletingOneUsersFingerprintThreeQueuesThatDelete()
        Using form As New UserManagementForm With {.DesNode = T1()}
            form.Show()
            PumpUntil(Function() form.GridUser.Rows.Count = 3)
            DirectCast(form.GridUser.Rows(1).DataBoundItem, UserModel).IsChecked = True
            form.chkFP3.Checked = True
            form.btDeleteFP.PerformClick()
        End Using
        Assert.Equal({"C:1:DATA DELETE FINGERTMP PIN=2" & vbTab & "FID=3"}, Commands("T1"))
    End Sub

End Class
