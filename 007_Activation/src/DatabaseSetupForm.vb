' Lets the user choose where the main database lives (an Access .mdb file, a local SQL Server
' instance with Windows sign-in, or a SQL Server reached with a user ID and password) and saves
' that choice. On load it reads name/value rows from the DatabaseParameters table of the
' ProxyDataRepository in AppState.DataDirectory and pushes them into the controls through the view
' properties. On execute it writes them back row by row and then tries a connection. The three
' radio buttons hold the type and sign-in mode, mirrored in _isAccess. DatabaseType must be
' assigned before ConnectionSqlType, because that setter reads the field.
Imports LorbeTro.Models
Imports LorbeTro.LocalDatabase
Imports LorbeTro.MainDatabase
Imports LorbeTro.Utils

Public Class DatabaseSetupForm : Implements IDatabaseConnectionView
    ''' <summary>
    ''' Mirrors rdAccess.Checked. DatabaseType reads this field rather than the radio button, so the
    ''' click handler and the DatabaseType setter both refresh it.
    ''' </summary>
    Private _isAccess As Boolean
    Public Property StatusMessage As String Implements IDatabaseConnectionView.StatusMessage
    Public Property IsConfirmed As Boolean Implements IDatabaseConnectionView.IsConfirmed
    Public Sub New()
        InitializeComponent()

        Me.Icon = System.Drawing.Icon.FromHandle(ResourceAccess.db.GetHicon)
        Me.Text = Localizer.Localize(805, "Main database")
        _isAccess = rdAccess.Checked
        groupDatabaseType.Values.Heading = Localizer.Localize(806, "Connection database type")

        AddHandler Me.Load, AddressOf DatabaseSetupForm_Load
        AddHandler rdSQLServer.Click, AddressOf rdDatabaseType_Click
        AddHandler rdWindowSQL.Click, AddressOf rdDatabaseType_Click
        AddHandler rdAccess.Click, AddressOf rdDatabaseType_Click
        AddHandler cbSQLLocalServer.DropDown, AddressOf cbSQLLocalServer_DropDown
        AddHandler btGetPath.Click, AddressOf btGetPath_Click
        AddHandler btExecute.Click, AddressOf btExecute_Click
        ' Cancel closes without touching IsConfirmed, so a caller can tell it apart from a save.
        AddHandler btCancel.Click, Sub() Close()
    End Sub

    Private Sub DatabaseSetupForm_Load(sender As Object, e As EventArgs)
        ' Builds a ParamName-to-ParamValue map from all rows. A duplicate ParamName makes
        ' ToDictionary throw, and any of the nine names read below that is missing from the table
        ' throws KeyNotFoundException.
        Dim p = Tranfer.ConvertDataTable(Of DatabaseParameterModel)(New ProxyDataRepository(AppState.DataDirectory).GetTable("DatabaseParameters", "*")).ToDictionary(Function(x) x.ParamName, Function(x) x.ParamValue)
        ' DatabaseType is set first because the ConnectionSqlType setter on the next line chooses
        ' radios from _isAccess, which this assignment sets.
        DatabaseType = CType(Check.ParserInt(p("DataType")), DatabaseTypes)
        ConnectionSqlType = CType(Check.ParserInt(p("ConnSQLType")), ConnSQLTypes)
        AccessDatabasePath = p("AccessDatabasePath")
        LocalServerName = p("SQLLocalServer")
        LocalDataName = p("SQLLocalDataName")
        SqlServerName = p("SQLServer")
        SqlUserID = p("SQLUserID")
        SqlPassword = p("SQLPassword")
        SqlDataName = p("SQLDataName")
        ' Called directly so the group boxes are enabled to match the restored radios, just as a
        ' click would.
        rdDatabaseType_Click(sender, e)
    End Sub

    Private Sub rdDatabaseType_Click(sender As Object, e As EventArgs)
        ' Only the group for the checked radio stays enabled; checking rdWindowSQL, for example,
        ' disables groupAccess and groupSQLServer.
        _isAccess = rdAccess.Checked
        groupAccess.Enabled = rdAccess.Checked
        groupWindowSQL.Enabled = rdWindowSQL.Checked
        groupSQLServer.Enabled = rdSQLServer.Checked
    End Sub

    ''' <summary>Lists the SQL Server instances installed on this machine.</summary>
    Private Sub cbSQLLocalServer_DropDown(sender As Object, e As EventArgs)
        ' Refilled on every drop-down so the list reflects the registry as it is now; when the key
        ' is absent the list stays empty.
        cbSQLLocalServer.Items.Clear()
        Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
            If key Is Nothing Then Return
            For Each instance In key.GetValueNames()
                ' Each value name under the key is an instance name. The default instance
                ' MSSQLSERVER becomes "." and a named one such as SQLEXPRESS becomes
                ' ".\SQLEXPRESS".
                cbSQLLocalServer.Items.Add(If(instance = "MSSQLSERVER", ".", ".\" & instance))
            Next
        End Using
    End Sub

    Private Sub btGetPath_Click(sender As Object, e As EventArgs)
        Using dialog As New OpenFileDialog With {.Filter = "Access database (*.mdb)|*.mdb"}
            ' Cancelling the dialog leaves the current path unchanged.
            If dialog.ShowDialog(Me) = DialogResult.OK Then AccessDatabasePath = dialog.FileName
        End Using
    End Sub

    ''' <summary>
    ''' Saves the choice in the proxy's store, then tries the main database as the proxy will build
    ''' it (ResolveMainDatabase) and says whether it answers.
    ''' </summary>
    Private Sub btExecute_Click(sender As Object, e As EventArgs)
        Dim store As New ProxyDataRepository(AppState.DataDirectory)
        ' Each pair updates the row whose ParamName matches the key. The writes come before the
        ' test because the test connection is built from the stored values, not from the controls.
        For Each p In New Dictionary(Of String, String) From {
                {"DataType", CInt(DatabaseType).ToString()}, {"ConnSQLType", CInt(ConnectionSqlType).ToString()},
                {"AccessDatabasePath", AccessDatabasePath}, {"SQLLocalServer", LocalServerName}, {"SQLLocalDataName", LocalDataName},
                {"SQLServer", SqlServerName}, {"SQLUserID", SqlUserID}, {"SQLPassword", SqlPassword}, {"SQLDataName", SqlDataName}}
            store.Update("DatabaseParameters", "ParamValue", p.Value, "ParamName", p.Key)
        Next
        ' Set before the test, so the choice counts as confirmed even when the connection fails.
        IsConfirmed = True
        ' Any exception from resolving or connecting becomes the status text instead of escaping
        ' the handler.
        Try
            StatusMessage = If(New MainDatabaseRepository(store.ResolveMainDatabase()).IsDataConnection(), "the main database answers.", "the main database cannot be reached.")
        Catch ex As Exception
            StatusMessage = "the main database cannot be reached: " & ex.Message
        End Try
        MessageBox.Show(Me, "Saved; " & StatusMessage, Text)
    End Sub
    Public Event ExecuteRequested As EventHandler Implements IDatabaseConnectionView.ExecuteRequested
    Public Event PathRequested As EventHandler Implements IDatabaseConnectionView.PathRequested
    Public Property DatabaseType As DatabaseTypes Implements IDatabaseConnectionView.DatabaseType
        Get
            ' Only two values come out here; Windows versus SQL sign-in is carried separately by
            ' ConnectionSqlType.
            If _isAccess = True Then
                Return DatabaseTypes.Access
            Else
                Return DatabaseTypes.SQLServer
            End If
        End Get
        Set(value As DatabaseTypes)
            If value = DatabaseTypes.Access Then
                rdAccess.Checked = True
                _isAccess = True
                rdWindowSQL.Checked = False
                rdSQLServer.Checked = False
            Else
                ' A non-Access value leaves rdWindowSQL and rdSQLServer as they are, and
                ' ConnectionSqlType then decides which of them is checked.
                rdAccess.Checked = False
                _isAccess = False
            End If
        End Set
    End Property
    Public Property AccessDatabasePath As String Implements IDatabaseConnectionView.AccessDatabasePath
        Get
            Return txtAccessDatabasePath.Text
        End Get
        Set(value As String)
            txtAccessDatabasePath.Text = value
        End Set
    End Property
    Public Property SqlServerName As String Implements IDatabaseConnectionView.SqlServerName
        Get
            Return txtSQLServer.Text
        End Get
        Set(value As String)
            txtSQLServer.Text = value
        End Set
    End Property
    Public Property SqlDataName As String Implements IDatabaseConnectionView.SqlDataName
        Get
            Return txtSQLDataName.Text
        End Get
        Set(value As String)
            txtSQLDataName.Text = value
        End Set
    End Property
    Public Property SqlUserID As String Implements IDatabaseConnectionView.SqlUserID
        Get
            Return txtSQLUserID.Text
        End Get
        Set(value As String)
            txtSQLUserID.Text = value
        End Set
    End Property
    Public Property SqlPassword As String Implements IDatabaseConnectionView.SqlPassword
        Get
            Return txtSQLPassword.Text
        End Get
        Set(value As String)
            txtSQLPassword.Text = value
        End Set
    End Property
    Public Property ConnectionSqlType As ConnSQLTypes Implements IDatabaseConnectionView.ConnectionSqlType
        '0 - Windows Author
        '1 - SQL Author
        Get
            ' With Access checked neither SQL radio is checked, so this returns SQL; the Access
            ' case is told apart by DatabaseType instead.
            If rdWindowSQL.Checked Then
                Return ConnSQLTypes.Window
            Else
                Return ConnSQLTypes.SQL
            End If
        End Get
        Set(value As ConnSQLTypes)
            ' Tests _isAccess rather than value, so when Access is chosen the stored sign-in mode
            ' is ignored and the Access radio is set again.
            If _isAccess Then
                rdAccess.Checked = True
                rdSQLServer.Checked = False
                rdWindowSQL.Checked = False
            Else
                rdAccess.Checked = False
                If value = ConnSQLTypes.Window Then
                    rdWindowSQL.Checked = True
                    rdSQLServer.Checked = False
                Else
                    rdSQLServer.Checked = True
                    rdWindowSQL.Checked = False
                End If
            End If
        End Set
    End Property
    Public Property LocalServerName As String Implements IDatabaseConnectionView.LocalServerName
        Get
            ' Reads the combo box text, so a server name typed by hand is kept as well as one
            ' picked from the registry list.
            Return cbSQLLocalServer.Text
        End Get
        Set(value As String)
            cbSQLLocalServer.Text = value
        End Set
    End Property
    Public Property LocalDataName As String Implements IDatabaseConnectionView.LocalDataName
        Get
            Return txtSQLLocalDataName.Text
        End Get
        Set(value As String)
            txtSQLLocalDataName.Text = value
        End Set
    End Property
    Public ReadOnly Property ConnectionLabel As String Implements IDatabaseConnectionView.ConnectionLabel
    Public ReadOnly Property ConnectionHint As String Implements IDatabaseConnectionView.ConnectionHint

End Class
