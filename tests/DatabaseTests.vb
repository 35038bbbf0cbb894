Imports System.Data.SQLite
Imports System.IO
Imports LorbeTro.LocalDatabase
Imports LorbeTro.MainDatabase
Imports LorbeTro.Models
Imports Xunit

Public Class DatabaseTests
    Implements IDisposable

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "dbtests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SQLiteConnection.ClearAllPools()
        Directory.Delete(_dir, True)
    End Sub

    Private Function FilePath(sn As String) As String
        Return Path.Combine(_dir, sn, "SN" & sn & ".db")
    End Function

    Private Shared Function Tables(local As SQLiteDataManagement) As List(Of String)
        Return local.GetTable("sqlite_master", "name", "type", "table").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToList()
    End Function

    <Fact>
    Public Sub NewSerialNumberGetsItsFileTablesAndOptions()
        Dim repo As New DeviceDataRepository("A1", _dir)
        Assert.True(File.Exists(FilePath("A1")))

        Dim local As New SQLiteDataManagement("Data Source=" & FilePath("A1"))
        Dim names = Tables(local)
        For Each t In {"MachineOptions", "UserInfo", "BioTemplate", "AttLog", "OperLog", "BioPhoto", "UserPicture", "Face", "Fingerprint",
                       "Command", "RealTimeLog", "Transaction", "Templatev10", "RealTimeState", "Activation", "DeviceLog"}
            Assert.Contains(t, names)
        Next
        Assert.Equal(22L, repo.DCount("MachineOptions", "*"))
        Assert.Equal("15", repo.GetOptionValue("Delay", False))
        Assert.Equal("00:00;14:05", repo.GetOptionValue("TransTimes", False))
        Assert.False(String.IsNullOrEmpty(repo.GetOptionValue("LastEventTime", False)))

        ' A second repository on the same serial number keeps the file as it is.
        repo.SaveOption("Delay", "30", False)
        Assert.Equal("30", New DeviceDataRepository("A1", _dir).GetOptionValue("Delay", False))

        Assert.True(repo.DeleteDatabase())
        Assert.False(Directory.Exists(Path.Combine(_dir, "A1")))
    End Sub

    <Fact>
    Public Sub OlderFileIsUpgraded()
        Directory.CreateDirectory(Path.Combine(_dir, "OLD"))
        Using conn As New SQLiteConnection("Data Source=" & FilePath("OLD"))
            conn.Open()
            Dim cmd = conn.CreateCommand()
            cmd.CommandText = "CREATE TABLE MachineOptions (ID INTEGER PRIMARY KEY AUTOINCREMENT, OptionName nvarchar(300), OptionValue nvarchar(300));
                INSERT INTO MachineOptions (OptionName, OptionValue) VALUES ('Delay', '99');
                CREATE TABLE AttLog (ID INTEGER PRIMARY KEY AUTOINCREMENT, Pin varchar(24), TimeStr varchar(24));
                INSERT INTO AttLog (Pin, TimeStr) VALUES ('7', '2024-01-02 03:04:05');"
            cmd.ExecuteNonQuery()
        End Using
        SQLiteConnection.ClearAllPools()

        Dim repo As New DeviceDataRepository("OLD", _dir)

        Dim names = Tables(New SQLiteDataManagement("Data Source=" & FilePath("OLD")))
        Assert.Contains("Command", names)
        Assert.Contains("DeviceLog", names)
        Assert.Contains("Activation", names)
        ' MachineOptions is rebuilt with the Encrypted column and the defaults; the old row goes.
        Assert.Contains("Encrypted", repo.GetTableByStr("MachineOptions", "Select * From MachineOptions").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal("15", repo.GetOptionValue("Delay", False))
        ' AttLog keeps its rows and gains Flag = 0.
        Dim att = repo.GetTable("AttLog", "Pin, Flag")
        Assert.Equal(1, att.Rows.Count)
        Assert.Equal("7", att.Rows(0)("Pin").ToString())
        Assert.Equal(0L, Convert.ToInt64(att.Rows(0)("Flag")))
    End Sub

    <Fact>
    Public Sub SavedOptionsReadBack()
        Dim repo As New DeviceDataRepository("OPT", _dir)
        repo.SaveOption("RegistryCode", "XYZ", False)
        Assert.Equal("XYZ", repo.GetOptionValue("RegistryCode", False))
        repo.SaveOption(New OptionModel With {.OptionName = "NewOption", .OptionValue = "abc"})
        Assert.Equal("abc", repo.GetOptionValue("NewOption", False))
        ' An empty value leaves the stored one; an unknown name reads as empty.
        repo.SaveOption("NewOption", "", False)
        Assert.Equal("abc", repo.GetOptionValue("NewOption", False))
        Assert.Equal("", repo.GetOptionValue("Missing", False))
        Assert.Equal(1L, repo.DCount("MachineOptions", "*", "OptionName", "RegistryCode"))
    End Sub

    <Fact>
    Public Sub SQLiteDataManagementWritesAndReadsRows()
        Dim repo As New DeviceDataRepository("RW", _dir)
        Dim local As New SQLiteDataManagement("Data Source=" & FilePath("RW"))
        For i = 1 To 4
            Assert.Equal(1, local.AddNew("AttLog", {"Pin", "CardNo", "Status"}, New Object() {CStr(i), "C" & i, i Mod 2}))
        Next
        Assert.Equal(1, local.AddNew("AttLog", {"Pin", "CardNo"}, New Object() {"5", Nothing}))
        Assert.Equal(5L, local.DCount("AttLog", "*"))
        Assert.Equal(4L, local.DCount("AttLog", "CardNo"))
        Assert.Equal(5L, local.DMax("AttLog", "ID"))

        ' One condition on a column that is also set: the SET value and the condition value stay apart.
        Assert.Equal(1, local.Update("AttLog", {"Pin", "Status"}, New Object() {"20", 9}, "Pin", "2"))
        Assert.Equal("20", local.GetData("AttLog", "Pin", "Status", 9))
        Assert.Equal(1, local.Update("AttLog", "Workcode", 4, "Pin", "4"))

        ' Several conditions, each bound to its own value.
        Assert.Equal(1, local.Update("AttLog", {"Status", "Verify"}, New Object() {7, 1}, {"Status", "Pin"}, {"=", "<>"}, New Object() {1, "1"}))
        Assert.Equal("3", local.GetData("AttLog", "Pin", {"Status", "Verify"}, {"=", "="}, New Object() {7, 1}))
        Assert.Equal("none", local.GetData("AttLog", "Pin", {"Status", "Pin"}, {"=", "="}, New Object() {7, "1"}, "none"))
        Assert.Equal(2, local.Update("AttLog", "Flag", 1, {"ID", "ID"}, {">=", "<"}, New Object() {2, 4}))
        Assert.Equal(2L, local.DCount("AttLog", "*", "Flag", 1))
        Assert.Equal(3L, local.DMax("AttLog", "ID", "Flag", 1))

        Assert.Equal(2, local.Delete("AttLog", {"Flag", "ID"}, {"=", ">"}, New Object() {0, 1}))
        Assert.Equal(3L, local.DCount("AttLog", "*"))
        Assert.Equal(New String() {"1", "20", "3"}, local.GetTable("AttLog", "Pin", Order:="ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub AReadThatMeetsALockIsTriedAgainWithTheSameConditions()
        Dim repo As New DeviceDataRepository("LK", _dir)
        ' A lock is reported after 1 s here (the default waits 30 s); the retry follows 30 s later.
        Dim local As New SQLiteDataManagement("Data Source=" & FilePath("LK") & ";Default Timeout=1")
        local.AddNew("AttLog", {"Pin", "Status"}, New Object() {"1", 1})
        Dim reads As Task(Of DataTable)()
        Using holder As New SQLiteConnection("Data Source=" & FilePath("LK"))
            holder.Open()
            Using writing = holder.BeginTransaction()
                reads = {Task.Run(Function() local.GetTableByStr("AttLog", "Select Pin from AttLog", "Status", 1, "=", "ID")),
                         Task.Run(Function() local.GetTableByStr("AttLog", "Select Pin from AttLog", {"Pin", "Status"}, {"=", "="}, New Object() {"1", 1}))}
                Threading.Thread.Sleep(3000)
                writing.Commit()
            End Using
        End Using
        For Each read In reads
            Assert.Equal("1", read.Result.Rows(0)(0).ToString())
        Next
    End Sub

    <Fact>
    Public Sub MissingMainDatabaseServerReportsNoConnection()
        Dim main As New MainDatabaseRepository(New MainDatabaseModel With {
            .DataType = DataTypeEnum.Sqlserver,
            .ConnSQLStr = "Data Source=127.0.0.1;Initial Catalog=LorbeTroMix3;User ID=sa;Password=x;Connect Timeout=3"})
        Dim watch = Stopwatch.StartNew()
        Assert.False(main.IsDataConnection())
        ' The schema upgrade skips a database it cannot open; a read throws.
        main.ModifyTable()
        Assert.ThrowsAny(Of Exception)(Function() main.GetTable("Shifts", "*"))
        Assert.True(watch.Elapsed.TotalSeconds < 30, watch.Elapsed.ToString())
    End Sub

End Class
