' Implements IDataManagement over an OLE DB data source. Methods build SQL text from the table,
' column, operator and order strings they receive, and bind condition and column values as command
' parameters. Each query or write opens its own connection from the stored connection string and
' closes it in a Finally block. Most of them run the statement inside a transaction that is
' committed on success, or rolled back before the error is rethrown with the SQL text added. Calls
' share only the connection string, so they can come in any order. Inserts and updates repeat
' while the provider reports a lock, and ModifyTable uses the other methods to add missing columns
' and tables.
Imports System.Data.OleDb
Imports LorbeTro.MainDatabase
Imports LorbeTro.Utils

Namespace App.OleDbAccess
    Partial Friend Class OleDbDataManager
        Implements IDataManagement
        ''' <summary>
        ''' Connection string given to the constructor and read by every method that opens a
        ''' connection. No connection object is kept between calls, so this string is the only state
        ''' the instance holds.
        ''' </summary>
        Private ConnStr As String
        ''' <summary>
        ''' Stores the string without checking it. A malformed or unreachable connection string only
        ''' shows up at the first Open call, where the calling method's catch passes the error on;
        ''' IsDataConnection is the exception and turns that failure into False.
        ''' </summary>
        Public Sub New(ConnectString As String)
            ConnStr = ConnectString
        End Sub

        ''' <summary>
        ''' Runs the caller's complete SELECT text unchanged and returns the filled table. The
        ''' DataSet is new on each call, so Tables(0) is the table Fill created. tableName only
        ''' names that DataTable and takes no part in the query, so SelectStr alone decides what is
        ''' read.
        ''' </summary>
        Public Function GetTableByStr(tableName As String, SelectStr As String) As DataTable Implements IDataManagement.GetTableByStr
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    ' Even a plain read is wrapped in a transaction and committed after Fill. The
                    ' other query methods follow the same pattern: open, begin, run, commit,
                    ' close.
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim dsDataCommit As New DataSet
                            Dim DataComm As New OleDbCommand() With {.Connection = DataConnection, .CommandType = CommandType.Text, .CommandText = SelectStr}
                            ' The command has to be enlisted in the pending transaction. ADO.NET
                            ' refuses to execute a command on a connection with an open local
                            ' transaction unless the command's Transaction property is set to it.
                            DataComm.Transaction = DataTran
                            Dim DataAdp As New OleDbDataAdapter With {.SelectCommand = DataComm}
                            DataAdp.Fill(dsDataCommit, tableName)
                            DataTran.Commit()
                            ' Fill has already read all rows into memory, so the returned table
                            ' stays usable after the connection and transaction are disposed.
                            Return dsDataCommit.Tables(0)
                        Catch ex As Exception
                            ' The rollback comes first, and then a new exception is thrown. That
                            ' exception carries only the original message, a CRLF and the SQL
                            ' text. The original exception is not attached as inner exception, so
                            ' callers get a plain Exception and must read the message to see what
                            ' failed.
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    ' This outer catch receives failures from Open and BeginTransaction, as well
                    ' as the wrapped exception from the inner block, and passes them on without
                    ' adding anything.
                    Throw ex
                Finally
                    ' Runs on every path, including after a successful Return. Closing an
                    ' OleDbConnection that is already closed does nothing, so the earlier Close
                    ' calls in the other methods and this one do not conflict.
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Appends a single-column WHERE clause and an optional ORDER BY to the caller's SELECT, so
        ''' SelectStr must end where a WHERE may follow and must not already contain one. The
        ''' condition value travels as a parameter, while the column name, operator and order text
        ''' are pasted into the SQL.
        ''' </summary>
        Public Function GetTableByStr(tableName As String, SelectStr As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=", Optional Order As String = "") As DataTable Implements IDataManagement.GetTableByStr
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    ' Worked example: SelectStr "Select * From UserInfo", ColCondName "UserID",
                    ' Operation "=" gives "Select * From UserInfo Where (UserID=@UserID)".
                    ' Operation is pasted with no spaces, so word operators must carry their own,
                    ' e.g. " Like ". Otherwise the text reads "UserIDLike@UserID".
                    SelectStr = SelectStr & " Where (" & ColCondName & Operation & "@" & ColCondName & ")"
                    ' Order is raw SQL such as "UserName Desc" and is added only when
                    ' Check.IsNullOrEmpty reports it as non-empty. With the default "", no ORDER
                    ' BY is written.
                    If Check.IsNullOrEmpty(Order) = False Then SelectStr = SelectStr & " Order By " & Order
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim dsDataCommit As New DataSet
                            Dim DataComm As New OleDbCommand
                            DataComm.Connection = DataConnection
                            DataComm.CommandType = CommandType.Text
                            DataComm.CommandText = SelectStr
                            With DataComm
                                .Transaction = DataTran
                                ' OLE DB binds parameters by the order in which they are added,
                                ' not by name. With one placeholder and one parameter the name
                                ' only needs to look like the one in the text.
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                Dim DataAdp As New OleDbDataAdapter
                                With DataAdp
                                    .SelectCommand = DataComm
                                    .Fill(dsDataCommit, tableName)
                                    DataTran.Commit()
                                    ' The connection is closed before returning. The Finally block
                                    ' closes it again, which has no further effect.
                                    DataConnection.Close()
                                    Return dsDataCommit.Tables(0)
                                End With
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        Public Function GetTableByStr(tableName As String, SelectStr As String, ColCondName() As String, Operation() As String, ColCondValue() As Object, Optional Order As String = "") As DataTable Implements IDataManagement.GetTableByStr
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    SelectStr = SelectStr & " Where ("
                    ' Worked example: names {"UserID","Dept"} and operators {"=",">"} build "
                    ' Where (UserID=@0 And Dept>@1)". An empty ColCondName array leaves " Where
                    ' ()", which the provider will not accept.
                    For i = 0 To ColCondName.Length - 1
                        If i < ColCondName.Length - 1 Then
                            SelectStr = SelectStr & ColCondName(i) & Operation(i) & "@" & i.ToString & " And "
                        Else
                            SelectStr = SelectStr & ColCondName(i) & Operation(i) & "@" & i.ToString
                        End If
                    Next
                    SelectStr = SelectStr & ")"
                    If Check.IsNullOrEmpty(Order) = False Then SelectStr = SelectStr & " Order By " & Order
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim dsDataCommit As New DataSet
                            Dim DataComm As New OleDbCommand
                            DataComm.Connection = DataConnection
                            DataComm.CommandType = CommandType.Text
                            DataComm.CommandText = SelectStr
                            With DataComm
                                .Transaction = DataTran
                                ' This loop runs over ColCondValue while the text loop ran over
                                ' ColCondName, so the two arrays must have the same length.
                                ' Because binding is positional, value i must fill condition i. An
                                ' Operation array shorter than ColCondName throws
                                ' IndexOutOfRangeException while the text is built.
                                For i = 0 To ColCondValue.Length - 1
                                    .Parameters.AddWithValue("@" & i.ToString, ColCondValue(i))
                                Next
                                Dim DataAdp As New OleDbDataAdapter
                                DataAdp.SelectCommand = DataComm
                                DataAdp.Fill(dsDataCommit, tableName)
                                DataTran.Commit()
                                DataConnection.Close()
                                Return dsDataCommit.Tables(0)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Reads the columns in GetArea, e.g. "*" or "UserID,UserName", from every row of
        ''' tableName. Unlike GetTableByStr, the SELECT is built here, so tableName both names the
        ''' table read and names the returned DataTable.
        ''' </summary>
        Public Function GetTable(tableName As String, GetArea As String, Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim dsDataCommit As New DataSet
                    ' Worked example: tableName "Shifts", GetArea "ShiftID", Order "" gives
                    ' "Select ShiftID from Shifts". ModifyTable uses exactly this form to list
                    ' keys. Without an Order, rows come back in whatever order the database
                    ' returns them.
                    Dim cmm As String = "Select " & GetArea & " from " & tableName
                    ' Here the test is Order <> "" instead of Check.IsNullOrEmpty. In Visual
                    ' Basic, Nothing compares equal to "", so passing Nothing also skips the ORDER
                    ' BY.
                    If Order <> "" Then cmm = cmm & " Order By " & Order
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandType = CommandType.Text
                                .CommandText = cmm
                                .Transaction = DataTran
                                Dim DataAdp As New OleDbDataAdapter
                                With DataAdp
                                    .SelectCommand = DataComm
                                    .Fill(dsDataCommit, tableName)
                                    DataTran.Commit()
                                    DataConnection.Close()
                                    Return dsDataCommit.Tables(0)
                                End With
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        Public Function GetTable(tableName As String, GetArea As String, ColName As String, ColValue As Object, Optional Operation As String = "=", Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Using DataConnection As New OleDbConnection(ConnStr)  '---Dùng Using - nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim dsDataCommit As New DataSet
                    Dim cmm As String = "Select " & GetArea & " from " & tableName & " Where (" & ColName & Operation & "@" & ColName & ")"
                    If Order <> "" Then cmm = cmm & " Order By " & Order
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                ' CommandType is not set here. Its default is Text, so the built
                                ' SELECT runs the same way as in the overloads that set it
                                ' explicitly.
                                .CommandText = cmm
                                With .Parameters
                                    ' The value is bound by position, so it must be the only
                                    ' parameter. Operation is pasted directly between the column
                                    ' and the placeholder, and word operators need their own
                                    ' spaces.
                                    .AddWithValue("@" & ColName, ColValue)
                                End With
                                .Transaction = DataTran
                                Dim DataAdp As New OleDbDataAdapter
                                With DataAdp
                                    .SelectCommand = DataComm
                                    .Fill(dsDataCommit, tableName)
                                    DataTran.Commit()
                                    DataConnection.Close()
                                    Return dsDataCommit.Tables(0)
                                End With
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        Public Function GetTable(tableName As String, GetArea As String, ColName() As String, Operation() As String, ColValue() As Object, Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Using DataConnection As New OleDbConnection(ConnStr)  '---Dùng Using - nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim dsDataCommit As New DataSet
                    Dim cmm As String = "Select " & GetArea & " from " & tableName & " Where ("
                    ' Worked example: ColName {"A","B"}, Operation {"=","<"} build "Select * from
                    ' T Where (A=@0 And B<@1)". The closing parenthesis is added after the loop,
                    ' so an empty ColName leaves "Where ()".
                    For i = 0 To ColName.Length - 1
                        If i < ColName.Length - 1 Then
                            cmm = cmm & ColName(i) & Operation(i) & "@" & i.ToString & " And "
                        Else
                            cmm = cmm & ColName(i) & Operation(i) & "@" & i.ToString
                        End If
                    Next
                    cmm = cmm & ")"
                    If Order <> "" Then cmm = cmm & " Order By " & Order
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                ' Values are added in array order to match @0, @1 in the text.
                                ' ColValue must be as long as ColName, because no length check is
                                ' made before the query runs.
                                For i = 0 To ColValue.Length - 1
                                    .Parameters.AddWithValue("@" & i.ToString, ColValue(i))
                                Next
                                .Transaction = DataTran
                                Dim DataAdp As New OleDbDataAdapter
                                With DataAdp
                                    .SelectCommand = DataComm
                                    .Fill(dsDataCommit, tableName)
                                    DataTran.Commit()
                                    DataConnection.Close()
                                    Return dsDataCommit.Tables(0)
                                End With
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Returns one value: the first column of the first row returned by "Select GetArea from
        ''' GetTable". A NULL in that cell, or no row at all, is replaced by DefaultValue.
        ''' </summary>
        Public Function GetData(GetTable As String, GetArea As String, Optional DefaultValue As Object = Nothing) As Object Implements IDataManagement.GetData
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select " & GetArea & " from " & GetTable
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Transaction = DataTran
                                ' ExecuteScalar returns Nothing when the query yields no rows, and
                                ' DBNull.Value when the first cell holds NULL. Both cases are
                                ' mapped to DefaultValue below.
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                DataConnection.Close()
                                ' Worked example: with DefaultValue 0, an empty table gives
                                ' Nothing and returns 0, and a NULL cell gives DBNull and also
                                ' returns 0. When DefaultValue is itself Nothing, both cases
                                ' return Nothing.
                                If IsDBNull(ret) Then ret = DefaultValue
                                If ret Is Nothing Then Return DefaultValue Else Return ret
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        Public Function GetData(GetTable As String, GetArea As String, ColName As String, ColValue As Object, Optional DefaultValue As Object = Nothing, Optional Operation As String = "=") As Object Implements IDataManagement.GetData
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select " & GetArea & " from " & GetTable & " Where (" & ColName & Operation & "@" & ColName & ")"
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Parameters.AddWithValue("@" & ColName, ColValue)
                                .Transaction = DataTran
                                ' When several rows match, only the first cell of the first row is
                                ' returned. Which row comes first is not fixed, because the query
                                ' has no ORDER BY.
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                DataConnection.Close()
                                If IsDBNull(ret) Then ret = DefaultValue
                                If ret Is Nothing Then Return DefaultValue Else Return ret
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Multi-condition GetData. Position i of ColName, Operation and ColValue forms one
        ''' condition, and the conditions are joined with And. Placeholders here are "@" plus the
        ''' column name, not a number.
        ''' </summary>
        Public Function GetData(GetTable As String, GetArea As String, ColName() As String, Operation() As String, ColValue() As Object, Optional DefaultValue As Object = Nothing) As Object Implements IDataManagement.GetData
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select " & GetArea & " from " & GetTable & " Where ("
                    For i = 0 To ColName.Length - 1
                        If i < ColName.Length - 1 Then
                            ' Worked example: ColName {"UserID","TimeDate"} with {"=",">="} build
                            ' " Where (UserID=@UserID And TimeDate>=@TimeDate)". The closing
                            ' parenthesis is added after the loop, so an empty array leaves "Where
                            ' ()".
                            cmm = cmm & ColName(i) & Operation(i) & "@" & ColName(i) & " And "
                        Else
                            cmm = cmm & ColName(i) & Operation(i) & "@" & ColName(i)
                        End If
                    Next
                    cmm = cmm & ")"
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                For i = 0 To ColValue.Length - 1
                                    ' Parameters are named after ColName(i) but bound by position,
                                    ' so value i fills condition i. ColValue may not be longer
                                    ' than ColName, or the name lookup runs past the end of
                                    ' ColName.
                                    .Parameters.AddWithValue("@" & ColName(i), ColValue(i))
                                Next
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                DataConnection.Close()
                                If IsDBNull(ret) Then ret = DefaultValue
                                If ret Is Nothing Then Return DefaultValue Else Return ret
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Reports whether "Select GetArea from GetTable" returns at least one row. This is decided
        ''' from ExecuteScalar, so only the first cell is read.
        ''' </summary>
        Public Function IsData(GetTable As String, GetArea As String) As Boolean Implements IDataManagement.IsData
            Using DataConnection As New OleDbConnection(ConnStr)  '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select " & GetArea & " from " & GetTable
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                DataConnection.Close()
                                ' The test is only against Nothing, which ExecuteScalar returns
                                ' when there is no row. A row whose first cell is NULL yields
                                ' DBNull.Value, which is not Nothing, so such a row still counts
                                ' as data and returns True.
                                Return ret IsNot Nothing
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        Public Function IsData(GetTable As String, GetArea As String, ColName As String, ColValue As Object, Optional Operation As String = "=") As Boolean Implements IDataManagement.IsData
            Using DataConnection As New OleDbConnection(ConnStr)  '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select " & GetArea & " from " & GetTable & " Where (" & ColName & Operation & "@" & ColName & ")"
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Parameters.AddWithValue("@" & ColName, ColValue)
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                DataConnection.Close()
                                Return ret IsNot Nothing
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Multi-condition existence check. The SQL is built like GetData's array overload, with
        ''' placeholders named after the columns and conditions joined with And.
        ''' </summary>
        Public Function IsData(TableName As String, GetArea As String, ColName() As String, Operation() As String, ColValue() As Object) As Boolean Implements IDataManagement.IsData
            Using DataConnection As New OleDbConnection(ConnStr)  '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select " & GetArea & " from " & TableName & " Where ("
                    For i = 0 To ColName.Length - 1
                        If i < ColName.Length - 1 Then
                            cmm = cmm & ColName(i) & Operation(i) & "@" & ColName(i) & " And "
                        Else
                            ' Here the closing parenthesis is written inside the last loop pass,
                            ' not after the loop. With an empty ColName array the text therefore
                            ' ends in an open "Where (", and the provider rejects it.
                            cmm = cmm & ColName(i) & Operation(i) & "@" & ColName(i) & ")"
                        End If
                    Next
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                For i = 0 To ColValue.Length - 1
                                    .Parameters.AddWithValue("@" & ColName(i), ColValue(i))
                                Next
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                DataConnection.Close()
                                Return ret IsNot Nothing
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Inserts one row and returns the affected-row count from ExecuteNonQuery, normally 1. The
        ''' insert text comes from SqlBuilder.GenInsertCmm and the values from
        ''' SqlBuilder.GenAddParams. Position i of ColValue belongs to column i of ColName.
        ''' </summary>
        Public Function AddNew(TableName As String, ColName As String(), ColValue As Object()) As Integer Implements IDataManagement.AddNew
            ' Checked before any connection is opened, so a count mismatch costs no round trip.
            ' For example, 3 names with 2 values throws "Length not match!" immediately.
            If ColName.Length <> ColValue.Length Then Throw New System.Exception("Length not match!")
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    ' Built once, outside the retry loop. Every pass reuses the same text, and
                    ' only the command object and its parameters are rebuilt.
                    Dim cmm As String = SqlBuilder.GenInsertCmm(TableName, ColName)
                    Dim Added As Integer = 0
                    Dim BreakValue As Boolean
                    ' Retry loop. Each pass begins a fresh transaction on the same open
                    ' connection. A pass ends the method either by returning after commit or by
                    ' throwing, unless the provider's lock message was seen. There is no pass
                    ' limit and no pause between passes.
                    Do
                        BreakValue = True
                        Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                            Try
                                ' A new command on every pass means a retry does not add the value
                                ' parameters a second time onto the previous command.
                                Dim DataComm As New OleDbCommand
                                With DataComm
                                    .Connection = DataConnection
                                    .CommandText = cmm
                                    SqlBuilder.GenAddParams(DataComm, ColValue)
                                    .Transaction = DataTran
                                    Added = DataComm.ExecuteNonQuery()
                                    DataTran.Commit()
                                    DataConnection.Close()
                                    Return Added
                                End With
                            Catch ex As Exception
                                ' Rollback errors are swallowed here. That way the original
                                ' exception's message, not a rollback failure, decides whether to
                                ' retry or rethrow.
                                Try
                                    DataTran.Rollback()
                                Catch ex1 As Exception
                                End Try
                                ' Only a message containing this exact text counts as a lock.
                                ' Every other error ends the loop by throwing the message with the
                                ' SQL text appended.
                                If ex.Message.Contains("Could not update; currently locked") Then
                                    BreakValue = False
                                Else
                                    Throw New System.Exception(ex.Message & vbCrLf & cmm)
                                End If
                            End Try
                        End Using
                    Loop Until BreakValue
                    Return Added
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Sets one column through SqlBuilder.GenUpdateCmm, which is given no condition here, and
        ''' returns the affected-row count. It uses the same lock-retry loop as AddNew.
        ''' </summary>
        Public Function Update(TableName As String, ColName As String, ColValue As Object) As Integer Implements IDataManagement.Update
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    ' The single name and value are wrapped in one-element arrays, so the
                    ' SqlBuilder helpers only need to handle the array form.
                    Dim cmm As String = SqlBuilder.GenUpdateCmm(TableName, New String() {ColName})
                    Dim Updated As Integer = 0
                    Dim BreakValue As Boolean
                    Do
                        BreakValue = True
                        Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                            Try
                                Dim DataComm As New OleDbCommand
                                With DataComm
                                    .Connection = DataConnection
                                    .CommandText = cmm
                                    SqlBuilder.GenAddParams(DataComm, New Object() {ColValue})
                                    .Transaction = DataTran
                                    ' Unlike AddNew, there is no Return inside the loop. A
                                    ' successful pass leaves BreakValue True, the loop ends, and
                                    ' the count stored here is returned below.
                                    Updated = DataComm.ExecuteNonQuery()
                                    DataTran.Commit()
                                    DataConnection.Close()
                                End With
                            Catch ex As Exception
                                Try
                                    DataTran.Rollback()
                                Catch ex1 As Exception
                                End Try
                                If ex.Message.Contains("Could not update; currently locked") Then
                                    BreakValue = False
                                Else
                                    Throw New Exception(ex.Message & vbCrLf & cmm)
                                End If
                            End Try
                        End Using
                    Loop Until BreakValue
                    ' After a successful pass, Updated holds the ExecuteNonQuery result. Lock
                    ' retries overwrite it on each pass, so only the final pass's count is
                    ' returned.
                    Return Updated
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Sets several columns at once. Position i of ColValue goes to column i of ColName, and no
        ''' condition is passed to GenUpdateCmm. The length check comes before the connection is
        ''' opened.
        ''' </summary>
        Public Function Update(TableName As String, ColName() As String, ColValue() As Object) As Integer Implements IDataManagement.Update
            If ColName.Length <> ColValue.Length Then Throw New System.Exception("Length not match!")
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    ' The text is built once and reused on every retry pass. Each pass still
                    ' builds a new command and adds the values again.
                    Dim cmm As String = SqlBuilder.GenUpdateCmm(TableName, ColName)
                    Dim Updated As Integer = 0
                    Dim BreakValues As Boolean
                    Do
                        BreakValues = True
                        Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                            Try
                                Dim DataComm As New OleDbCommand
                                With DataComm
                                    .Connection = DataConnection
                                    .CommandText = cmm
                                    SqlBuilder.GenAddParams(DataComm, ColValue)
                                    .Transaction = DataTran
                                    Updated = DataComm.ExecuteNonQuery()
                                    DataTran.Commit()
                                    DataConnection.Close()
                                End With
                            Catch ex As Exception
                                Try
                                    DataTran.Rollback()
                                Catch ex1 As Exception
                                End Try
                                If ex.Message.Contains("Could not update; currently locked") Then
                                    BreakValues = False
                                Else
                                    Throw New Exception(ex.Message & vbCrLf & cmm)
                                End If
                            End Try
                        End Using
                    Loop Until BreakValues
                    Return Updated
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Sets several columns on the rows matching one condition. The value parameters are added
        ''' first and the condition parameter last. Because OLE DB binds by position, the text from
        ''' GenUpdateCmm must place the SET placeholders before the WHERE placeholder.
        ''' </summary>
        Public Function Update(TableName As String, ColName() As String, ColValue() As Object, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Update
            If ColName.Length <> ColValue.Length Then Throw New System.Exception("Length not match!")
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = SqlBuilder.GenUpdateCmm(TableName, ColName, ColCondName, Operation)
                    Dim Updated As Integer = 0
                    Dim BreakValues As Boolean
                    Do
                        BreakValues = True
                        Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                            Try
                                Dim DataComm As New OleDbCommand
                                With DataComm
                                    .Connection = DataConnection
                                    .CommandText = cmm
                                    SqlBuilder.GenAddParams(DataComm, ColValue)
                                    ' Added after all value parameters so that it fills the last
                                    ' placeholder, the one in the WHERE part.
                                    .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                    .Transaction = DataTran
                                    Updated = DataComm.ExecuteNonQuery()
                                    DataTran.Commit()
                                    DataConnection.Close()
                                End With
                            Catch ex As Exception
                                Try
                                    DataTran.Rollback()
                                Catch ex1 As Exception
                                End Try
                                If ex.Message.Contains("Could not update; currently locked") Then
                                    BreakValues = False
                                Else
                                    Throw New Exception(ex.Message & vbCrLf & cmm)
                                End If
                            End Try
                        End Using
                    Loop Until BreakValues
                    Return Updated
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Sets one column on rows matching several conditions, passed as parallel arrays of names,
        ''' operators and values. No length check is made here on the condition arrays or between
        ''' them.
        ''' </summary>
        Public Function Update(TableName As String, ColName As String, ColValue As Object, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Integer Implements IDataManagement.Update
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = SqlBuilder.GenUpdateCmm(TableName, New String() {ColName}, ColCondName, Operation)
                    Dim Updated As Integer = 0
                    Dim BreakValues As Boolean
                    Do
                        BreakValues = True
                        Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                            Try
                                Dim DataComm As New OleDbCommand
                                With DataComm
                                    .Connection = DataConnection
                                    .CommandText = cmm
                                    SqlBuilder.GenAddParams(DataComm, New Object() {ColValue})
                                    ' Condition values are added after the single SET value, in
                                    ' array order, so ColCondValue(i) must fill condition i in the
                                    ' text from GenUpdateCmm.
                                    SqlBuilder.GenAddCondParams(DataComm, ColCondValue)
                                    .Transaction = DataTran
                                    Updated = DataComm.ExecuteNonQuery()
                                    DataTran.Commit()
                                    DataConnection.Close()
                                End With
                            Catch ex As Exception
                                Try
                                    DataTran.Rollback()
                                Catch ex1 As Exception
                                End Try
                                If ex.Message.Contains("Could not update; currently locked") Then
                                    BreakValues = False
                                Else
                                    Throw New System.Exception(ex.Message & vbCrLf & cmm)
                                End If
                            End Try
                        End Using
                    Loop Until BreakValues
                    Return Updated
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Full form: several columns set on rows matching several conditions. Unlike the other
        ''' Update overloads, the connection is closed only by Finally, and non-lock failures are
        ''' rethrown as the original exception rather than wrapped with the SQL text.
        ''' </summary>
        Public Function Update(TableName As String, ColName() As String, ColValue() As Object, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Integer Implements IDataManagement.Update
            If ColName.Length <> ColValue.Length Then Throw New System.Exception("Length not match!")
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = SqlBuilder.GenUpdateCmm(TableName, ColName, ColCondName, Operation)
                    Dim Updated As Integer = 0
                    Dim BreakValues As Boolean
                    Do
                        BreakValues = True
                        Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                            Try
                                Dim DataComm As New OleDbCommand
                                With DataComm
                                    .Connection = DataConnection
                                    .CommandText = cmm
                                    SqlBuilder.GenAddParams(DataComm, ColValue)
                                    ' Values first, conditions second. The text from GenUpdateCmm
                                    ' must list its placeholders in the same order, because
                                    ' binding is positional.
                                    SqlBuilder.GenAddCondParams(DataComm, ColCondValue)
                                    .Transaction = DataTran
                                    Updated = DataComm.ExecuteNonQuery()
                                    DataTran.Commit()
                                End With
                            Catch ex As Exception
                                Try
                                    DataTran.Rollback()
                                Catch ex1 As Exception
                                End Try
                                If ex.Message.Contains("Could not update; currently locked") Then
                                    BreakValues = False
                                Else
                                    ' Here the caught exception itself propagates. Its message
                                    ' does not include the SQL text that the other overloads
                                    ' append.
                                    Throw ex
                                End If
                            End Try
                        End Using
                    Loop Until BreakValues
                    Return Updated
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' One column set on rows matching one condition. ModifyTable uses this overload to fill
        ''' each newly added column row by row through the row's key.
        ''' </summary>
        Public Function Update(TableName As String, ColName As String, ColValue As Object, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer _
            Implements IDataManagement.Update
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = SqlBuilder.GenUpdateCmm(TableName, New String() {ColName}, ColCondName, Operation)
                    Dim Updated As Integer = 0
                    Dim BreakValues As Boolean
                    Do
                        BreakValues = True
                        Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                            Try
                                Dim DataComm As New OleDbCommand
                                With DataComm
                                    .Connection = DataConnection
                                    .CommandText = cmm
                                    SqlBuilder.GenAddParams(DataComm, New Object() {ColValue})
                                    With .Parameters
                                        ' The condition parameter follows the single value
                                        ' parameter. The condition placeholder must therefore come
                                        ' after the SET placeholder in the text from GenUpdateCmm.
                                        .AddWithValue("@" & ColCondName, ColCondValue)
                                    End With
                                    .Transaction = DataTran
                                    ' The returned count is the number of rows matched by the
                                    ' condition. For example, a key condition on a unique column
                                    ' gives 1, and a key that is not found gives 0.
                                    Updated = DataComm.ExecuteNonQuery()
                                    DataTran.Commit()
                                End With
                            Catch ex As Exception
                                Try
                                    DataTran.Rollback()
                                Catch ex1 As Exception
                                End Try
                                If ex.Message.Contains("Could not update; currently locked") Then
                                    BreakValues = False
                                Else
                                    Throw New System.Exception(ex.Message & vbCrLf & cmm)
                                End If
                            End Try
                        End Using
                    Loop Until BreakValues
                    Return Updated
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Removes every row of TableName in one statement and returns the number of rows deleted.
        ''' The table itself stays, and nothing is retried if the table is locked.
        ''' </summary>
        Public Function Delete(TableName As String) As Integer Implements IDataManagement.Delete
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Delete From " & TableName
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Transaction = DataTran
                                Dim Flag As Integer = DataComm.ExecuteNonQuery()
                                DataTran.Commit()
                                DataConnection.Close()
                                Return Flag
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        Public Function Delete(TableName As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Delete
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Delete From " & TableName & " Where " & ColCondName & Operation & "@" & ColCondName
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                .Transaction = DataTran
                                Dim Flag As Integer = DataComm.ExecuteNonQuery()
                                DataTran.Commit()
                                ' Returns without an explicit Close, so the connection is closed
                                ' by the Finally block below.
                                Return Flag
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Multi-condition delete. The text comes from SqlBuilder.GenDeleteCmm and the values from
        ''' GenAddCondParams, in array order. Position i of ColCondName, Operation and ColCondValue
        ''' describes one condition.
        ''' </summary>
        Public Function Delete(TableName As String, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Integer Implements IDataManagement.Delete
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = SqlBuilder.GenDeleteCmm(TableName, ColCondName, Operation)
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                SqlBuilder.GenAddCondParams(DataComm, ColCondValue)
                                .Transaction = DataTran
                                Dim Flag As Integer = DataComm.ExecuteNonQuery()
                                DataTran.Commit()
                                Return Flag
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Returns the smallest value of FindArea in CountTable as a Long. An empty table, or a
        ''' column holding only NULLs, gives 0, so a real minimum of 0 cannot be told apart from no
        ''' data.
        ''' </summary>
        Public Function DMin(CountTable As String, FindArea As String) As Long Implements IDataManagement.DMin
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select Min(" & FindArea & ") from " & CountTable
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                ' MIN over no rows yields one row holding NULL, which arrives as
                                ' DBNull.Value and is mapped to 0.
                                If IsDBNull(ret) Then Return 0
                                ' Convert.ToInt64 rounds fractional values to the nearest even
                                ' integer, so 2.5 becomes 2 and 3.5 becomes 4. A value that cannot
                                ' be converted throws and is wrapped with the SQL text by the
                                ' catch below.
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Largest value of FindArea in CountTable as a Long. The mapping is the same as DMin: NULL
        ''' or no result gives 0, and fractions are rounded by Convert.ToInt64.
        ''' </summary>
        Public Function DMax(CountTable As String, FindArea As String) As Long Implements IDataManagement.DMax
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select Max(" & FindArea & ") from " & CountTable
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                If IsDBNull(ret) Then Return 0
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Largest value among the rows matching one condition. No matching row gives 0. For
        ''' example, ("Shifts","ShiftID","SpecialWD",1) returns the highest ShiftID whose SpecialWD
        ''' equals 1.
        ''' </summary>
        Public Function DMax(CountTable As String, FindArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Long Implements IDataManagement.DMax
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select Max(" & FindArea & ") from " & CountTable & " Where " & ColCondName & Operation & "@" & ColCondName
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                If IsDBNull(ret) Then Return 0
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Counts CountArea in CountTable, optionally filtered by ConditionStr. ConditionStr is raw
        ''' WHERE text such as "UserEnrollNumber &gt; 5" and is pasted in without parameters, so any
        ''' values inside it must already be quoted as SQL literals.
        ''' </summary>
        Public Function DCount(CountTable As String, CountArea As String, Optional ConditionStr As String = Nothing) As Long Implements IDataManagement.DCount
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String
                    ' Nothing and "" both skip the WHERE clause, provided Check.IsNullOrEmpty
                    ' treats them as empty. The default Nothing therefore counts all rows.
                    If Check.IsNullOrEmpty(ConditionStr) Then
                        ' With "*" as CountArea every row is counted. With a column name, rows
                        ' where that column is NULL are not counted.
                        cmm = "Select Count(" & CountArea & ") from " & CountTable
                    Else
                        cmm = "Select Count(" & CountArea & ") from " & CountTable & " Where " & ConditionStr
                    End If
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                If IsDBNull(ret) Then Return 0
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Count of rows matching one parameterised condition. Worked example:
        ''' ("UserInfo","*","SalaryScaleID",2) counts the UserInfo rows whose SalaryScaleID is 2.
        ''' </summary>
        Public Function DCount(CountTable As String, CountArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Long Implements IDataManagement.DCount
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select Count(" & CountArea & ") from " & CountTable & " Where " & ColCondName & Operation & "@" & ColCondName
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                If IsDBNull(ret) Then Return 0
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Count of rows matching several conditions joined with And. Placeholders are named after
        ''' the columns and bound in array order.
        ''' </summary>
        Public Function DCount(CountTable As String, CountArea As String, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Long Implements IDataManagement.DCount
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select Count(" & CountArea & ") from " & CountTable & " Where ("
                    For i = 0 To ColCondName.Length - 1
                        If i < ColCondName.Length - 1 Then
                            cmm = cmm & ColCondName(i) & Operation(i) & "@" & ColCondName(i) & " And "
                        Else
                            ' The closing parenthesis is written in the last loop pass, so an
                            ' empty condition array leaves an unclosed "Where (".
                            cmm = cmm & ColCondName(i) & Operation(i) & "@" & ColCondName(i) & ")"
                        End If
                    Next
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                For i = 0 To ColCondValue.Length - 1
                                    .Parameters.AddWithValue("@" & ColCondName(i), ColCondValue(i))
                                Next
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                If IsDBNull(ret) Then Return 0
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Counts the distinct values of CountArea across CountTable, returning 0 when the result
        ''' is NULL or missing.
        ''' </summary>
        Public Function DCountDis(CountTable As String, CountArea As String) As Long Implements IDataManagement.DCountDis
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select Count(DISTINCT " & CountArea & ") from " & CountTable
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                If IsDBNull(ret) Then Return 0
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Distinct count restricted by one parameterised condition, built the same way as the
        ''' single-condition DCount.
        ''' </summary>
        Public Function DCountDis(CountTable As String, CountArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Long Implements IDataManagement.DCountDis
            Using DataConnection As New OleDbConnection(ConnStr) '----Dùng Using nó tự Dispose
                Try
                    DataConnection.Open()
                    Dim cmm As String = "Select Count(DISTINCT " & CountArea & ") from " & CountTable & " Where " & ColCondName & Operation & "@" & ColCondName
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            Dim DataComm As New OleDbCommand
                            With DataComm
                                .Connection = DataConnection
                                .CommandText = cmm
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                .Transaction = DataTran
                                Dim ret As Object = .ExecuteScalar()
                                DataTran.Commit()
                                If IsDBNull(ret) Then Return 0
                                If ret Is Nothing Then Return 0 Else Return Convert.ToInt64(ret)
                            End With
                        Catch ex As Exception
                            DataTran.Rollback()
                            Throw New System.Exception(ex.Message & vbCrLf & cmm)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Reports whether a connection can be opened with the stored string. Only Open is tried;
        ''' no query is run.
        ''' </summary>
        Public Function IsDataConnection() As Boolean Implements IDataManagement.IsDataConnection
            Using DataConnection As New OleDbConnection(ConnStr)
                Try
                    DataConnection.Open()
                Catch ex As Exception
                    ' Returning from inside the Catch still runs the Finally block first, so the
                    ' connection is closed either way.
                    Return False
                Finally
                    DataConnection.Close()
                End Try
                ' Reached only when Open succeeded. Assigning to the function name sets the return
                ' value that is handed back when the Using block ends.
                IsDataConnection = True
            End Using
        End Function

        ''' <summary>
        ''' Returns an empty DataTable carrying TableName's schema. The query with "1 = 0" matches
        ''' no row, so only column definitions come back and no data is read. No transaction is
        ''' used.
        ''' </summary>
        Public Function GetEmptyTable(TableName As String) As DataTable Implements IDataManagement.GetEmptyTable
            Using DataConnection As New OleDbConnection(ConnStr)
                Try
                    Dim sqlSelect As String = "Select * From " & TableName & " Where 1 = 0"
                    DataConnection.Open()
                    Dim DataAdp As New OleDbDataAdapter
                    Dim DataComm As New OleDbCommand
                    DataComm.Connection = DataConnection
                    DataComm.CommandText = sqlSelect
                    DataAdp.SelectCommand = DataComm
                    Dim ds As New DataSet("Pubs")
                    ' With SchemaType.Source, FillSchema takes column names and types, and key
                    ' information where the provider supplies it, from the data source as it is.
                    ' This lets callers add rows to the returned table that fit the real table.
                    DataAdp.FillSchema(ds, SchemaType.Source, TableName)
                    ' The table is looked up by the name FillSchema gave it. The name of the
                    ' DataSet plays no part in this.
                    Dim dt As DataTable = ds.Tables(TableName)
                    DataComm.Dispose()
                    Return dt
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Runs any non-query statement, such as ALTER TABLE or CREATE TABLE, on its own connection
        ''' without a transaction or retry. For INSERT, UPDATE and DELETE it returns the
        ''' affected-row count; for other statements ADO.NET returns -1.
        ''' </summary>
        Public Function DataExecute(ExecStr As String) As Integer Implements IDataManagement.DataExecute
            Using DataConn As New OleDbConnection(ConnStr)
                Try
                    DataConn.Open()
                    Dim DataComm As New OleDbCommand With {.Connection = DataConn, .CommandText = ExecStr}
                    Dim Affected As Integer = DataComm.ExecuteNonQuery()
                    DataComm.Dispose()
                    Return Affected
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConn.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' The name is lowered before the lookup, and ArrayList.Contains compares strings exactly.
        ''' A match therefore requires GetAllTableName to hold the name in lower case.
        ''' </summary>
        Public Function IsTable(tableName As String) As Boolean Implements IDataManagement.IsTable
            Dim TableArr As ArrayList = GetAllTableName()
            Return TableArr.Contains(tableName.ToLower)
        End Function

        ''' <summary>
        ''' Builds the SQL before opening the connection, then does the same schema-only read as
        ''' GetEmptyTable. The returned table has TableName's columns and no rows.
        ''' </summary>
        Public Function CreateTable(TableName As String) As DataTable Implements IDataManagement.CreateTable
            Dim sqlSelect As String = "Select * From " & TableName & " Where 1 = 0"
            Using DataConnection As New OleDbConnection(ConnStr)
                Try
                    DataConnection.Open()
                    Dim DataAdp As New OleDbDataAdapter
                    Dim DataComm As New OleDbCommand
                    DataComm.Connection = DataConnection
                    DataComm.CommandText = sqlSelect
                    DataAdp.SelectCommand = DataComm
                    Dim ds As New DataSet("Pubs")
                    DataAdp.FillSchema(ds, SchemaType.Source, TableName)
                    Dim dt As DataTable = ds.Tables(TableName)
                    DataComm.Dispose()
                    Return dt
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Brings the database schema up to date by adding missing columns and tables. Where a new
        ''' column is added, existing rows are filled with a starting value. Each group of checks
        ''' sits in its own Try with an empty Catch, so a failing group is skipped silently and the
        ''' groups after it still run.
        ''' </summary>
        Public Sub ModifyTable() Implements IDataManagement.ModifyTable
            Dim sqlStr As String
            ' Without a working connection the method does nothing. Otherwise every check below
            ' would fail and be swallowed one by one.
            If IsDataConnection() = False Then Exit Sub
            Try
                ' A TOP 1 read is enough here: only the column list of the result is used, through
                ' Columns.IndexOf.
                Dim ShiftsTable As DataTable = GetTableByStr("Shifts", "Select TOP 1 * From Shifts")
                Dim n As Integer = ShiftsTable.Columns.IndexOf("SpecialOTPoint")
                ' IndexOf returns -1 when the column is absent. Only then is the column added, so
                ' running ModifyTable again does not try to add it twice.
                If n = -1 Then
                    sqlStr = "ALTER TABLE Shifts ADD SpecialOTPoint Int"
                    DataExecute(sqlStr)
                    ' A newly added column is NULL in all existing rows, so each row is filled one
                    ' by one through its key. ShiftsTable keeps the columns read above for the
                    ' checks that follow.
                    For Each rs As DataRow In GetTable("Shifts", "ShiftID").Rows
                        Update("Shifts", "SpecialOTPoint", 1, "ShiftID", rs("ShiftID"))
                    Next
                End If
                ' This and the later Shifts checks all use the column list read once at the start.
                ' Adding a column above does not change it, which is correct because each check
                ' looks for a different column.
                n = ShiftsTable.Columns.IndexOf("SpecialWD")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Shifts ADD SpecialWD real"
                    DataExecute(sqlStr)
                    For Each rs As DataRow In GetTable("Shifts", "ShiftID").Rows
                        Update("Shifts", "SpecialWD", 1, "ShiftID", rs("ShiftID"))
                    Next
                End If
                n = ShiftsTable.Columns.IndexOf("SpecialMaxOT")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Shifts ADD SpecialMaxOT int"
                    DataExecute(sqlStr)
                    For Each rs As DataRow In GetTable("Shifts", "ShiftID").Rows
                        ' Existing shifts start with SpecialMaxOT 12, while the other new Shifts
                        ' columns added above start at 1.
                        Update("Shifts", "SpecialMaxOT", 12, "ShiftID", rs("ShiftID"))
                    Next
                End If
                n = ShiftsTable.Columns.IndexOf("SpecialLevelOT1")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Shifts ADD SpecialLevelOT1 int"
                    DataExecute(sqlStr)
                    For Each rs As DataRow In GetTable("Shifts", "ShiftID").Rows
                        Update("Shifts", "SpecialLevelOT1", 1, "ShiftID", rs("ShiftID"))
                    Next
                End If
                n = ShiftsTable.Columns.IndexOf("SpecialLevelOT2")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Shifts ADD SpecialLevelOT2 int"
                    DataExecute(sqlStr)
                    For Each rs As DataRow In GetTable("Shifts", "ShiftID").Rows
                        Update("Shifts", "SpecialLevelOT2", 1, "ShiftID", rs("ShiftID"))
                    Next
                End If

                n = ShiftsTable.Columns.IndexOf("BFOTLevel")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Shifts ADD BFOTLevel int"
                    DataExecute(sqlStr)
                    For Each rs As DataRow In GetTable("Shifts", "ShiftID").Rows
                        Update("Shifts", "BFOTLevel", 1, "ShiftID", rs("ShiftID"))
                    Next
                End If

                sqlStr = "Select TOP 1 * From Schedule"
                ' The same variable is reused for Schedule's columns. From here on, the checks
                ' test Schedule, not Shifts.
                ShiftsTable = GetTableByStr("Schedule", sqlStr)
                n = ShiftsTable.Columns.IndexOf("MaxOT")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Schedule ADD MaxOT int"
                    DataExecute(sqlStr)
                    For Each rs As DataRow In GetTable("Schedule", "SchID").Rows
                        ' Every existing schedule row gets MaxOT 360 through an Update keyed on
                        ' SchID.
                        Update("Schedule", "MaxOT", 360, "SchID", rs("SchID"))
                    Next
                End If

                n = ShiftsTable.Columns.IndexOf("IsDefaultSch")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Schedule ADD IsDefaultSch bit"
                    DataExecute(sqlStr)
                    ' Counts rows in the order GetTable returns them. Only the fourth row is
                    ' marked as the default; all other rows get False. With fewer than four
                    ' schedules, no row is marked.
                    Dim I As Integer = 0
                    For Each rs As DataRow In GetTable("Schedule", "SchID").Rows
                        I = I + 1
                        If I = 4 Then
                            Update("Schedule", "IsDefaultSch", True, "SchID", rs("SchID"))
                        Else
                            Update("Schedule", "IsDefaultSch", False, "SchID", rs("SchID"))
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try

            Try
                ' Each CREATE TABLE below runs only when IsTable does not find the name. A failed
                ' check or create is swallowed by its own Catch, and the next group still runs.
                If IsTable("SyncPrivilege") = False Then
                    sqlStr = "CREATE TABLE SyncPrivilege (ID AUTOINCREMENT PRIMARY KEY,SyncGroupID Int,SyncType Int, SyncIndex Int,IsYes Bit,IsIndeterminate Bit)"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
            Try
                sqlStr = "Select TOP 1 * From Title"
                ' The Title table's current columns, read to decide whether TitleCode still has to
                ' be added.
                Dim TitleTable As DataTable = GetTableByStr("Title", sqlStr)
                Dim n As Integer = TitleTable.Columns.IndexOf("TitleCode")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Title ADD TitleCode NVARCHAR(50)"
                    DataExecute(sqlStr)
                    TitleTable = GetTable("Title", "IDT,TitleName")
                    For Each rs As DataRow In TitleTable.Rows
                        ' Worked example: a TitleName "Truong Phong" becomes "TruongPhong" once
                        ' spaces are removed. The result of Check.RemoveVietnamSymbol is taken as
                        ' it comes before that step.
                        Dim cmm As String = Check.RemoveVietnamSymbol(rs("TitleName").ToString).Replace(" ", "")
                        ' Each row is updated through its IDT key, so rows sharing the same title
                        ' get the same code.
                        Update("Title", "TitleCode", cmm, "IDT", rs("IDT"))
                    Next
                End If
            Catch ex As Exception
            End Try
            Try
                sqlStr = "Select TOP 1 * From UserInfo"
                ' The first argument only names the DataTable. The query decides that UserInfo's
                ' columns are read.
                Dim UserTable As DataTable = GetTableByStr("Title", sqlStr)
                Dim n As Integer = UserTable.Columns.IndexOf("EmploymentStatus")
                If n = -1 Then
                    ' Unlike the Shifts and Schedule columns, the UserInfo columns are added
                    ' without filling existing rows, so they stay NULL until written.
                    sqlStr = "ALTER TABLE UserInfo ADD EmploymentStatus Int"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("UserMaritalStatus")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserMaritalStatus Int"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("IDCardDateOfIssue")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD IDCardDateOfIssue Date"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("UserTempAddress")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserTempAddress NVARCHAR(120)"
                    DataExecute(sqlStr)
                End If

                n = UserTable.Columns.IndexOf("UserSocialNo")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserSocialNo NVARCHAR(50)"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("UserTaxID")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserTaxID NVARCHAR(50)"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("UserTaxInfo")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserTaxInfo NVARCHAR(100)"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("UserBankAccountNo")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserBankAccountNo NVARCHAR(100)"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("UserHighestEdu")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserHighestEdu NVARCHAR(50)"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("UserEduLicense")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD UserEduLicense NVARCHAR(50)"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("SalaryScaleID")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD SalaryScaleID Int"
                    DataExecute(sqlStr)
                End If
                n = UserTable.Columns.IndexOf("PayScaleNo")
                If n = -1 Then
                    sqlStr = "ALTER TABLE UserInfo ADD PayScaleNo Int"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try

            Try
                If IsTable("RoundHour") = False Then
                    ' RoundHour rows carry StartH, EndH and RoundedH together with a ShiftID. The
                    ' ID column numbers itself through AUTOINCREMENT.
                    sqlStr = "CREATE TABLE RoundHour (ID AUTOINCREMENT PRIMARY KEY, StartH real,EndH real,RoundedH real,ShiftID int)"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
            Try
                If IsTable("OtherAbsent") = False Then
                    ' OtherAbsent and the next two tables are created without a primary key, so
                    ' nothing in the schema stops duplicate rows.
                    sqlStr = "CREATE TABLE OtherAbsent (UserEnrollNumber Int,TimeDate date,AbsentCode nvarchar(5),WorkingDay real,AddedTime date)"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
            Try
                If IsTable("AnnualLeave") = False Then
                    sqlStr = "CREATE TABLE AnnualLeave (UserEnrollNumber Int,BeginningDate date,BeginningValue real,PaidValue real,BalanceValue real,AbsentCode nvarchar(5))"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
            Try
                If IsTable("PaidLeave") = False Then
                    sqlStr = "CREATE TABLE PaidLeave (UserEnrollNumber Int,LeaveDate date,LeaveSymbol nvarchar(5),LeaveValue real,AbsentCode nvarchar(5))"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
            Try
                sqlStr = "Select TOP 1 * From AbsentSymbol"
                Dim AbsentTable As DataTable = GetTableByStr("AbsentSymbol", sqlStr)
                Dim n As Integer = AbsentTable.Columns.IndexOf("IsAnnualLeave")
                If n = -1 Then
                    ' Only the IsAnnualLeave column is checked and added here. Existing
                    ' AbsentSymbol rows are left with NULL in it.
                    sqlStr = "ALTER TABLE AbsentSymbol ADD IsAnnualLeave Bit"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
            Try
                sqlStr = "Select TOP 1 * From Machines"
                Dim MachinesTable As DataTable = GetTableByStr("Machines", sqlStr)
                ' Only DeviceActive is looked up, but the ALTER below adds both DeviceActive and
                ' ActiveSource in one statement. Having one without the other is therefore not
                ' detected.
                Dim n As Integer = MachinesTable.Columns.IndexOf("DeviceActive")
                If n = -1 Then
                    sqlStr = "ALTER TABLE Machines ADD DeviceActive ntext, ActiveSource Byte"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
            Try
                If IsTable("BasicSalary") = False Then
                    ' The literal runs across two source lines. Visual Basic keeps the line break
                    ' inside the string, and the SQL reads it as plain whitespace between column
                    ' definitions.
                    sqlStr = "CREATE TABLE BasicSalary (ID AUTOINCREMENT PRIMARY KEY,UserEnrollNumber Int,SalaryValue real,DateAdded date,
                        IsCurrentUse Bit,SalaryDescription nvarchar(150))"
                    DataExecute(sqlStr)
                End If
            Catch ex As Exception
            End Try
        End Sub
    End Class
End Namespace
