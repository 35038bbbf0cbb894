' Implements IDataManagement over SQL Server. Each data-access member opens its own SqlConnection
' from the stored connection string and builds its statement by joining table, column, operator
' and ordering text. It binds any condition values as parameters and runs the statement inside a
' transaction of its own, committing on success and rolling back on failure. Results come back as
' DataTables, single scalar objects, Booleans or Int64 aggregates, while Delete and DataExecute
' return affected-row counts. Nothing is shared between calls except the connection string, so the
' methods need no call order. ModifyTable combines IsDataConnection, GetTableByStr, GetTable,
' DataExecute, IsTable and Update to add missing columns and tables one guarded step at a time.
Imports LorbeTro.MainDatabase
Imports LorbeTro.Utils
Imports System.Data.SqlClient

Namespace App.OleDbAccess
    Partial Friend Class SqlDataManagement
        Implements IDataManagement
        ''' <summary>
        ''' Set only by the constructor and read by each data-access method to build a fresh
        ''' SqlConnection, so no connection or transaction is kept open between calls.
        ''' </summary>
        Private _connectionStr As String
        ''' <summary>
        ''' Only stores the string; no connection is attempted here, so an unreachable server first
        ''' shows up in IsDataConnection or in the first query that calls Open.
        ''' </summary>
        Public Sub New(connectionStr As String)
            _connectionStr = connectionStr
        End Sub

#Region "Lấy bảng"
        ''' <summary>
        ''' Runs SelectStr exactly as given and returns its rows as a DataTable named tableName. The
        ''' tableName argument only names the table inside the DataSet; rows and columns come
        ''' entirely from SelectStr, so the two need not refer to the same database table.
        ''' </summary>
        Public Function GetTableByStr(tableName As String, SelectStr As String) As DataTable Implements IDataManagement.GetTableByStr
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    ' SqlClient refuses to execute a command on a connection that has a pending
                    ' local transaction unless the command's Transaction property is set to it,
                    ' which is why every command in this class is handed its Transact before
                    ' running.
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim DS As New DataSet
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandType = CommandType.Text
                            .CommandText = SelectStr
                            .Transaction = Transact
                        End With
                        Dim SQLDA As New SqlDataAdapter
                        SQLDA.SelectCommand = SQLcomd
                        ' Fill creates the DataTable under the name tableName and adds columns
                        ' from the result schema even when no rows come back, so callers can
                        ' inspect Columns on an empty result, as ModifyTable does.
                        SQLDA.Fill(DS, tableName)
                        Transact.Commit()
                        ' Closing here and again in the outer Finally has no further effect: Close
                        ' on an already closed SqlConnection does nothing.
                        Connection.Close()
                        ' Looked up by the same name passed to Fill; the later overloads return
                        ' Tables(0), which is the same table when the statement yields a single
                        ' result set.
                        Return DS.Tables(tableName)
                    Catch ex As Exception
                        ' A failure in the command or in Fill rolls the transaction back and is
                        ' rethrown as a plain Exception whose message is the server's message, a
                        ' CRLF, and the statement text. The new Exception has no inner exception,
                        ' so callers can only tell failures apart by message.
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    ' Failures before the inner Try, such as Open or BeginTransaction, arrive here
                    ' unwrapped and without the SQL text; the wrapped exceptions from the inner
                    ' handler also pass through here with their message unchanged.
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function GetTableByStr(tableName As String, SelectStr As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=", Optional Order As String = "") As DataTable Implements IDataManagement.GetTableByStr
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    ' The parameter name is formed from ColCondName, so the column name must also
                    ' be a valid parameter identifier. Operation is inserted as raw text and can
                    ' be any binary operator, such as "<>" or " Like ".
                    SelectStr &= " Where (" & ColCondName & Operation & "@" & ColCondName & ")"
                    ' Order is raw ORDER BY text such as "ShiftID Desc" and goes after the
                    ' condition; when Check.IsNullOrEmpty reports it empty, no Order By is added.
                    If (Check.IsNullOrEmpty(Order) = False) Then SelectStr &= " Order By " & Order
                    Dim Transact As SqlTransaction = Connection.BeginTransaction
                    Try
                        Dim DS As New DataSet
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandType = CommandType.Text
                            .CommandText = SelectStr
                            ' AddWithValue infers the SQL type from the runtime type of
                            ' ColCondValue. A value of Nothing leaves the parameter without a
                            ' value, so the server rejects the command and the failure surfaces
                            ' through the wrapped exception.
                            .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                            .Transaction = Transact
                        End With
                        Dim SQLDA As New SqlDataAdapter
                        SQLDA.SelectCommand = SQLcomd
                        SQLDA.Fill(DS, tableName)
                        Transact.Commit()
                        ' Unlike the first overload, the connection is not closed before
                        ' returning; the outer Finally and the Using block close it instead.
                        Return DS.Tables(tableName)
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function GetTableByStr(tableName As String, SelectStr As String, ColCondName As String(), Operation As String(), ColCondValue As Object(), Optional Order As String = "") As DataTable Implements IDataManagement.GetTableByStr
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    SelectStr &= " Where ("
                    ' If Operation is shorter than ColCondName, the indexing throws before any
                    ' transaction starts, so the error reaches the outer handler without the SQL
                    ' text. With empty arrays the clause becomes " Where ()", which the server
                    ' rejects.
                    For I As Integer = 0 To ColCondName.Length - 1
                        If (I < ColCondName.Length - 1) Then
                            SelectStr &= ColCondName(I) & Operation(I) & "@" & I.ToString() & " And "
                        Else
                            SelectStr &= ColCondName(I) & Operation(I) & "@" & I.ToString
                        End If
                    Next
                    SelectStr &= ")"
                    If (Check.IsNullOrEmpty(Order) = False) Then SelectStr &= " Order By " & Order
                    Dim Transact As SqlTransaction = Connection.BeginTransaction
                    Try
                        Dim DS As New DataSet
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandType = CommandType.Text
                            .CommandText = SelectStr
                        End With
                        For I As Integer = 0 To ColCondValue.Length - 1
                            With SQLcomd.Parameters
                                .AddWithValue("@" & I.ToString(), ColCondValue(I))
                            End With
                        Next
                        SQLcomd.Transaction = Transact

                        Dim SQLDA As New SqlDataAdapter
                        SQLDA.SelectCommand = SQLcomd
                        SQLDA.Fill(DS, tableName)
                        Transact.Commit()
                        Connection.Close()
                        ' Returns the first table in the DataSet, which Fill named tableName.
                        Return (DS.Tables(0))
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Builds "Select GetArea from tableName" with an optional Order By; GetArea is a raw
        ''' column list such as "*" or "ShiftID". Example: GetTable("Shifts", "ShiftID") runs
        ''' "Select ShiftID from Shifts", which is how ModifyTable obtains the keys it passes to
        ''' Update row by row.
        ''' </summary>
        Public Function GetTable(tableName As String, GetArea As String, Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim DS As New DataSet
                    Dim SelectStr As String = "Select " & GetArea & " from " & tableName
                    ' In Visual Basic a Nothing string compares equal to "", so both Nothing and
                    ' an empty Order skip the Order By.
                    If (Order <> "") Then SelectStr &= " Order By " & Order
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandType = CommandType.Text
                            .CommandText = SelectStr
                            .Transaction = Transact
                        End With
                        Dim SQLDA As New SqlDataAdapter
                        SQLDA.SelectCommand = SQLcomd
                        SQLDA.Fill(DS, tableName)
                        Transact.Commit()
                        Connection.Close()
                        Return DS.Tables(0)
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function GetTable(tableName As String, GetArea As String, ColName As String, ColValue As Object, Optional Operation As String = "=", Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim DS As New DataSet
                    Dim SelectStr As String = "Select " & GetArea & " from " & tableName _
                            & " Where (" & ColName & Operation & "@" & ColName & ")"
                    If (Order <> "") Then SelectStr &= " Order By " & Order
                    Dim Transact As SqlTransaction = Connection.BeginTransaction
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            .Parameters.AddWithValue("@" & ColName, ColValue)
                            .Transaction = Transact
                        End With
                        Dim SQLDA As New SqlDataAdapter
                        SQLDA.SelectCommand = SQLcomd
                        SQLDA.Fill(DS, tableName)
                        Transact.Commit()
                        Connection.Close()
                        Return DS.Tables(0)
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function GetTable(tableName As String, GetArea As String, ColName As String(), Operation As String(), ColValue As Object(), Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim DS As New DataSet
                    Dim SelectStr As String = "Select " & GetArea & " from " & tableName _
                            & " Where ("
                    ' The clause is assembled before the transaction opens, so an Operation array
                    ' shorter than ColName fails in the outer handler without the SQL text
                    ' attached.
                    For I As Integer = 0 To ColName.Length - 1
                        If (I < ColName.Length - 1) Then
                            SelectStr &= ColName(I) & Operation(I) & "@" & I.ToString() & " And "
                        Else
                            SelectStr &= ColName(I) & Operation(I) & "@" & I.ToString
                        End If
                    Next
                    SelectStr &= ")"
                    If (Order <> "") Then SelectStr &= " Order By " & Order
                    Using Transact As SqlTransaction = Connection.BeginTransaction
                        Try
                            Dim SQLcomd As New SqlCommand With {.Connection = Connection, .CommandText = SelectStr}
                            For I As Integer = 0 To ColValue.Length - 1
                                SQLcomd.Parameters.AddWithValue("@" & I.ToString(), ColValue(I))
                            Next
                            SQLcomd.Transaction = Transact
                            Dim SQLDA As New SqlDataAdapter With {.SelectCommand = SQLcomd}
                            SQLDA.Fill(DS, tableName)
                            Transact.Commit()
                            Connection.Close()
                            Return DS.Tables(0)
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
#End Region

#Region "Kiểm tra data"
        ''' <summary>
        ''' Returns the first column of the first row of "Select GetArea from GetTable". With no
        ''' rows ExecuteScalar yields Nothing, and with a NULL cell it yields DBNull; both are
        ''' replaced by DefaultValue. Example: GetData("Shifts", "Max(ShiftID)", 0) on an empty
        ''' table returns 0, because MAX over no rows is NULL.
        ''' </summary>
        Public Function GetData(GetTable As String, GetArea As String, Optional DefaultValue As Object = Nothing) As Object Implements IDataManagement.GetData
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select " & GetArea & " from " & GetTable
                    Dim Value As Object
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            .Transaction = Transact
                        End With
                        ' When GetArea names a plain column and several rows match, the value
                        ' comes from whichever row the server returns first, since no ordering is
                        ' applied.
                        Value = SQLcomd.ExecuteScalar()
                        Transact.Commit()
                        Connection.Close()
                        ' DBNull is replaced by DefaultValue first, and the next test then returns
                        ' DefaultValue for an empty result as well. The result is therefore never
                        ' DBNull unless DefaultValue itself is DBNull.
                        If IsDBNull(Value) Then Value = DefaultValue
                        If (Value Is Nothing) Then Return DefaultValue
                        Return Value
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function GetData(GetTable As String, GetArea As String, ColName As String, ColValue As Object, Optional DefaultValue As Object = Nothing, Optional Operation As String = "=") As Object Implements IDataManagement.GetData
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select " & GetArea & " from " & GetTable _
                            & " Where (" & ColName & Operation & "@" & ColName & ")"
                    Dim Value As Object
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            .Parameters.AddWithValue("@" & ColName, ColValue)
                            .Transaction = Transact
                        End With
                        Value = SQLcomd.ExecuteScalar()
                        Transact.Commit()
                        Connection.Close()
                        If IsDBNull(Value) Then Value = DefaultValue
                        If (Value Is Nothing) Then Return DefaultValue
                        Return Value
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function GetData(GetTable As String, GetArea As String, ColName As String(), Operation As String(), ColValue As Object(), Optional DefaultValue As Object = Nothing) As Object Implements IDataManagement.GetData
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select " & GetArea & " from " & GetTable _
                            & " Where ("
                    For I As Integer = 0 To ColName.Length - 1
                        If (I < ColName.Length - 1) Then
                            SelectStr &= ColName(I) & Operation(I) & "@" & ColName(I) & " And "
                        Else
                            SelectStr &= ColName(I) & Operation(I) & "@" & ColName(I)
                        End If
                    Next
                    SelectStr &= ")"
                    Dim Transact As SqlTransaction = Connection.BeginTransaction
                    Try
                        Dim Value As Object
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            ' The loop runs over ColValue while taking names from ColName, so a
                            ' ColValue longer than ColName throws on indexing inside the
                            ' transaction, and the failure is rolled back and wrapped with the SQL
                            ' text.
                            For I As Integer = 0 To ColValue.Length - 1
                                .Parameters.AddWithValue("@" & ColName(I), ColValue(I))
                            Next
                            .Transaction = Transact

                        End With
                        Value = SQLcomd.ExecuteScalar
                        Transact.Commit()
                        Connection.Close()
                        If IsDBNull(Value) Then Value = DefaultValue
                        If (Value Is Nothing) Then Return DefaultValue
                        Return Value
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Reports whether "Select GetArea from GetTable" returns at least one row. Only Nothing
        ''' counts as absent: a row whose first column is NULL yields DBNull and still gives True.
        ''' An aggregate GetArea such as Count(*) always returns a row, so the result is then always
        ''' True.
        ''' </summary>
        Public Function IsData(GetTable As String, GetArea As String) As Boolean Implements IDataManagement.IsData
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select " & GetArea & " from " & GetTable
                    Dim Value As Object
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            .Transaction = Transact
                        End With
                        Value = SQLcomd.ExecuteScalar()
                        Transact.Commit()
                        Connection.Close()
                        Return (Value IsNot Nothing)
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Existence test with one parameterised condition: IsData("Shifts", "ShiftID", "ShiftID",
        ''' 3) is True exactly when some Shifts row has ShiftID 3.
        ''' </summary>
        Public Function IsData(GetTable As String, GetArea As String, ColName As String, ColValue As Object, Optional Operation As String = "=") As Boolean Implements IDataManagement.IsData
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select " & GetArea & " from " & GetTable _
                        & " Where (" & ColName & Operation & "@" & ColName & ")"
                    Dim Value As Object
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            .Parameters.AddWithValue("@" & ColName, ColValue)
                            .Transaction = Transact
                        End With
                        Value = SQLcomd.ExecuteScalar
                        Transact.Commit()
                        Connection.Close()
                        Return (Value IsNot Nothing)
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Uses column-named parameters as in the array form of GetData, so each column may appear
        ''' once and ColValue must not be longer than ColName.
        ''' </summary>
        Public Function IsData(TableName As String, GetArea As String, ColName As String(), Operation As String(), ColValue As Object()) As Boolean Implements IDataManagement.IsData
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select " & GetArea & " from " & TableName _
                            & " Where ("
                    For I As Integer = 0 To ColName.Length - 1
                        If (I < ColName.Length - 1) Then
                            SelectStr &= ColName(I) & Operation(I) & "@" & ColName(I) & " And "
                        Else
                            ' The closing parenthesis is added only together with the last
                            ' condition, so an empty ColName leaves "Where (" unclosed and the
                            ' server rejects the statement.
                            SelectStr &= ColName(I) & Operation(I) & "@" & ColName(I) & ")"
                        End If
                    Next
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            For I As Integer = 0 To ColValue.Length - 1
                                .Parameters.AddWithValue("@" & ColName(I), ColValue(I))
                            Next
                            .Transaction = Transact
                            Dim Value As Object = .ExecuteScalar
                            Transact.Commit()
                            Connection.Close()
                            Return (Value IsNot Nothing)
                        End With
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
#End Region

#Region "Xoá"
        ''' <summary>
        ''' Removes every row of TableName with an unconditioned "Delete From" and returns the row
        ''' count reported by ExecuteNonQuery, which is 0 for an already empty table.
        ''' </summary>
        Public Function Delete(TableName As String) As Integer Implements IDataManagement.Delete
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Delete From " & TableName
                    Using Transact As SqlTransaction = Connection.BeginTransaction()
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Transaction = Transact
                                Dim Value As Integer = .ExecuteNonQuery()
                                Transact.Commit()
                                Return Value
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function Delete(TableName As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Delete
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Delete From " & TableName & " Where " & ColCondName & Operation & "@" & ColCondName
                    Dim Transact As SqlTransaction = Connection.BeginTransaction
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                            .Transaction = Transact
                            Dim Returns As Integer = .ExecuteNonQuery()
                            Transact.Commit()
                            Return Returns
                        End With
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' SqlBuilder.GenDeleteCmm supplies the statement text and SqlBuilder.GenAddCondParams adds
        ''' the parameters. The names written into the text must match the parameters added, and
        ''' ColCondValue must line up with ColCondName and Operation index by index.
        ''' </summary>
        Public Function Delete(TableName As String, ColCondName As String(), Operation As String(), ColCondValue As Object()) As Integer Implements IDataManagement.Delete
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = SqlBuilder.GenDeleteCmm(TableName, ColCondName, Operation)
                    Dim Transact As SqlTransaction = Connection.BeginTransaction
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = SelectStr
                            SqlBuilder.GenAddCondParams(SQLcomd, ColCondValue)
                            .Transaction = Transact
                            Dim Returns As Integer = .ExecuteNonQuery()
                            Transact.Commit()
                            Return Returns
                        End With
                    Catch ex As Exception
                        Transact.Rollback()
                        Throw New Exception(ex.Message & vbCrLf & SelectStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
#End Region

#Region "Đếm số lượng"
        ''' <summary>
        ''' Returns MIN(FindArea) over CountTable as an Int64. An empty table gives a NULL minimum
        ''' and returns 0, the same as a real minimum of 0. Convert.ToInt64 rounds non-integral
        ''' values to the nearest integer with ties going to the even one, so 2.5 becomes 2 and 3.5
        ''' becomes 4; a value that cannot be converted throws and is rolled back and wrapped.
        ''' </summary>
        Function DMin(CountTable As String, FindArea As String) As Int64 Implements IDataManagement.DMin
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select Min(" & FindArea & ") from " & CountTable
                    Using Transact As SqlTransaction = Connection.BeginTransaction()
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                ' The statement only reads, so committing before the value is
                                ' checked changes no data; the Using block disposes the
                                ' transaction on both paths.
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Same as DMin but with MAX: an empty table returns 0, so DMax + 1 gives 1 there, and
        ''' non-integral maxima are rounded by Convert.ToInt64.
        ''' </summary>
        Function DMax(CountTable As String, FindArea As String) As Int64 Implements IDataManagement.DMax
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select Max(" & FindArea & ") from " & CountTable
                    Using Transact As SqlTransaction = Connection.BeginTransaction()
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' MAX limited by one parameterised condition. DMax("Shifts", "ShiftID", "ShiftID", 10,
        ''' "&lt;") returns the largest ShiftID below 10, or 0 when there is none.
        ''' </summary>
        Public Function DMax(CountTable As String, FindArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Int64 Implements IDataManagement.DMax
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select Max(" & FindArea & ") from " & CountTable _
                        & " Where " & ColCondName & Operation & "@" & ColCondName
                    Using Transact As SqlTransaction = Connection.BeginTransaction()
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' ConditionStr is raw SQL placed after Where, with no parameters and no surrounding
        ''' parentheses, so any values in it must already be SQL literals. Count(CountArea) counts
        ''' non-NULL values of that expression, while Count(*) counts rows. Example:
        ''' DCount("Schedule", "*", "MaxOT Is Null") counts schedules that have no MaxOT.
        ''' </summary>
        Public Function DCount(CountTable As String, CountArea As String, Optional ConditionStr As String = Nothing) As Int64 Implements IDataManagement.DCount
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String
                    ' The default of Nothing for ConditionStr means no Where clause; whether a
                    ' clause is added is decided by Check.IsNullOrEmpty.
                    If Check.IsNullOrEmpty(ConditionStr) Then
                        SelectStr = "Select Count(" & CountArea & ") from " & CountTable
                    Else
                        SelectStr = "Select Count(" & CountArea & ") from " & CountTable _
                            & " Where " & ConditionStr
                    End If
                    Using Transact As SqlTransaction = Connection.BeginTransaction
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        Public Function DCount(CountTable As String, CountArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Int64 Implements IDataManagement.DCount
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select Count(" & CountArea & ") from " & CountTable _
                            & " Where " & ColCondName & Operation & "@" & ColCondName
                    Using Transact As SqlTransaction = Connection.BeginTransaction
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Uses column-named parameters as in the array form of GetData, so each column may appear
        ''' once. The ")" is written together with the last condition, so empty arrays leave the
        ''' clause unclosed and the server rejects it.
        ''' </summary>
        Public Function DCount(CountTable As String, CountArea As String, ColCondName As String(), Operation As String(), ColCondValue As Object()) As Int64 Implements IDataManagement.DCount
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select Count(" & CountArea & ") from " & CountTable & " Where ("
                    For I As Integer = 0 To ColCondName.Length - 1
                        If (I < ColCondName.Length - 1) Then
                            SelectStr &= ColCondName(I) & Operation(I) & "@" & ColCondName(I) & " And "
                        Else
                            SelectStr &= ColCondName(I) & Operation(I) & "@" & ColCondName(I) & ")"
                        End If
                    Next
                    Using Transact As SqlTransaction = Connection.BeginTransaction
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                ' The index i runs over ColCondValue but also reads ColCondName,
                                ' so ColCondValue must not be longer than ColCondName.
                                For i As Integer = 0 To ColCondValue.Length - 1
                                    .Parameters.AddWithValue("@" & ColCondName(i), ColCondValue(i))
                                Next i
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' COUNT(DISTINCT x) ignores NULLs, so a column holding 1, 1, 2 and NULL counts as 2.
        ''' </summary>
        Public Function DCountDis(CountTable As String, CountArea As String) As Int64 Implements IDataManagement.DCountDis
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select Count(DISTINCT " & CountArea & ") from " & CountTable
                    Using Transact As SqlTransaction = Connection.BeginTransaction()
                        Try
                            Dim SQLcomd As New SqlCommand()
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Distinct count with one parameterised condition. As in the other single-condition
        ''' Delete, DMax and DCount builders, the condition is written without parentheses.
        ''' </summary>
        Public Function DCountDis(CountTable As String, CountArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Int64 Implements IDataManagement.DCountDis
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SelectStr As String = "Select Count(DISTINCT " & CountArea & ") from " & CountTable _
                            & " Where " & ColCondName & Operation & "@" & ColCondName
                    Using Transact As SqlTransaction = Connection.BeginTransaction
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                .Transaction = Transact
                                Dim Value As Object = .ExecuteScalar()
                                Transact.Commit()
                                If IsDBNull(Value) Then Return (0)
                                If (Value Is Nothing) Then Return (0)
                                Return (Convert.ToInt64(Value))
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
#End Region

#Region "Tạo bảng dữ liệu"
        ''' <summary>
        ''' Reports whether a connection can be opened; any exception from Open, such as an
        ''' unreachable server or a failed login, gives False. Returning from the Catch still runs
        ''' the Finally, so Close happens on both outcomes.
        ''' </summary>
        Public Function IsDataConnection() As Boolean Implements IDataManagement.IsDataConnection
            Dim Connection As New SqlConnection(_connectionStr)
            Try
                Connection.Open()
            Catch ex As Exception
                Return False
            Finally
                Connection.Close()
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Builds a DataTable with TableName's columns and no rows. "Where 1 = 0" matches nothing,
        ''' and FillSchema with SchemaType.Source copies the source column names and types along
        ''' with constraints such as the primary key and AllowDBNull, naming the table TableName
        ''' inside the DataSet.
        ''' </summary>
        Public Function GetEmptyTable(TableName As String) As DataTable Implements IDataManagement.GetEmptyTable
            Using Connection As New SqlConnection(_connectionStr)
                Dim SelectStr As String = "Select * From " & TableName & " Where 1 = 0"
                Try
                    Connection.Open()
                    ' Runs without a transaction, unlike the other reads; no other command is
                    ' active on this connection, so SqlClient does not require one here.
                    Dim SQLDA As New SqlDataAdapter(SelectStr, Connection)
                    ' "Pubs" only names the DataSet; callers get the table, not the DataSet.
                    Dim Ds As New DataSet("Pubs")
                    SQLDA.FillSchema(Ds, SchemaType.Source, TableName)
                    Return Ds.Tables(TableName)
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Streams every row of table into tableName with SqlBulkCopy. KeepIdentity writes the
        ''' identity values carried in table instead of letting the server assign new ones. With no
        ''' ColumnMappings, columns map by ordinal, so table's columns must be in the destination's
        ''' order; a table shaped by GetEmptyTable or CreateTable has that order.
        ''' </summary>
        Public Sub BulkInsertDataTable(tableName As String, table As DataTable) Implements IDataManagement.BulkInsertDataTable
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    ' No SqlTransaction is passed, and this method does no rollback of its own if
                    ' WriteToServer fails partway.
                    Dim BulkCopy As New SqlBulkCopy(Connection, SqlBulkCopyOptions.KeepIdentity, Nothing) With {
                    .DestinationTableName = tableName
                    }
                    Connection.Open()
                    BulkCopy.WriteToServer(table)
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Sub
        ''' <summary>
        ''' Runs any statement as a non-query inside its own transaction and returns the count from
        ''' ExecuteNonQuery. That count is the number of rows affected for INSERT, UPDATE and
        ''' DELETE, and -1 for statements such as ALTER TABLE or CREATE TABLE, which ModifyTable
        ''' sends through here.
        ''' </summary>
        Public Function DataExecute(ExecStr As String) As Integer Implements IDataManagement.DataExecute
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim Transact As SqlTransaction = Connection.BeginTransaction()
                    Try
                        Dim SQLcomd As New SqlCommand
                        With SQLcomd
                            .Connection = Connection
                            .CommandText = ExecStr
                            .Transaction = Transact
                            Dim Returns As Integer = .ExecuteNonQuery()
                            Transact.Commit()
                            Return Returns
                        End With
                    Catch ex As Exception
                        Transact.Rollback()
                        ' Wrapped like the other methods, with the executed text appended after a
                        ' CRLF so the failing ALTER or CREATE shows in the message.
                        Throw New Exception(ex.Message & vbCrLf & ExecStr)
                    Finally
                        If Transact IsNot Nothing Then
                            Transact.Dispose()
                        End If
                    End Try
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Lowercases tableName and looks it up in the ArrayList from GetTableNames with
        ''' ArrayList.Contains, which compares using Equals. A match therefore needs the list to
        ''' hold exactly that lowercase string; "RoundHour" is looked up as "roundhour".
        ''' </summary>
        Public Function IsTable(tableName As String) As Boolean Implements IDataManagement.IsTable
            Dim TableArr As ArrayList = GetTableNames()
            Return (TableArr.Contains(tableName.ToLower()))
        End Function
        ''' <summary>
        ''' Drops tableName inside a transaction. DROP TABLE affects no rows, so ExecuteNonQuery
        ''' reports -1 and the method returns True; a missing table throws the wrapped exception
        ''' instead of returning False.
        ''' </summary>
        Public Function DropTable(tableName As String) As Boolean Implements IDataManagement.DropTable
            Using Connection As New SqlConnection(_connectionStr)
                Dim SelectStr As String = "DROP TABLE " & tableName
                Try
                    Connection.Open()
                    Using Transact As SqlTransaction = Connection.BeginTransaction()
                        Try
                            Dim SQLcomd As New SqlCommand
                            With SQLcomd
                                .Connection = Connection
                                .CommandText = SelectStr
                                .Transaction = Transact
                                Dim Returns As Integer = .ExecuteNonQuery()
                                Transact.Commit()
                                Return (Returns <> 0)
                            End With
                        Catch ex As Exception
                            Transact.Rollback()
                            Throw New Exception(ex.Message & vbCrLf & SelectStr)
                        End Try
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Performs the same schema-only load as GetEmptyTable and returns an empty DataTable
        ''' shaped like TableName; it runs only a SELECT and FillSchema, so nothing is created on
        ''' the server.
        ''' </summary>
        Public Function CreateTable(TableName As String) As DataTable Implements IDataManagement.CreateTable
            Dim SelectStr As String = "Select * From " & TableName & " Where 1 = 0"
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Dim SQLDA As New SqlDataAdapter(SelectStr, Connection)
                    Dim Ds As New DataSet("Pubs")
                    SQLDA.FillSchema(Ds, SchemaType.Source, TableName)
                    Return (Ds.Tables(TableName))
                Catch ex As Exception
                    Throw ex
                Finally
                    Connection.Close()
                End Try
            End Using
        End Function
        ''' <summary>
        ''' Chỉnh sửa lại cấu trúc database khi có sự thay đổi của phiên bản mới
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ModifyTable() Implements IDataManagement.ModifyTable
            ' The whole routine is skipped when IsDataConnection reports no connection. Each group
            ' below probes one table's columns or existence, then adds whatever is missing, and
            ' each group has its own empty Catch so that a failure there does not stop later
            ' groups. Because every step checks first, running the routine again skips steps that
            ' are already done.
            If (IsDataConnection) Then
                Dim SelectStr As String
                Dim ExecuteStr As String
                Dim LinkedTable As DataTable = Nothing
                Dim Column As Integer
                Dim TitleCode As String
                Try
                    ' Reading a single row with TOP 1 is enough: Fill builds every column from the
                    ' result schema even when Shifts has no rows, and IndexOf then returns -1 for
                    ' any column not yet added.
                    LinkedTable = GetTableByStr("Shifts", "Select TOP 1 * From Shifts")
                    Column = LinkedTable.Columns.IndexOf("SpecialOTPoint")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Shifts ADD SpecialOTPoint Int"
                        ' The ALTER and the per-row calls that follow are separate calls, each
                        ' with its own transaction. If one fails midway, the column stays added
                        ' with only some rows filled, and the next run skips this step because the
                        ' column now exists.
                        DataExecute(ExecuteStr)
                        ' GetTable supplies every ShiftID. Each row is passed to Update with its
                        ' ShiftID as the condition value, "=" as the operator and 100 as the
                        ' SpecialOTPoint value.
                        For Each DRow As DataRow In GetTable("Shifts", "ShiftID").Rows
                            Update("Shifts", "SpecialOTPoint", 100, "ShiftID", DRow("ShiftID"), "=")
                        Next
                    End If
                    ' LinkedTable still holds the column set read before any ALTER in this group.
                    ' Each check looks for a different column, so the earlier ALTER statements do
                    ' not affect the later checks.
                    Column = LinkedTable.Columns.IndexOf("SpecialWD")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Shifts ADD SpecialWD real"
                        DataExecute(ExecuteStr)
                        For Each DRow As DataRow In GetTable("Shifts", "ShiftID").Rows
                            Update("Shifts", "SpecialWD", 1, "ShiftID", DRow("ShiftID"), "=")
                        Next
                    End If
                    Column = LinkedTable.Columns.IndexOf("SpecialMaxOT")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Shifts ADD SpecialMaxOT int"
                        DataExecute(ExecuteStr)
                        For Each DRow As DataRow In GetTable("Shifts", "ShiftID").Rows
                            ' Date.MaxValue falls at 23:59:59.9999999, so TimeOfDay.TotalMinutes
                            ' is just under 1440 (1439 minutes plus 59.9999999 / 60 ≈
                            ' 1439.9999999983). That Double is the value passed to Update for each
                            ' shift's SpecialMaxOT.
                            Update("Shifts", "SpecialMaxOT", Date.MaxValue.TimeOfDay.TotalMinutes, "ShiftID", DRow("ShiftID"), "=")
                        Next
                    End If
                    Column = LinkedTable.Columns.IndexOf("SpecialLevelOT1")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Shifts ADD SpecialLevelOT1 int"
                        DataExecute(ExecuteStr)
                        For Each DRow As DataRow In GetTable("Shifts", "ShiftID").Rows
                            Update("Shifts", "SpecialLevelOT1", 0, "ShiftID", DRow("ShiftID"), "=")
                        Next
                    End If
                    Column = LinkedTable.Columns.IndexOf("SpecialLevelOT2")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Shifts ADD SpecialLevelOT2 int"
                        DataExecute(ExecuteStr)
                        For Each drow As DataRow In GetTable("Shifts", "ShiftID").Rows
                            Update("Shifts", "SpecialLevelOT2", 0, "ShiftID", drow("ShiftID"), "=")
                        Next
                    End If
                    Column = LinkedTable.Columns.IndexOf("BFOTLevel")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Shifts ADD BFOTLevel int"
                        DataExecute(ExecuteStr)
                        For Each drow As DataRow In GetTable("Shifts", "ShiftID").Rows
                            ' Same pattern again, giving every existing shift a BFOTLevel of 100
                            ' after the column is added.
                            Update("Shifts", "BFOTLevel", 100, "ShiftID", drow("ShiftID"), "=")
                        Next
                    End If

                    ' Thêm max ot trong bảng schedule
                    SelectStr = "Select TOP 1 * From Schedule"
                    ' Schedule is probed the same way. This shares the Try with the Shifts steps,
                    ' so an exception in any Shifts step skips the Schedule steps until the
                    ' routine runs again.
                    LinkedTable = GetTableByStr("Schedule", SelectStr)
                    Column = LinkedTable.Columns.IndexOf("MaxOT")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Schedule ADD MaxOT int"
                        DataExecute(ExecuteStr)
                        For Each drow As DataRow In GetTable("Schedule", "SchID").Rows
                            ' Uses the same just-under-1440 minute value as SpecialMaxOT, keyed on
                            ' each row's SchID.
                            Update("Schedule", "MaxOT", Date.MaxValue.TimeOfDay.TotalMinutes, "SchID", drow("SchID"), "=")
                        Next
                    End If
                    Column = LinkedTable.Columns.IndexOf("IsDefaultSch")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Schedule ADD IsDefaultSch bit"
                        DataExecute(ExecuteStr)
                        ' At most one schedule gets IsDefaultSch 1: the first row GetTable
                        ' returns, with every other row set to 0. GetTable is called without an
                        ' Order, so the server decides which SchID comes first; rows returned as
                        ' 5, 7, 9 give the flag to 5.
                        Dim count As Int32 = 0
                        For Each drow As DataRow In GetTable("Schedule", "SchID").Rows
                            count += 1
                            If (count = 1) Then
                                Update("Schedule", "IsDefaultSch", 1, "SchID", drow("SchID"), "=")
                            Else
                                Update("Schedule", "IsDefaultSch", 0, "SchID", drow("SchID"), "=")
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try

                ' tạo bảng phân quyền đồng bộ
                Try
                    ' The CREATE runs only when GetTableNames does not list "syncprivilege"; an
                    ' existing table is left untouched whatever its columns are.
                    If IsTable("SyncPrivilege") = False Then
                        ExecuteStr = "CREATE TABLE SyncPrivilege (ID Int IDENTITY(1,1) PRIMARY KEY,SyncGroupID Int,SyncType Int,SyncIndex Int,IsYes Bit,IsIndeterminate Bit)"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try

                ' thêm code chức vụ
                Try
                    SelectStr = "Select TOP 1 * From Title"
                    LinkedTable = GetTableByStr("Title", SelectStr)
                    ' The column is probed in a Title snapshot taken before the ALTER, and once it
                    ' is added the title list is re-read into LinkedTable with just IDT and
                    ' TitleName for the fill loop.
                    Column = LinkedTable.Columns.IndexOf("TitleCode")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE Title ADD TitleCode NVARCHAR(50)"
                        DataExecute(ExecuteStr)
                        LinkedTable = GetTable("Title", "IDT,TitleName")
                        For Each drow As DataRow In LinkedTable.Rows
                            ' Each TitleCode is derived from that row's TitleName through
                            ' Check.RemoveVietnamSymbol and passed to Update, one call per title
                            ' keyed on IDT.
                            TitleCode = Check.RemoveVietnamSymbol(drow("TitleName").ToString())
                            Update("Title", "TitleCode", TitleCode, "IDT", drow("IDT"), "=")
                        Next
                    End If
                Catch ex As Exception
                End Try

                ' thêm thông tin nhân viên
                Try
                    SelectStr = "Select TOP 1 * From UserInfo"
                    ' The first argument only names the DataTable; the columns come from the
                    ' UserInfo query, and each IndexOf below checks one UserInfo column.
                    LinkedTable = GetTableByStr("Title", SelectStr)
                    Column = LinkedTable.Columns.IndexOf("EmploymentStatus")
                    ' The UserInfo columns in this group are added without a fill loop, so they
                    ' stay NULL for existing rows. Each ALTER is its own call, so a failure stops
                    ' only the columns that follow it within this Try.
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD EmploymentStatus Int"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserMaritalStatus")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserMaritalStatus Int"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("IDCardDateOfIssue")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD IDCardDateOfIssue Date"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserTempAddress")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserTempAddress NVARCHAR(120)"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserSocialNo")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserSocialNo NVARCHAR(50)"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserTaxID")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserTaxID NVARCHAR(50)"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserTaxInfo")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserTaxInfo NVARCHAR(100)"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserBankAccountNo")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserBankAccountNo NVARCHAR(100)"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserHighestEdu")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserHighestEdu NVARCHAR(50)"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("UserEduLicense")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD UserEduLicense NVARCHAR(50)"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("SalaryScaleID")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD SalaryScaleID Int"
                        DataExecute(ExecuteStr)
                    End If
                    Column = LinkedTable.Columns.IndexOf("PayScaleNo")
                    If (-1 = Column) Then
                        ExecuteStr = "ALTER TABLE UserInfo ADD PayScaleNo Int"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try

                Try
                    ' RoundHour gets an identity primary key; the ShiftID column carries no
                    ' foreign-key constraint in this statement.
                    If IsTable("RoundHour") = False Then
                        ExecuteStr = "CREATE TABLE RoundHour (ID Int IDENTITY(1,1) PRIMARY KEY, StartH real,EndH real,RoundedH real,ShiftID int)"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try


                ' tạo bảng khác (note)
                Try
                    If IsTable("OtherAbsent") = False Then
                        ' OtherAbsent is created without a primary key or identity column, unlike
                        ' SyncPrivilege and RoundHour, so duplicate rows are not prevented by the
                        ' schema.
                        ExecuteStr = "CREATE TABLE OtherAbsent (UserEnrollNumber nvarchar(24),TimeDate date,AbsentCode nvarchar(5),WorkingDay real,AddedTime datetime2(0))"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try

                ' tạo bảng lưu lịch sử nghi ph
                Try
                    If IsTable("AnnualLeave") = False Then
                        ' AnnualLeave is also created without a key; each CREATE is guarded by
                        ' IsTable and has its own empty Catch, so one failed CREATE does not block
                        ' the others.
                        ExecuteStr = "CREATE TABLE AnnualLeave (UserEnrollNumber nvarchar(24),BeginningDate date,BeginningValue real,PaidValue real,BalanceValue real,AbsentCode nvarchar(5))"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try

                Try
                    If IsTable("PaidLeave") = False Then
                        ' PaidLeave follows the same guarded, keyless pattern.
                        ExecuteStr = "CREATE TABLE PaidLeave (UserEnrollNumber nvarchar(24),LeaveDate date,LeaveSymbol nvarchar(5),LeaveValue real,AbsentCode nvarchar(5))"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try

                ' thêm isannualleave cho phép công
                Try
                    SelectStr = "Select TOP 1 * From AbsentSymbol"
                    Dim AbsDT As DataTable = GetTableByStr("AbsentSymbol", SelectStr)
                    ' A local table and a local index are used here instead of LinkedTable and
                    ' Column, but the probe works the same way: -1 means the column is absent.
                    Dim Col As Int32 = AbsDT.Columns.IndexOf("IsAnnualLeave")
                    If (-1 = Col) Then
                        ExecuteStr = "ALTER TABLE AbsentSymbol ADD IsAnnualLeave Bit"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try

                ' Thêm deviceActive
                Try
                    SelectStr = "Select TOP 1 * From Machines"
                    Dim MachineDT As DataTable = GetTableByStr("Machines", SelectStr)

                    Dim Col As Int32 = MachineDT.Columns.IndexOf("DeviceActive")
                    If (-1 = Col) Then
                        ' One ALTER adds both DeviceActive and ActiveSource, but only DeviceActive
                        ' is probed, so both columns are added together when DeviceActive is
                        ' missing.
                        ExecuteStr = "ALTER TABLE Machines ADD DeviceActive ntext, ActiveSource TinyInt"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try

                ' Thêm bảng lương cứng
                Try
                    ' BasicSalary is created with an identity primary key only when IsTable does
                    ' not find it.
                    If IsTable("BasicSalary") = False Then
                        ' The string literal spans two source lines; the embedded line break is
                        ' just whitespace inside the CREATE TABLE text.
                        ExecuteStr = "CREATE TABLE BasicSalary (ID Int IDENTITY(1,1) PRIMARY KEY,UserEnrollNumber Int,SalaryValue real,DateAdded datetime2(0),
                        IsCurrentUse Bit,SalaryDescription nvarchar(150))"
                        DataExecute(ExecuteStr)
                    End If
                Catch ex As Exception
                End Try
            End If
        End Sub
#End Region

    End Class
End Namespace
