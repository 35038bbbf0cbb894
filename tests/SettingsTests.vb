Imports System.IO
Imports Activation
Imports Attendance.Terminal
Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports Xunit

''' <summary>
''' The manager's settings pages (issue 8) on a data folder of their own, and what the proxy and
''' the home page make of what they save.
''' </summary>
Public Class SettingsTests

    Private Shared Function Parameter(name As String) As String
        Return New ProxyDataRepository(Activation.AppState.DataDirectory).GetServerParameters().First(Function(p) p.ParamName = name).ParamValue
    End Function

    ''' <summary>Clicks button, closing the message box that it shows.</summary>
    Private Shared Sub ClickAndConfirm(button As Button)
        Using closer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)?.Close()
            closer.Start()
            button.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub TcpPortSavedIsThePortTheProxyListensOnAndAnEmptyOneIsRefused()
        NewDataFolder(18111)
        Using form As New ServerParametersForm()
            form.Show()
            Assert.Equal("18111", form.txtTCPPort.Text)
            form.txtTCPPort.Text = ""
            ClickAndConfirm(form.btExecute)
            Assert.Equal("18111", Parameter("TCPPort"))
            form.txtTCPPort.Text = "18112"
            ClickAndConfirm(form.btExecute)
        End Using
        Attendance.Terminal.AppState._proxyStorePath = Activation.AppState.DataDirectory
        Dim host As New ServerHost()
        host.Start()
        Try
            Using client As New Net.Sockets.TcpClient("127.0.0.1", 18112)
                Assert.True(client.Connected)
            End Using
        Finally
            host.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AvailableIpFormListsTheAddressesAndGivesTheChosenOne()
        Using form As New AvailableIpForm With {.IPAddresses = New Dictionary(Of String, String) From {{"A1B2C3D4E5F6", "10.0.0.5"}}}
            form.Show()
            form.lstAvailableIP.SelectedIndex = 0
            form.btUpdate.PerformClick()
            Assert.Equal("10.0.0.5", form.SelectedIP.Value)
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub SqlServerLoginSavedIsTheMainDatabaseThatTheProxyResolves()
        Dim store = NewDataFolder(18114)
        Using form As New DatabaseSetupForm()
            form.Show()
            Assert.True(form.rdAccess.Checked)
            form.rdSQLServer.PerformClick()
            Assert.True(form.groupSQLServer.Enabled)
            Assert.False(form.groupAccess.Enabled)
            form.txtSQLServer.Text = "127.0.0.1,18119"
            form.txtSQLUserID.Text = "tester"
            form.txtSQLPassword.Text = "s3cret"
            form.txtSQLDataName.Text = "TestDB"
            ClickAndConfirm(form.btExecute)
            ' No SQL Server here: the test meets the missing server and says so.
            Assert.Contains("cannot be reached", form.StatusMessage)
        End Using
        Dim main = store.ResolveMainDatabase()
        Assert.Equal(DataTypeEnum.Sqlserver, main.DataType)
        Assert.Equal("Data Source=127.0.0.1,18119;Initial Catalog=TestDB;User ID=tester;Password=s3cret", main.ConnSQLStr)
    End Sub

    <Fact>
    Public Sub ColourSavedInTheChosenFolderIsTheColourTheHomePageShowsItsEventIn()
        NewDataFolder(18115)
        Activation.AppState.ProxyConfigFile = Path.Combine(Activation.AppState.DataDirectory, "LorbeTroProxy.exe.config")
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ServerHost).Assembly.Location), "LorbeTroProxy.exe.config"), Activation.AppState.ProxyConfigFile)
        Dim folder = Path.Combine(Activation.AppState.DataDirectory, "other")
        Using form As New LocalSettingsForm()
            form.Show()
            form.rdOtherFolder.PerformClick()
            Assert.True(form.txtDataDirectory.Enabled)
            form.txtDataDirectory.Text = Path.Combine(Activation.AppState.ProxyConfigFile, "under a file")
            ClickAndConfirm(form.btExecute)
            Assert.Equal("", Activation.AppState.ConfiguredDataDirectory())
            form.txtDataDirectory.Text = folder
            form.btAttlogColor.SelectedColor = Color.FromArgb(1, 2, 3)
            ClickAndConfirm(form.btExecute)
        End Using
        Assert.Equal(folder, Activation.AppState.ConfiguredDataDirectory())
        Assert.Equal(folder, Activation.AppState.DataDirectory)
        Assert.Equal("#010203", Parameter("AttlogColor"))
        Call New ProxyDataRepository(folder).SetServerParameter("TCPPort", "18116")
        Using home As New EventHomeForm()
            home.Show()
            home.ShowMessage("{""type"":""Buffer"",""data"":""AttlogColor|A1 ATTLOG: 1""}")
            Assert.Equal(Color.FromArgb(1, 2, 3), home.ListEvent.Items(0).ForeColor)
        End Using
    End Sub

End Class
