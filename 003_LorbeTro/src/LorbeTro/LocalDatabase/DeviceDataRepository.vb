' Creates and maintains one SQLite database file per SN value, stored in its own folder under a
' data directory, and routes every read and write on that file through an inner
' SQLiteDataManagement. The constructor builds the folder and file path and creates the full
' schema only when the file is absent. It then brings older files up to date by adding missing
' tables, rebuilding MachineOptions, or adding a column to AttLog. SaveOption and GetOptionValue
' are built on the generic IsData, Update, AddNew and GetData calls, and can store option names
' and values in the form produced by Coder, so a lookup must encode the name the same way the save
' did. Every method that delegates to the inner manager first waits, in 50 ms steps, until
' WseShared.CpuUsageTotal is at or below WseShared.LimitedCPU.
Imports System.Data.SQLite
Imports System.IO
Imports System.Threading
Imports LorbeTro.Models
Imports LorbeTro.Utils

Namespace LorbeTro.LocalDatabase
    ''' <summary>
    ''' Implements ISQLiteDataManagement by forwarding each call to a second ISQLiteDataManagement,
    ''' adding the CPU wait before each one, so it can be passed anywhere that interface is
    ''' expected.
    ''' </summary>
    Public Class DeviceDataRepository
        Implements ISQLiteDataManagement
        ''' <summary>
        ''' Inner implementation that does the actual SQL work. It is built from the same connection
        ''' string, so it addresses the same file that the constructor creates and migrates.
        ''' </summary>
        Private ReadOnly m_DataManagement As ISQLiteDataManagement
        ''' <summary>
        ''' The SN value is used twice, as the folder name and inside the file name, and
        ''' SerialNumber returns it unchanged.
        ''' </summary>
        Private ReadOnly m_SN As String
        ''' <summary>
        ''' Full path of the .db file. It is checked with File.Exists both to decide whether Create
        ''' builds a schema and to guard each migration block.
        ''' </summary>
        Private ReadOnly m_DatabaseFilePath As String
        Private ReadOnly m_DeviceDataDirectory As String
        ''' <summary>
        ''' A plain "Data Source=" string with no other keywords. The constructor's own connections,
        ''' Create and the inner manager all share it.
        ''' </summary>
        Private ReadOnly m_DatabaseConnectionString As String

        ''' <summary>
        ''' Order matters here. The folder must exist before SQLite can create the file, Create must
        ''' run before any connection opens the path, and m_DataManagement must be assigned before
        ''' ExistTable, which queries through it.
        ''' </summary>
        Sub New(SN As String, LorbeTroProxyDataDirectory As String)
            m_SN = SN
            ' Directory.CreateDirectory also creates any missing parent folders, so
            ' LorbeTroProxyDataDirectory itself need not exist yet.
            m_DeviceDataDirectory = $"{LorbeTroProxyDataDirectory}{Path.DirectorySeparatorChar}{m_SN}"
            If Not Directory.Exists(m_DeviceDataDirectory) Then
                Directory.CreateDirectory(m_DeviceDataDirectory)
            End If
            ' Example: with data directory "D:\Data" and SN "A1" on Windows, the folder is
            ' "D:\Data\A1" and the file is "D:\Data\A1\SNA1.db".
            m_DatabaseFilePath = $"{m_DeviceDataDirectory}{Path.DirectorySeparatorChar}SN{m_SN}.db"
            m_DatabaseConnectionString = $"Data Source={m_DatabaseFilePath}"
            ' Create
            Me.Create()
            ' Created only after Create, so for a new device the file and its full schema already
            ' exist when the inner manager first touches it.
            m_DataManagement = New SQLiteDataManagement(m_DatabaseConnectionString)

            ' Adds the Command table to files created before it was part of the schema. The block
            ' runs only when the table is missing and the file is on disk.
            If Me.ExistTable("Command") = False Then
                If File.Exists(m_DatabaseFilePath) = True Then

                    ' Each migration opens its own short-lived connection. Using disposes it even
                    ' when the DDL throws, and Finally closes it first.
                    Using connection = New SQLiteConnection(m_DatabaseConnectionString)
                        Try
                            connection.Open()
                            Me.CreateCommand(connection)
                        Catch ex As Exception
                            ' A failure here escapes the constructor, so the caller receives no
                            ' repository instance.
                            Throw ex
                        Finally
                            connection.Close()
                        End Try
                    End Using
                End If
            End If


            ' Same pattern for DeviceLog: the table is created on an existing file only when
            ' sqlite_master has no entry with that name.
            If Me.ExistTable("DeviceLog") = False Then
                If File.Exists(m_DatabaseFilePath) = True Then

                    Using connection = New SQLiteConnection(m_DatabaseConnectionString)
                        Try
                            connection.Open()
                            Me.CreateDeviceLog(connection)

                        Catch ex As Exception
                            Throw ex
                        Finally
                            connection.Close()
                        End Try
                    End Using
                End If
            End If


            ' Activation

            If Me.ExistTable("Activation") = False Then
                ' Same pattern for Activation. Each table added to Create must get a block like
                ' these three to reach files that already exist.
                If File.Exists(m_DatabaseFilePath) = True Then

                    Using connection = New SQLiteConnection(m_DatabaseConnectionString)
                        Try
                            connection.Open()
                            Me.CreateActivation(connection)

                        Catch ex As Exception
                            Throw ex
                        Finally
                            connection.Close()
                        End Try
                    End Using
                End If
            End If


            ' Older MachineOptions tables lack the Encrypted column. Only the column set of the
            ' returned DataTable is inspected, and the row contents are ignored.
            If Me.ExistTable("MachineOptions") Then
                Dim dt = Me.GetTableByStr("MachineOptions", "Select * From MachineOptions limit 1")
                Dim index = dt.Columns.IndexOf("Encrypted")
                ' IndexOf returns -1 when no column with that name is present, and this is what
                ' triggers the rebuild.
                If index = -1 Then
                    Using connection = New SQLiteConnection(m_DatabaseConnectionString)
                        Try
                            connection.Open()
                            Dim command = connection.CreateCommand()
                            ' The table is dropped rather than altered, so every stored option row
                            ' is lost. CreateMachineOptions then recreates it, reseeded only with
                            ' the default options. The drop must come first because CREATE TABLE
                            ' fails on an existing name.
                            command.CommandText = $" DROP Table 'MachineOptions'"
                            command.ExecuteNonQuery()
                            ' MachineOptions
                            Me.CreateMachineOptions(connection)
                        Catch ex As Exception
                            Throw ex
                        Finally
                            connection.Close()
                        End Try
                    End Using
                End If
            End If


            ' Older AttLog tables lack the Flag column. Unlike MachineOptions, this table is
            ' altered in place, so existing attendance rows are kept.
            If Me.ExistTable("AttLog") Then
                Dim dt = Me.GetTableByStr("AttLog", "Select * From AttLog limit 1")
                Dim index = dt.Columns.IndexOf("Flag")
                If index = -1 Then
                    Using connection = New SQLiteConnection(m_DatabaseConnectionString)
                        Try
                            connection.Open()
                            Dim command = connection.CreateCommand()
                            ' SQLite's ADD COLUMN with a DEFAULT gives every existing row Flag =
                            ' 0, matching the definition in CreateAttLog. Keep the two in sync.
                            command.CommandText = $"ALTER TABLE 'AttLog' ADD COLUMN 'Flag'	INTEGER DEFAULT 0"
                            command.ExecuteNonQuery()
                        Catch ex As Exception
                            Throw ex
                        Finally
                            connection.Close()
                        End Try
                    End Using
                End If
            End If
        End Sub

        ''' <summary>
        ''' Removes the database file and then the whole device folder with everything in it. It
        ''' returns True whenever it finishes, and exceptions from Directory.Delete or from the
        ''' second file delete propagate to the caller.
        ''' </summary>
        Public Function DeleteDatabase() As Boolean

            Dim finfo As New FileInfo(m_DatabaseFilePath)
            Try
                If finfo.Exists Then
                    Dim connection As New SQLiteConnection(m_DatabaseConnectionString)
                    connection.Close()
                    ' Forcing a collection and running pending finalizers is the usual way with
                    ' System.Data.SQLite to release file handles held by connections that were not
                    ' disposed, so the file can be deleted.
                    GC.Collect()
                    GC.WaitForPendingFinalizers()

                    finfo.Delete()
                End If
            Catch ex As Exception
                ' If the first delete throws, it is retried once without the GC step. A second
                ' failure leaves the method by exception, before the folder is removed.
                finfo.Delete()
            End Try
            If Directory.Exists(m_DeviceDataDirectory) = True Then
                ' The recursive flag removes the folder even when other files remain in it.
                Directory.Delete(m_DeviceDataDirectory, True)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Returns the SN value given to the constructor. It never changes after construction.
        ''' </summary>
        Public ReadOnly Property SerialNumber As String
            Get
                Return m_SN
            End Get
        End Property

        ''' <summary>
        ''' Looks for an exact Name match among all sqlite_master rows of type "table". Because it
        ''' reads through GetTable, it is subject to the same CPU wait as every other query.
        ''' </summary>
        Private Function ExistTable(TableName As String) As Boolean
            ' Asks for all columns of sqlite_master where type = "table", so indexes and views are
            ' never matched.
            Dim dt = Me.GetTable("sqlite_master", "*", "type", "table", "=")
            Dim SqliteMaster = LorbeTro.Utils.Tranfer.ConvertDataTable(Of SqliteMasterModel)(dt)
            ' FirstOrDefault yields Nothing when no row has that name, and the check below turns
            ' that into False.
            Dim model = SqliteMaster.FirstOrDefault(Function(x) x.Name = TableName)
            If Check.IsNullOrEmpty(model) Then
                Return False
            End If
            Return True

        End Function

        ''' <summary>
        ''' Inserts or updates one MachineOptions row keyed by OptionName. A null or empty value is
        ''' ignored, so this method cannot clear an option. With Encrypted set, both the name and
        ''' the value are stored in Coder's encrypted form, so the same plain name saved once
        ''' encrypted and once not ends up as two separate rows.
        ''' </summary>
        Public Sub SaveOption(ByVal OptionName As String, ByVal Optionvalue As String, ByVal Encrypted As Boolean) Implements ISQLiteDataManagement.SaveOption
            If Check.IsNullOrEmpty(Optionvalue) Then
                Return
            End If
            ' The name is encrypted too, so the row key is the encrypted name. GetOptionValue must
            ' receive the same Encrypted flag to find it.
            If Encrypted Then
                Dim coder As New Coder
                OptionName = coder.EncryptString(OptionName)
                Optionvalue = coder.EncryptString(Optionvalue)
            End If


            ' Upsert in two steps: IsData looks for a row with this OptionName, then Update
            ' rewrites its value and flag, or AddNew inserts a new row.
            If Me.IsData("MachineOptions", "OptionName", "OptionName", OptionName) Then
                Me.Update("MachineOptions", {"OptionValue", "Encrypted"}, {Optionvalue, Encrypted}, "OptionName", OptionName)
            Else
                Me.AddNew("MachineOptions", {"OptionName", "OptionValue", "Encrypted"}, {OptionName, Optionvalue, Encrypted})
            End If

        End Sub
        ''' <summary>
        ''' Same rules as the overload above, but it reads its fields from an OptionModel and writes
        ''' to locals, so opt itself is left unchanged.
        ''' </summary>
        Public Sub SaveOption(ByVal opt As OptionModel) Implements ISQLiteDataManagement.SaveOption

            If Check.IsNullOrEmpty(opt.OptionValue) Then
                Return
            End If
            Dim name As String = String.Empty
            Dim value As String = String.Empty
            If opt.Encrypted Then
                Dim coder As New Coder
                name = coder.EncryptString(opt.OptionName)
                value = coder.EncryptString(opt.OptionValue)
            Else
                name = opt.OptionName
                value = opt.OptionValue
            End If

            ' The lookup uses the possibly encrypted name, exactly as in the string overload, so
            ' both overloads address the same rows.
            If Me.IsData("MachineOptions", "OptionName", "OptionName", name) Then
                Me.Update("MachineOptions", {"OptionValue", "Encrypted"}, {value, opt.Encrypted}, "OptionName", name)
            Else
                Me.AddNew("MachineOptions", {"OptionName", "OptionValue", "Encrypted"}, {name, value, opt.Encrypted})
            End If

        End Sub


        ''' <summary>
        ''' Returns String.Empty for a null or empty name without querying. Otherwise it reads
        ''' OptionValue for the row whose OptionName matches, passing "" as the default. The
        ''' Encrypted flag must match the one used when the option was saved.
        ''' </summary>
        Public Function GetOptionValue(ByVal OptionName As String, ByVal Encrypted As Boolean) As String Implements ISQLiteDataManagement.GetOptionValue
            If Check.IsNullOrEmpty(OptionName) Then
                Return String.Empty
            Else

                ' Encrypted options are found by encrypting the requested name, and the stored
                ' value is then decrypted.
                If Encrypted Then
                    Dim coder As New Coder
                    OptionName = coder.EncryptString(OptionName)
                    Dim tempValue = Me.GetData("MachineOptions", "OptionValue", "OptionName", OptionName, "").ToString
                    ' Decryption is skipped for an empty result, so a missing option comes back as
                    ' an empty string rather than passing "" to DecryptString.
                    If LorbeTro.Utils.Check.IsNullOrEmpty(tempValue) = False Then
                        tempValue = coder.DecryptString(tempValue)
                    End If
                    Return tempValue
                Else
                    Return Me.GetData("MachineOptions", "OptionValue", "OptionName", OptionName, "").ToString
                End If
            End If
        End Function

        ''' <summary>
        ''' Builds the full schema on one connection, but only when the file does not exist yet;
        ''' opening the connection is what creates the file. On an existing file nothing runs here,
        ''' and only the constructor's migration blocks add tables.
        ''' </summary>
        Private Sub Create()
            If File.Exists(m_DatabaseFilePath) = False Then

                Using connection = New SQLiteConnection(m_DatabaseConnectionString)
                    Try
                        ' If any CREATE in the list below throws, the file has already been
                        ' created with only the tables made so far. Later constructions skip this
                        ' method because the file exists.
                        connection.Open()
                        ' MachineOptions comes first and is also seeded with default rows. The
                        ' other tables start empty.
                        Me.CreateMachineOptions(connection)

                        Me.CreateUserInfo(connection)
                        Me.CreateBioTemplate(connection)
                        Me.CreateAttLog(connection)
                        Me.CreateOperLog(connection)
                        Me.CreateBioPhoto(connection)
                        Me.CreateUserPicture(connection)
                        Me.CreateFace(connection)
                        Me.CreateFingerprint(connection)
                        Me.CreateCommand(connection)
                        Me.CreateRealTimeLog(connection)
                        Me.CreateTransaction(connection)
                        Me.CreateTemplateV10(connection)
                        Me.CreateRealTimeState(connection)
                        ' Activation
                        Me.CreateActivation(connection)
                        Me.CreateDeviceLog(connection)

                    Catch ex As Exception
                        Throw ex
                    Finally
                        connection.Close()
                    End Try
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Creates MachineOptions and inserts one row per entry in
        ''' App.Defaults.DefaultSettings.DefaultOptions. Each default is stored encrypted or plain
        ''' according to its own Encrypted flag, just as SaveOption would store it. Used both by
        ''' Create and by the constructor's rebuild of an outdated table.
        ''' </summary>
        Private Sub CreateMachineOptions(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""MachineOptions"" (
	        ""ID""	INTEGER NOT NULL,
	        ""OptionName""	nvarchar(300) NOT NULL,
	        ""OptionValue""	nvarchar(300),
            ""Encrypted""	INTEGER,
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        )"
            ' Like every Create method here, this runs a plain CREATE TABLE with no IF NOT EXISTS,
            ' so it throws when the table already exists. Call it only when the table is absent.
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

            ' The coder is created once and reused for every default that needs encryption.
            Dim options = App.Defaults.DefaultSettings.DefaultOptions
            Dim coder As New Coder

            For Each opt In options
                Dim name As String
                Dim value As String
                If opt.Encrypted Then
                    name = coder.EncryptString(opt.OptionName)
                    value = coder.EncryptString(opt.OptionValue)
                Else
                    name = opt.OptionName
                    value = opt.OptionValue
                End If
                ' A fresh command is created for each row so that AddWithValue does not pile up
                ' duplicate parameters from earlier iterations on one command.
                command = connection.CreateCommand()
                Dim strSQL = "Insert Into MachineOptions (OptionName,OptionValue,Encrypted) Values(@OptionName,@OptionValue,@Encrypted)"
                command.CommandText = strSQL
                command.Parameters.AddWithValue("@OptionName", name)
                command.Parameters.AddWithValue("@OptionValue", value)
                ' The Boolean is passed as is to the INTEGER Encrypted column, the same way
                ' SaveOption writes it through Update and AddNew.
                command.Parameters.AddWithValue("@Encrypted", opt.Encrypted)
                command.ExecuteNonQuery()
            Next
        End Sub
        ''' <summary>
        ''' User records. ID is an autoincrement key, so IDs of deleted rows are not reused. UID
        ''' defaults to 0, and PIN is the only other NOT NULL column.
        ''' </summary>
        Private Sub CreateUserInfo(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""UserInfo"" (
	        ""ID""	INTEGER NOT NULL,
            ""UID""	INTEGER DEFAULT 0,
	        ""PIN""	varchar(24) NOT NULL,
	        ""Name""	varchar(48),
	        ""Pri""	INTEGER,
	        ""Passwd""	varchar(16),
	        ""Card""	varchar(24),
	        ""Grp""	INTEGER,
	        ""TZ""	VARCHAR(30),
	        ""Verify""	INTEGER,
	        ""ViceCard""	varchar(24),
	        ""StartDateTime""	VARCHAR(24),
	        ""EndDateTime""	VARCHAR(24),
            ""Disable""	INTEGER,
            ""CreatedTime""	VARCHAR(24),
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        )"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()


        End Sub
        ''' <summary>
        ''' Biometric templates. Tmp holds raw bytes as a BLOB, and Pin links a row to a user by
        ''' value only, with no foreign key constraint.
        ''' </summary>
        Private Sub CreateBioTemplate(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""BioTemplate"" (
	        ""ID""	INTEGER NOT NULL,
	        ""Pin""	varchar(24),
            ""BioNo""	INTEGER,
	        ""BioIndex""	INTEGER,
	        ""Valid""	INTEGER,
	        ""Duress""	INTEGER,
	        ""BioType""	INTEGER,
	        ""MajorVer""	INTEGER,
	        ""MinorVer""	INTEGER,
	        ""BioFormat""	varchar(10),
	        ""Tmp""	BLOB,
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        )"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Sub
        ''' <summary>
        ''' Attendance records. The Flag column, defaulting to 0, must match what the constructor's
        ''' ALTER TABLE adds to older files.
        ''' </summary>
        Private Sub CreateAttLog(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""AttLog"" (
	        ""ID""	INTEGER,
            ""Pin""	varchar(24),
	        ""TimeStr""	varchar(24),
	        ""Status""	INTEGER,
	        ""Verify""	INTEGER,
            ""CardNo""	varchar(24),
	        ""Workcode""	INTEGER,
	        ""Reserved1""	INTEGER,
	        ""Reserved2""	INTEGER,
	        ""MaskFlag""	INTEGER,
	        ""Temperature""	varchar(24),
	        ""ConvTemperature""	varchar(24),
            ""Flag""	INTEGER DEFAULT 0,
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        )"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' Operation log rows with three integer values and a reserved field. ID is an
        ''' autoincrement key.
        ''' </summary>
        Private Sub CreateOperLog(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""OperLog"" (
	            ""ID""	INTEGER,
	            ""OpType""	INTEGER,
                ""OpTime""	varchar(24),
	            ""OpWho""	varchar(24),
	            ""Value1""	INTEGER,
	            ""Value2""	INTEGER,
	            ""Value3""	INTEGER,
	            ""Reserved""	INTEGER,
	            PRIMARY KEY(""ID"" AUTOINCREMENT)
            )"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

        End Sub


        ''' <summary>
        ''' Photos per Pin, with their byte content in BioContent and the size given separately in
        ''' BioSize.
        ''' </summary>
        Private Sub CreateBioPhoto(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""BioPhoto"" (
	        ""ID""	INTEGER,
            ""Pin""	varchar(24),
	        ""FileName""	varchar(30),
	        ""BioType""	INTEGER,
	        ""BioSize""	INTEGER,
	        ""BioContent""	BLOB,
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        )"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

        End Sub

        ''' <summary>
        ''' User pictures per Pin, with the bytes in PicContent and the size in PicSize.
        ''' </summary>
        Private Sub CreateUserPicture(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""UserPicture"" (
	        ""ID""	INTEGER,
	        ""Pin""	varchar(24),
	        ""FileName""	varchar(30),
	        ""PicSize""	INTEGER,
	        ""PicContent""	BLOB,
	        PRIMARY KEY( ""ID"" AUTOINCREMENT)
        )"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

        End Sub
        ''' <summary>
        ''' Face templates stored as BLOBs and indexed by TmpIndex per Pin.
        ''' </summary>
        Private Sub CreateFace(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""Face"" (
	        ""ID""	INTEGER,
	        ""Pin""	varchar(24),
	        ""TmpIndex""	INTEGER,
	        ""TmpSize""	INTEGER,
	        ""Valid""	INTEGER,
	        ""Tmp""	BLOB,
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' Fingerprint templates with the same columns as Face, kept in a separate table.
        ''' </summary>
        Private Sub CreateFingerprint(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""Fingerprint"" (
	        ""ID""	INTEGER,
	        ""Pin""	varchar(24),
	        ""TmpIndex""	INTEGER,
	        ""TmpSize""	INTEGER,
	        ""Valid""	INTEGER,
	        ""Tmp""	BLOB,
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

        End Sub
        ''' <summary>
        ''' Queued commands. Unlike the other tables, ID is a primary key without AUTOINCREMENT; it
        ''' is still SQLite's rowid alias, but the ID of the highest deleted row can be handed out
        ''' again. Sent and the Is* flags default to 0. The constructor also adds this table to
        ''' older files.
        ''' </summary>
        Private Sub CreateCommand(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""Command"" (
	        ""ID""	INTEGER,
	        ""CmdType""	INTEGER DEFAULT 0,
            ""CommandGroup""	INTEGER  DEFAULT 0,
	        ""Pin""	varchar(24),
	        ""BioIndex""	INTEGER,
	        ""BioNo""	INTEGER,
            ""BioType""	INTEGER,
            ""LangKey""	INTEGER,
            ""ClientID""	varchar(24),
	        ""CreatedTime""	varchar(24),
	        ""CommandValue""	BLOB,
            ""Sent""	INTEGER DEFAULT 0,
            ""IsFace""	INTEGER DEFAULT 0,
            ""IsFP""	INTEGER DEFAULT 0,
            ""IsPalm""	INTEGER DEFAULT 0,
            ""IsBioPhoto""	INTEGER DEFAULT 0,
            ""TableName""	varchar(24),
            ""SystemCmd""	varchar(30),
            ""SourceSN""	varchar(30),
            ""CommandObject""	TEXT,
            ""CommandPriority""	INTEGER DEFAULT 0,
	        PRIMARY KEY(""ID"")
        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

        End Sub
        ''' <summary>
        ''' Real-time event log rows. ID is an autoincrement key, and time values are stored as text
        ''' in TimeStr.
        ''' </summary>
        Private Sub CreateRealTimeLog(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""RealTimeLog"" (
	        ""ID""	INTEGER,
	        ""Pin""	varchar(24),
	        ""TimeStr""	varchar(24),
	        ""CardNo""	varchar(24),
	        ""EventAddr""	INTEGER,
	        ""Event""	INTEGER,
	        ""InOutStatus""	INTEGER,
	        ""VerifyType""	INTEGER,
	        ""LogIndex""	INTEGER,
	        ""SiteCode""	INTEGER,
	        ""LinkID""	INTEGER,
	        ""MaskFlag""	INTEGER,
	        ""Temperature""	varchar(24),
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

        End Sub

        ''' <summary>
        ''' Transaction is an SQL keyword, so the name is quoted here, and any query against this
        ''' table must quote it as well.
        ''' </summary>
        Private Sub CreateTransaction(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""Transaction"" (
	        ""ID""	INTEGER,
	        ""Pin""	varchar(24),
	        ""Verified""	INTEGER,
	        ""DoorID""	INTEGER,
	        ""EventType""	INTEGER,
	        ""InOutState""	INTEGER,
	        ""Time_Second""	INTEGER,
	        ""LogIndex""	INTEGER,
            ""CardNo""	varchar(24),
	        ""MaskFlag""	INTEGER,
	        ""Temperature""	varchar(24),
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' The stored table name is Templatev10, with a lowercase v, which matters to exact-name
        ''' lookups such as ExistTable.
        ''' </summary>
        Private Sub CreateTemplateV10(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""Templatev10"" (
	        ""ID""	INTEGER,
	        ""UID""	INTEGER,
	        ""Pin""	varchar(24),
	        ""FingerId""	INTEGER,
	        ""Valid""	INTEGER,
	        ""TmpSize""	INTEGER,
	        ""Template""	BLOB,
	        ""Resverd""	INTEGER,
	        ""EndTag""	varchar(24),
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' Snapshots of sensor, relay, alarm and door states, all stored as text and stamped with
        ''' TimeStr.
        ''' </summary>
        Private Sub CreateRealTimeState(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""RealTimeState"" (
	        ""ID""	INTEGER,
	        ""TimeStr""	varchar(24),
	        ""Sensor""	varchar(10),
	        ""Relay""	varchar(10),
	        ""Alarm""	varchar(24),
	        ""Door""	varchar(10),
	        PRIMARY KEY(""ID"" AUTOINCREMENT)
        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' Pairs of device and activation codes stored as text. The constructor also adds this
        ''' table to older files.
        ''' </summary>
        Private Sub CreateActivation(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""Activation"" (
	                ""ID""	INTEGER,
	                ""DeviceCode""	TEXT,
	                ""ActivatedCode""	TEXT,
	                PRIMARY KEY(""ID"" AUTOINCREMENT)
                );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()

        End Sub

        ''' <summary>
        ''' Device log rows with a text time, an integer state and an integer PassedTime. The
        ''' constructor also adds this table to older files.
        ''' </summary>
        Private Sub CreateDeviceLog(connection As SQLiteConnection)
            Dim sql = "CREATE TABLE ""DeviceLog"" (
	                        ""ID""	INTEGER,
	                        ""LogTime""	varchar(24),
	                        ""LogState""	INTEGER,
	                        ""PassedTime""	INTEGER,
	                        PRIMARY KEY(""ID"" AUTOINCREMENT)
                        );"
            Dim command = connection.CreateCommand()
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' 获取数据 
        ''' 用于返回多个结果，可用于大量数据筛选
        ''' </summary> 
        Public Function GetTableByStr(tableName As String, SelectStr As String) As DataTable Implements ISQLiteDataManagement.GetTableByStr
            ' The wait has no timeout. While WseShared.CpuUsageTotal stays above
            ' WseShared.LimitedCPU, the calling thread sleeps in 50 ms steps indefinitely. Every
            ' delegating method below repeats this loop.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            ' After the wait, the call and its result are passed through unchanged.
            Return m_DataManagement.GetTableByStr(tableName, SelectStr)
        End Function
        ''' <summary>
        ''' Single-condition form: one column, one value and an operator that defaults to "=". The
        ''' optional Order is forwarded as given.
        ''' </summary>
        Public Function GetTableByStr(tableName As String, SelectStr As String,
                               ColCondName As String, ColCondValue As System.Object,
                               Optional Operation As String = "=",
                               Optional Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTableByStr
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetTableByStr(tableName, SelectStr, ColCondName, ColCondValue, Operation, Order)
        End Function

        ''' <summary>
        ''' Multi-condition form: ColCondName, Operation and ColCondValue are parallel arrays,
        ''' forwarded in the same order with no checks of their own here.
        ''' </summary>
        Public Function GetTableByStr(tableName As String, SelectStr As String,
                               ColCondName As String(), Operation As String(),
                               ColCondValue As System.Object(),
                               Optional Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTableByStr
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetTableByStr(tableName, SelectStr, ColCondName, Operation, ColCondValue, Order)
        End Function

        ''' <summary>
        ''' Reads the GetArea columns of a whole table, optionally ordered. ExistTable uses the
        ''' filtered overload below against sqlite_master.
        ''' </summary>
        Public Function GetTable(tableName As String, GetArea As String, Optional Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTable
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetTable(tableName, GetArea, Order)
        End Function
        ''' <summary>
        ''' Filtered by one column. The operator defaults to "=", as in ExistTable's type = "table"
        ''' query.
        ''' </summary>
        Public Function GetTable(tableName As String, GetArea As String,
                                ColName As String,
                               ColValue As System.Object,
                               Optional Operation As String = "=",
                               Optional Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTable
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetTable(tableName, GetArea, ColName, ColValue, Operation, Order)
        End Function

        ''' <summary>
        ''' Filtered by parallel arrays of column names, operators and values, in the same order as
        ''' the inner call.
        ''' </summary>
        Public Function GetTable(tableName As String, GetArea As String,
                               ColName As String(), Operation As String(),
                               ColValue As System.Object(),
                               Optional Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTable
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetTable(tableName, GetArea, ColName, Operation, ColValue, Order)
        End Function

        ''' <summary>
        ''' Single-value read with no condition. DefaultValue is forwarded for the inner manager to
        ''' use.
        ''' </summary>
        Public Function GetData(GetTable As String, GetArea As String, Optional DefaultValue As System.Object = Nothing) As Object Implements ISQLiteDataManagement.GetData
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetData(GetTable, GetArea, DefaultValue)
        End Function

        ''' <summary>
        ''' Single-value read filtered by one column. GetOptionValue uses this overload with "" as
        ''' the default and calls ToString on the result.
        ''' </summary>
        Public Function GetData(GetTable As String, GetArea As String,
                              ColName As String,
                              ColValue As System.Object,
                              Optional DefaultValue As System.Object = Nothing,
                              Optional Operation As String = "=") As Object Implements ISQLiteDataManagement.GetData
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetData(GetTable, GetArea, ColName, ColValue, DefaultValue, Operation)
        End Function
        ''' <summary>
        ''' Single-value read filtered by parallel condition arrays. Note that the parameter order
        ''' here puts Operation before ColValue.
        ''' </summary>
        Public Function GetData(GetTable As String, GetArea As String,
                              ColName As String(), Operation As String(),
                              ColValue As System.Object(),
                              Optional DefaultValue As System.Object = Nothing) As Object Implements ISQLiteDataManagement.GetData
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.GetData(GetTable, GetArea, ColName, Operation, ColValue, DefaultValue)
        End Function

        ''' <summary>
        ''' 数据是否存在 
        ''' </summary> 
        Public Function IsData(GetTable As String, GetArea As String) As Boolean Implements ISQLiteDataManagement.IsData
            ' Existence check with no condition, waiting on the CPU limit like every other
            ' delegating call.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.IsData(GetTable, GetArea)
        End Function
        ''' <summary>
        ''' Existence check on one column. The SaveOption overloads use it to choose between Update
        ''' and AddNew.
        ''' </summary>
        Public Function IsData(GetTable As String, GetArea As String, ColName As String, ColValue As System.Object,
                               Optional Operation As String = "=") As Boolean Implements ISQLiteDataManagement.IsData
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.IsData(GetTable, GetArea, ColName, ColValue, Operation)
        End Function

        ''' <summary>
        ''' Existence check on parallel arrays of column names, operators and values.
        ''' </summary>
        Public Function IsData(TableName As String, GetArea As String,
                               ColName As String(), Operation As String(),
                               ColValue As System.Object()) As Boolean Implements ISQLiteDataManagement.IsData
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.IsData(TableName, GetArea, ColName, Operation, ColValue)
        End Function

        ''' <summary>
        ''' 添加信息 
        ''' </summary> 
        '''<returns>1 
        ''' 添加成功
        ''' </returns>
        Public Function AddNew(TableName As String,
                              ColName() As String,
                              ColValue As Object()) As Integer Implements ISQLiteDataManagement.AddNew
            ' Inserts one row, pairing ColName and ColValue by index. The SaveOption overloads use
            ' it for new option names.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.AddNew(TableName, ColName, ColValue)
        End Function
        ''' <summary>
        ''' 更新infor 所有 表
        ''' </summary>
        '''<returns>更新数量
        ''' </returns>
        Public Function Update(TableName As String,
                              ColName As String,
                              ColValue As System.Object) As Integer Implements ISQLiteDataManagement.Update
            ' Sets one column with no condition, passing the same arguments to the inner manager.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Update(TableName, ColName, ColValue)
        End Function

        Public Function Update(TableName As String,
                              ColName As String(),
                              ColValue As Object()) As Integer Implements ISQLiteDataManagement.Update
            ' Sets several columns with no condition, pairing names and values by index.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Update(TableName, ColName, ColValue)
        End Function

        Public Function Update(TableName As String,
                               ColName As String(),
                               ColValue As Object(),
                               ColCondName As String,
                               ColCondValue As System.Object,
                               Optional Operation As String = "=") As Integer Implements ISQLiteDataManagement.Update
            ' Sets several columns in the rows matching one condition. SaveOption uses it to
            ' rewrite OptionValue and Encrypted for one name.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Update(TableName, ColName, ColValue, ColCondName, ColCondValue, Operation)
        End Function

        Public Function Update(TableName As String,
                                               ColName As String,
                                               ColValue As System.Object,
                                               ColCondName As String(),
                                               Operation As String(),
                                               ColCondValue As Object()) As Integer Implements ISQLiteDataManagement.Update
            ' Sets one column in the rows matching parallel condition arrays.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Update(TableName, ColName, ColValue, ColCondName, Operation, ColCondValue)
        End Function

        Public Function Update(TableName As String,
                                               ColName As String(),
                                               ColValue As Object(),
                                               ColCondName As String(),
                                               Operation As String(),
                                               ColCondValue As Object()) As Integer Implements ISQLiteDataManagement.Update
            ' Sets several columns in the rows matching parallel condition arrays.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Update(TableName, ColName, ColValue, ColCondName, Operation, ColCondValue)
        End Function

        Public Function Update(TableName As String,
                               ColName As String,
                               ColValue As System.Object,
                               ColCondName As String,
                               ColCondValue As System.Object,
                               Optional Operation As String = "=") As Integer Implements ISQLiteDataManagement.Update
            ' Sets one column in the rows matching one condition, with "=" as the default
            ' operator.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Update(TableName, ColName, ColValue, ColCondName, ColCondValue, Operation)
        End Function

        Public Function Delete(TableName As String) As Integer Implements ISQLiteDataManagement.Delete
            ' Delete with only a table name. No condition is passed to the inner manager.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Delete(TableName)
        End Function
        ''' <summary>
        ''' 删除
        ''' </summary>
        Public Function Delete(TableName As String,
                               ColCondName As String,
                               ColCondValue As System.Object,
                               Optional Operation As String = "=") As Integer Implements ISQLiteDataManagement.Delete
            ' Deletes the rows matching one condition, with "=" as the default operator.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Delete(TableName, ColCondName, ColCondValue, Operation)
        End Function
        Public Function Delete(TableName As String,
                               ColCondName As String(),
                               Operation As String(),
                               ColCondValue As System.Object()) As Integer Implements ISQLiteDataManagement.Delete
            ' Deletes the rows matching parallel arrays of column names, operators and values.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.Delete(TableName, ColCondName, Operation, ColCondValue)
        End Function

        Public Function DMin(CountTable As String, FindArea As String) As Long Implements ISQLiteDataManagement.DMin
            ' Minimum of FindArea over the whole table, returned as a Long after the CPU wait.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DMin(CountTable, FindArea)
        End Function

        Public Function DMax(CountTable As String, FindArea As String) As Long Implements ISQLiteDataManagement.DMax
            ' Maximum of FindArea over the whole table, returned as a Long after the CPU wait.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DMax(CountTable, FindArea)
        End Function

        Public Function DMax(CountTable As String, FindArea As String,
          ColCondName As String,
                               ColCondValue As System.Object,
                               Optional Operation As String = "=") As Long Implements ISQLiteDataManagement.DMax
            ' Maximum of FindArea over the rows matching one condition.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DMax(CountTable, FindArea, ColCondName, ColCondValue, Operation)
        End Function
        Public Function DCount(CountTable As String, CountArea As String,
                               Optional ConditionStr As String = Nothing) As Long Implements ISQLiteDataManagement.DCount
            ' Count with an optional raw ConditionStr, which defaults to Nothing and is forwarded
            ' as given.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DCount(CountTable, CountArea, ConditionStr)
        End Function

        Public Function DCount(CountTable As String, CountArea As String,
                               ColCondName As String,
                               ColCondValue As System.Object,
                               Optional Operation As String = "=") As Long Implements ISQLiteDataManagement.DCount
            ' Count over the rows matching one condition, with "=" as the default operator.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DCount(CountTable, CountArea, ColCondName, ColCondValue, Operation)
        End Function
        Public Function DCount(CountTable As String, CountArea As String,
                               ColCondName As String(),
                               Operation As String(),
                               ColCondValue As Object()
                              ) As Long Implements ISQLiteDataManagement.DCount
            ' Count over the rows matching parallel condition arrays.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DCount(CountTable, CountArea, ColCondName, Operation, ColCondValue)
        End Function

        Public Function DCountDis(CountTable As String, CountArea As String) As Long Implements ISQLiteDataManagement.DCountDis
            ' Distinct count over the whole table, forwarded after the CPU wait.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DCountDis(CountTable, CountArea)
        End Function
        Public Function DCountDis(CountTable As String, CountArea As String,
                               ColCondName As String,
                               ColCondValue As System.Object,
                               Optional Operation As String = "=") As Long Implements ISQLiteDataManagement.DCountDis
            ' Distinct count over the rows matching one condition, forwarded after the same CPU
            ' wait as every other call.
            Do Until WseShared.CpuUsageTotal <= WseShared.LimitedCPU
                Thread.Sleep(50)
            Loop
            Return m_DataManagement.DCountDis(CountTable, CountArea, ColCondName, ColCondValue, Operation)
        End Function

    End Class
End Namespace
