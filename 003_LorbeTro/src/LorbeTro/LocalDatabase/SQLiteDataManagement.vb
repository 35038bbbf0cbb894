Imports System.Data.SQLite
Imports LorbeTro.Models
Imports LorbeTro.Utils
Imports App.Defaults

Namespace LorbeTro.LocalDatabase
	''' <summary>
	''' Data access over one SQLite file. Every public method opens its own connection, runs one
	''' statement inside its own transaction, and closes the connection again, so nothing outlives a
	''' call. Table names, column names, GetArea, Operation and Order are pasted into the SQL text
	''' as given; only condition values travel as parameters. A lock is retried; one that outlasts
	''' the retries throws TimeoutException from the methods that return a value or a count.
	''' </summary>
	Public Class SQLiteDataManagement
		Implements ISQLiteDataManagement

		''' <summary>
		''' Used for every connection and appended to every error this class throws, so callers can
		''' see which file failed.
		''' </summary>
		Private ReadOnly ConnString As String

		''' <summary>
		''' Only the connection string is kept. No file is opened or checked here, so a malformed
		''' string first shows up on the first call, as an Open error rethrown with ConnString
		''' appended.
		''' </summary>
		Public Sub New(ByVal _ConnString As String)
			ConnString = _ConnString
		End Sub

		''' <summary>
		''' Runs the caller's SQL unchanged. tableName only names the DataTable inside the DataSet
		''' and is not used in the query.
		''' </summary>
		Public Function GetTableByStr(ByVal tableName As String, ByVal SelectStr As String) As DataTable Implements ISQLiteDataManagement.GetTableByStr
			' Finished ends the Do loop. It is set at the top of every pass and cleared only by a
			' lock that still fits the time budget.
			Dim Finished As Boolean
			' WhileCount totals the milliseconds slept in this call only. It starts at 0 on every
			' call, so no lock budget carries over between calls or threads.
			Dim WhileCount As Integer = 0
			' ReTable is created once, before the loop, so every attempt fills the same DataSet,
			' and the result is read from Tables(0) after the loop.
			Dim ReTable As New DataSet

			' Each pass is one full attempt on a fresh connection. Finished is reset to True at
			' the start and only a lock error clears it, so any other outcome ends the loop after
			' one pass.
			Do
				Finished = True
				' Each attempt gets a new connection, and the Using disposes it at the end of the
				' pass, so a retry never reuses a connection that hit a lock.
				Using conn As New SQLiteConnection(ConnString)
					Try
						' A lock raised by Open skips the inner Try and reaches the outer Catch,
						' which waits 30 s instead of 1 s.
						conn.Open()
						' Even this read runs inside an explicit transaction, so Commit or
						' Rollback ends it before the connection is closed.
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								' The command is rebuilt on every attempt from SelectStr, which is
								' the caller's text passed through unchanged.
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandType = CommandType.Text,
									.CommandText = SelectStr
								}

								' Binding the command to tran makes the Fill run inside the
								' transaction that is committed or rolled back below.
								cmd.Transaction = tran
								Dim adap As New SQLiteDataAdapter() With {
									.SelectCommand = cmd
								}
								' Fill uses the connection that is already open. The table it
								' creates is named tableName, and a query that matches no rows
								' still yields a table with its columns.
								adap.Fill(ReTable, tableName)

								' Commit is part of the attempt. A lock raised here lands in the
								' same Catch as one from Fill and is retried the same way.
								tran.Commit()
								' The outer Finally calls Close again. Closing a connection that
								' is already closed has no further effect.
								conn.Close()
							Catch ex As Exception
								Try
									' Rollback can fail once the statement or connection has
									' failed. Swallowing that failure leaves the original error to
									' decide between retry and rethrow.
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								' A lock hit while running the statement or committing waits 1 s.
								' WhileCount counts milliseconds slept.
								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									' Retry while the total slept is at most 60000 ms. Locks 1 to
									' 60 retry; the 61st stops the loop after 61 s of sleep. The
									' counter is shared with the 30 s waits below, so after two of
									' those it already stands at 60000, and one more lock here
									' adds 1000 and stops the loop.
									If (WhileCount > 60000) = False Then Finished = False
								Else
									' Only the message and ConnString are kept; the
									' SQLiteException type and its error code are not passed on.
									' This Throw sits inside the outer Try, so the outer Catch
									' below receives it and throws it again with ConnString
									' appended a second time.
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception
						' A lock raised by Open or BeginTransaction lands here, outside the inner
						' Try, and waits 30 s per try instead of 1 s.
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							' Retry while the total slept is at most 300000 ms. With only these
							' waits that is ten retries, and the eleventh lock stops after 330 s.
							' That is also the longest any call can sleep in total, since neither
							' branch retries once the shared counter is past its limit. All of it
							' blocks the calling thread.
							If (WhileCount > 300000) = False Then Finished = False
						Else
							' Non-lock failures from Open or BeginTransaction end the call here
							' with no retry.
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						' Finally runs on success, on retry and while an exception leaves, so each
						' attempt's connection is closed before the Using disposes it.
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' Reached after success or after the lock budget ran out. Giving up on a lock throws
			' no lock error. If Fill added no table, the call ends here with a read error instead.
			If ReTable.Tables.Count > 0 Then
				' Only the first table is returned. It still belongs to ReTable, which its DataSet
				' property shows.
				Return ReTable.Tables(0)
			Else
				' This message carries no underlying cause. It is thrown whenever the loop ended
				' without any table in ReTable.
				Throw New Exception("Read data error: " & ConnString)
			End If
		End Function

		''' <summary>
		''' Appends one parameterised condition and an optional Order By to SelectStr. SelectStr
		''' must therefore end where a Where clause can follow and must not hold a Where or Order By
		''' of its own.
		''' </summary>
		Public Function GetTableByStr(ByVal tableName As String, ByVal SelectStr As String, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=", Optional ByVal Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTableByStr
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReTable As New DataSet

			' Example: SelectStr "Select * from Log" with ColCondName "Id" and
			' Operation ">" gives "Select * from Log Where (Id>@Id)". The parameter
			' takes the column's name, so ColCondName must also work as a parameter
			' name: a plain identifier, not a quoted or dotted one.
			SelectStr &= " Where (" & ColCondName & Operation & "@" & ColCondName & ")"
			' Order is pasted as SQL, e.g. "Id Desc".
			If Check.IsNullOrEmpty(Order) = False Then SelectStr &= " Order By " & Order

			' The SQL text is finished before this loop, so every retry runs identical text, with
			' the parameter added again to a fresh command.
			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Here tran is a plain variable rather than a Using. The Finally below
						' disposes it on success, on retry and on rethrow alike.
						Dim tran As SQLiteTransaction = conn.BeginTransaction()
						' If BeginTransaction throws, this Try is never entered and the outer
						' Catch handles the error. So tran is always assigned by the time this
						' block runs.
						Try
							Dim cmd As New SQLiteCommand() With {
								.Connection = conn,
								.CommandType = CommandType.Text,
								.CommandText = SelectStr
							}

							' AddWithValue takes the parameter type from ColCondValue at run time.
							' The value is sent as a bound parameter and never pasted into the SQL
							' text.
							cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
							cmd.Transaction = tran

							Dim adap As New SQLiteDataAdapter() With {
								.SelectCommand = cmd
							}
							' A later attempt fills the same ReTable under the same table name,
							' because the DataSet outlives each pass.
							adap.Fill(ReTable, tableName)

							' Unlike the first overload, nothing closes the connection inside this
							' Try. The outer Finally does that after tran has been disposed.
							tran.Commit()
						Catch ex As Exception
							Try
								' As elsewhere, a failing Rollback is dropped, and ex rather than
								' ex2 decides what happens next.
								tran.Rollback()
							Catch ex2 As Exception
							End Try

							' Only the message text is tested. An error of any type whose message
							' contains this phrase is treated as a lock.
							If ex.Message.Contains("database is locked") Then
								System.Threading.Thread.Sleep(1000)
								WhileCount += 1000
								' The 1 s branch checks the shared counter against 60000. Passing
								' it ends the loop, which then falls through to the table check
								' below.
								If (WhileCount > 60000) = False Then Finished = False
							Else
								Throw New Exception(ex.Message & vbCrLf & ConnString)
							End If
						Finally
							If tran IsNot Nothing Then tran.Dispose()
						End Try
					Catch ex As Exception
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							' Earlier 1 s waits count toward this limit too. For example, 20 inner
							' waits (20000) plus nine outer waits (270000) make 290000, and the
							' next outer lock reaches 320000 and stops the loop.
							If (WhileCount > 300000) = False Then Finished = False
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			If ReTable.Tables.Count > 0 Then
				' Unlike the array overload below, success does not return early. The method
				' leaves the loop and reaches this check.
				Return ReTable.Tables(0)
			Else
				' Reached when every attempt failed on a lock before Fill could add a table.
				Throw New Exception("Read data error: " & ConnString)
			End If
		End Function

		''' <summary>
		''' ColCondName, Operation and ColCondValue are matched by index and joined with And.
		''' Operation is read for every index of ColCondName, so it must be at least as long. An
		''' empty ColCondName leaves "Where ()" in the SQL, which SQLite rejects.
		''' </summary>
		Public Function GetTableByStr(ByVal tableName As String, ByVal SelectStr As String, ByVal ColCondName As String(), ByVal Operation As String(), ByVal ColCondValue As Object(), Optional ByVal Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTableByStr
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReTable As New DataSet

			' Example with three conditions: {"A","B","C"} and {"=","<>",">"} build " Where (A=@0
			' And B<>@1 And C>@2)". Only the last condition omits " And ".
			SelectStr &= " Where ("
			' Operation(i) uses the same index. An Operation array shorter than ColCondName raises
			' IndexOutOfRangeException here, before any connection is opened.
			For i As Integer = 0 To ColCondName.Length - 1
				If i < ColCondName.Length - 1 Then
					' Placeholders are numbered by position, so one column may carry
					' two conditions. Example: {"Day","Day"} with {">=","<"} gives
					' "Where (Day>=@0 And Day<@1)", and ColCondValue(0) and (1) bind
					' to @0 and @1.
					SelectStr &= ColCondName(i) & Operation(i) & "@" & i.ToString & " And "
				Else
					SelectStr &= ColCondName(i) & Operation(i) & "@" & i.ToString
				End If
			Next

			' The closing bracket is added after the loop, so it is present even when ColCondName
			' is empty.
			SelectStr &= ")"
			' Check.IsNullOrEmpty decides whether Order is added. When it is, Order follows the
			' bracket, as in ") Order By Day".
			If Check.IsNullOrEmpty(Order) = False Then SelectStr &= " Order By " & Order

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandType = CommandType.Text,
									.CommandText = SelectStr
								}
								' Binding runs over ColCondValue's length, so that length must
								' match ColCondName.
								For i As Integer = 0 To ColCondValue.Length - 1
									' The names "@0", "@1", and so on follow the index, matching
									' the placeholders built above. ColCondValue(0) binds to @0
									' whatever column ColCondName(0) names.
									cmd.Parameters.AddWithValue("@" & i.ToString, ColCondValue(i))
								Next
								cmd.Transaction = tran
								Dim adap As New SQLiteDataAdapter() With {
									.SelectCommand = cmd
								}
								' All matching rows are loaded into memory at once, with no paging
								' or row limit.
								adap.Fill(ReTable, tableName)

								tran.Commit()
								conn.Close()
								' Success returns from inside both Try blocks. The outer Finally
								' still runs, and the Usings dispose tran and conn on the way out.
								Return ReTable.Tables(0)
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								' Both branches below share WhileCount, so one call mixes 1 s and
								' 30 s waits against one counter.
								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' Reached only after a lock outlasted the retries, because success returns inside the
			' loop and other errors throw. A table left by an earlier Fill whose Commit failed
			' would be returned; otherwise the error below is thrown.
			If ReTable.Tables.Count > 0 Then
				Return ReTable.Tables(0)
			Else
				Throw New Exception("Read data error: " & ConnString)
			End If
		End Function

		''' <summary>
		''' Reads GetArea (for example "*" or a column list) from every row of tableName. The
		''' DataTable is named after tableName.
		''' </summary>
		Public Function GetTable(ByVal tableName As String, ByVal GetArea As String, Optional ByVal Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTable
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReTable As New DataSet

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						' The SQL is rebuilt on each attempt. With GetArea "*" and tableName "Log"
						' it reads "Select * from Log", and both parts are pasted as text.
						Dim SelectStr As String = "Select " & GetArea & " from " & tableName
						' VB's <> treats Nothing as equal to "", so passing Nothing for Order also
						' adds no Order By.
						If Order <> "" Then SelectStr &= " Order By " & Order

						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandType = CommandType.Text,
									.CommandText = SelectStr
								}
								cmd.Transaction = tran
								Dim adap As New SQLiteDataAdapter() With {
									.SelectCommand = cmd
								}
								' Every row of the table is read into memory, because this
								' overload has no Where clause.
								adap.Fill(ReTable, tableName)

								tran.Commit()
								conn.Close()
								' Returning here skips the code after the loop, which runs only
								' once the lock retries are used up.
								Return ReTable.Tables(0)
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								' As in the other overloads, running out of retries ends the loop
								' quietly, and the outcome is decided by the table check after it.
								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			If ReTable.Tables.Count > 0 Then
				Return ReTable.Tables(0)
			Else
				Throw New Exception("Read data error: " & ConnString)
			End If
		End Function

		''' <summary>
		''' The SQL is built once before the loop, so every retry runs the same text.
		''' </summary>
		Public Function GetTable(ByVal tableName As String, ByVal GetArea As String, ByVal ColName As String, ByVal ColValue As Object, Optional ByVal Operation As String = "=", Optional ByVal Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTable
			' Example: GetArea "Name", tableName "Users", ColName "Id" and Operation ">" give
			' "Select Name from Users Where (Id>@Id)".
			Dim SelectStr As String = "Select " & GetArea & " from " & tableName & " Where (" & ColName & Operation & "@" & ColName & ")"
			' With an Order such as "Id Desc", " Order By Id Desc" follows the closing bracket.
			If Order <> "" Then SelectStr &= " Order By " & Order

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReTable As New DataSet

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								' CommandType is not set here. A DbCommand's default is Text, so
								' the statement runs the same way as in GetTableByStr.
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								' Named after the column to match the @ColName placeholder above,
								' so ColName must be a plain identifier.
								cmd.Parameters.AddWithValue("@" & ColName, ColValue)

								cmd.Transaction = tran
								Dim adap As New SQLiteDataAdapter() With {
									.SelectCommand = cmd
								}
								adap.Fill(ReTable, tableName)

								' Nothing closes the connection inside this Try. The outer Finally
								' closes it after the Using has disposed tran.
								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			If ReTable.Tables.Count > 0 Then
				' temp keeps the table reachable after ReTable.Dispose, and the caller receives
				' the same table object that Fill created.
				Dim temp As DataTable = ReTable.Tables(0)
				ReTable.Dispose()
				Return temp
			Else
				' Thrown when no attempt produced a table, for example when every attempt hit a
				' lock.
				Throw New Exception("Read data error: " & ConnString)
			End If
		End Function

		''' <summary>
		''' The Where text is built as in the array form of GetTableByStr, after "Select GetArea
		''' from tableName". The three arrays are matched by index.
		''' </summary>
		Public Function GetTable(ByVal tableName As String, ByVal GetArea As String, ByVal ColName As String(), ByVal Operation As String(), ByVal ColValue As Object(), Optional ByVal Order As String = "") As DataTable Implements ISQLiteDataManagement.GetTable
			Dim SelectStr As String = "Select " & GetArea & " from " & tableName & " Where ("
			' An empty ColName leaves "Where ()" in the text. The failure then appears when the
			' statement runs, not here.
			For i As Integer = 0 To ColName.Length - 1
				If i < ColName.Length - 1 Then
					SelectStr &= ColName(i) & Operation(i) & "@" & i.ToString & " And "
				Else
					SelectStr &= ColName(i) & Operation(i) & "@" & i.ToString
				End If
			Next

			SelectStr &= ")"
			' VB's <> treats Nothing as "", so a Nothing Order adds no Order By.
			If Order <> "" Then SelectStr &= " Order By " & Order

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReTable As New DataSet

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								' Values are bound by position, so ColValue(i) goes to @i. Its
								' length has to equal ColName's for every placeholder to get a
								' value.
								For i As Integer = 0 To ColValue.Length - 1
									cmd.Parameters.AddWithValue("@" & i.ToString, ColValue(i))
								Next

								cmd.Transaction = tran
								Dim adap As New SQLiteDataAdapter() With {
									.SelectCommand = cmd
								}
								adap.Fill(ReTable, tableName)

								tran.Commit()
								conn.Close()
								' Success returns here, so the table check after the loop is
								' reached only when the lock budget has run out.
								Return ReTable.Tables(0)
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' When the retries ran out before any Fill succeeded, the read error below is thrown.
			If ReTable.Tables.Count > 0 Then
				Return ReTable.Tables(0)
			Else
				Throw New Exception("Read data error: " & ConnString)
			End If
		End Function

		''' <summary>
		''' ExecuteScalar returns only the first column of the first row, so GetArea should name the
		''' one value wanted. Without a Where clause or an aggregate in GetArea, SQLite decides
		''' which row comes first.
		''' </summary>
		Public Function GetData(ByVal GetTable As String, ByVal GetArea As String, Optional ByVal DefaultValue As Object = Nothing) As Object Implements ISQLiteDataManagement.GetData
			' Example: GetTable "Settings" and GetArea "Version" give "Select Version from
			' Settings", and only the first row's Version comes back.
			Dim SelectStr As String = "Select " & GetArea & " from " & GetTable
			' ReVar stays Nothing when no row is returned, and also when every attempt failed
			' before ExecuteScalar.
			Dim ReVar As Object = Nothing

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								cmd.Transaction = tran
								' ExecuteScalar gives Nothing when there is no row and
								' DBNull.Value when the first cell is NULL. Both then go through
								' Check.IsNullOrEmpty below.
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
								conn.Close()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									' Unlike GetTable, running out of lock budget here throws
									' TimeoutException rather than ending the loop quietly. For
									' example, 61 inner locks in a row reach 61000, which is over
									' 60000, and throw.
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							' Example: 50 inner waits (50000) and then an outer lock give 80000,
							' which is within 300000, so the loop retries. The next inner lock
							' makes 81000, over 60000, and throws TimeoutException.
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						' Closing here also runs while a TimeoutException passes up, so no
						' connection stays open when the call gives up.
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' No row gives Nothing, which falls back to DefaultValue. Check.IsNullOrEmpty decides
			' whether a NULL or empty column value also falls back. A lock that outlasts the
			' retries throws TimeoutException instead.
			If Check.IsNullOrEmpty(ReVar) Then
				' DefaultValue is returned exactly as passed. With the default Nothing, a caller
				' that calls ToString on the result gets a NullReferenceException.
				Return DefaultValue
			Else
				Return ReVar
			End If
		End Function

		Public Function GetData(ByVal GetTable As String, ByVal GetArea As String, ByVal ColName As String, ByVal ColValue As Object, Optional ByVal DefaultValue As Object = Nothing, Optional ByVal Operation As String = "=") As Object Implements ISQLiteDataManagement.GetData
			' Example: GetData("MachineOptions", "OptionValue", "OptionName", x) runs "Select
			' OptionValue from MachineOptions Where (OptionName=@OptionName)" with x bound to
			' @OptionName, which is the call GetOptionValue makes.
			Dim SelectStr As String = "Select " & GetArea & " from " & GetTable & " Where (" & ColName & Operation & "@" & ColName & ")"
			Dim ReVar As Object = Nothing

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								' ColValue travels only as a parameter, so quotes or other SQL
								' characters in it are not read as SQL.
								cmd.Parameters.AddWithValue("@" & ColName, ColValue)
								cmd.Transaction = tran

								ReVar = cmd.ExecuteScalar()
								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									' Same budget as the other value-returning methods: a
									' TimeoutException ends the call, and Finished never stays
									' False past the limit.
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' A matching row whose cell Check.IsNullOrEmpty treats as empty returns DefaultValue,
			' the same as no match at all.
			If Check.IsNullOrEmpty(ReVar) Then
				Return DefaultValue
			Else
				Return ReVar
			End If
		End Function

		''' <summary>
		''' Conditions joined with And, bound by position as in the array form of GetTable.
		''' </summary>
		Public Function GetData(ByVal GetTable As String, ByVal GetArea As String, ByVal ColName As String(), ByVal Operation As String(), ByVal ColValue As Object(), Optional ByVal DefaultValue As Object = Nothing) As Object Implements ISQLiteDataManagement.GetData
			Dim SelectStr As String = "Select " & GetArea & " from " & GetTable & " Where ("
			For i As Integer = 0 To ColName.Length - 1
				' The closing bracket comes from the If on the last index, so "Where (" is closed
				' only when ColName has at least one entry. {"A","B"} with {"=","="} gives "Where
				' (A=@0 And B=@1)".
				SelectStr &= ColName(i) & Operation(i) & "@" & i.ToString & If(i < ColName.Length - 1, " And ", ")")
			Next
			Dim ReVar As Object = Nothing

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								' Binding runs over ColValue, whose length has to match ColName
								' for every @i placeholder to get a value.
								For i As Integer = 0 To ColValue.Length - 1
									cmd.Parameters.AddWithValue("@" & i.ToString, ColValue(i))
								Next
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									' An error that is not a lock, such as a placeholder with no
									' value, is wrapped and thrown at once, with no retry.
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' As in the other GetData overloads, no row and an empty first cell both return
			' DefaultValue.
			If Check.IsNullOrEmpty(ReVar) Then
				Return DefaultValue
			Else
				Return ReVar
			End If
		End Function

		''' <summary>
		''' Existence is judged on the first column of the first row only. A row whose GetArea value
		''' is NULL or empty may count as absent, depending on Check.IsNullOrEmpty.
		''' </summary>
		Public Function IsData(ByVal GetTable As String, ByVal GetArea As String) As Boolean Implements ISQLiteDataManagement.IsData
			' Example: IsData("Log", "Id") runs "Select Id from Log". An empty table gives Nothing
			' from ExecuteScalar and so False.
			Dim SelectStr As String = "Select " & GetArea & " from " & GetTable
			Dim ReVar As Object = Nothing

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									' A lock on the read that outlasts the retries throws
									' TimeoutException, which keeps a timeout apart from a False
									' answer.
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' A lock that outlasts the retries throws TimeoutException, so False means no row.
			Return Check.IsNullOrEmpty(ReVar) = False
		End Function

		Public Function IsData(ByVal GetTable As String, ByVal GetArea As String, ByVal ColName As String, ByVal ColValue As Object, Optional ByVal Operation As String = "=") As Boolean Implements ISQLiteDataManagement.IsData
			' When the condition column is also passed as GetArea, as SaveOption does, a match
			' returns that column's own value, so a match on a non-empty value reads as True.
			Dim SelectStr As String = "Select " & GetArea & " from " & GetTable & " Where (" & ColName & Operation & "@" & ColName & ")"
			Dim ReVar As Object = Nothing

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								' ColValue is bound to @ColName and is never pasted into the SQL.
								cmd.Parameters.AddWithValue("@" & ColName, ColValue)
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' False covers both no match and a matching row whose GetArea cell Check.IsNullOrEmpty
			' treats as empty.
			Return Check.IsNullOrEmpty(ReVar) = False
		End Function

		''' <summary>
		''' Unlike GetTable, placeholders here are named after the columns. A column listed twice
		''' yields two parameters with the same name, so list each column once. Every ColName entry
		''' must be a plain identifier.
		''' </summary>
		Public Function IsData(ByVal TableName As String, ByVal GetArea As String, ByVal ColName As String(), ByVal Operation As String(), ByVal ColValue As Object()) As Boolean Implements ISQLiteDataManagement.IsData
			Dim SelectStr As String = "Select " & GetArea & " from " & TableName & " Where ("
			For i As Integer = 0 To ColName.Length - 1
				If i < ColName.Length - 1 Then
					SelectStr &= ColName(i) & Operation(i) & "@" & ColName(i) & " And "
				Else
					' The closing bracket is added only with the last condition. An empty ColName
					' leaves the Where clause unclosed and the statement fails.
					SelectStr &= ColName(i) & Operation(i) & "@" & ColName(i) & ")"
				End If
			Next

			Dim ReVar As Object = Nothing

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = SelectStr
								}
								For i As Integer = 0 To ColValue.Length - 1
									' The name and value come from the same index i. If ColName is
									' shorter than ColValue, IndexOutOfRangeException is raised
									' inside the Try, and its message is rethrown as a plain
									' Exception with ConnString.
									cmd.Parameters.AddWithValue("@" & ColName(i), ColValue(i))
								Next
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' Only the first row's first column decides the answer, however many rows match all
			' the conditions.
			Return Check.IsNullOrEmpty(ReVar) = False
		End Function

		''' <summary>
		''' Inserts one row and returns ExecuteNonQuery's count; a lock that outlasts the retries
		''' throws TimeoutException.
		''' </summary>
		Public Function AddNew(ByVal TableName As String, ByVal ColName As String(), ByVal ColValue As Object()) As Integer Implements ISQLiteDataManagement.AddNew
			' ColName goes to GenInsertCmm and ColValue to GenAddParams in separate calls, so this
			' check is the only link between the two arrays in this method.
			If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			' ReVar stays 0 until ExecuteNonQuery succeeds, and a failing attempt leaves it
			' unchanged.
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' The insert text comes from SqlBuilder and is rebuilt on each attempt.
						' The column names are part of the text, not parameters.
						Dim insertStr As String = SqlBuilder.GenInsertCmm(TableName, ColName)
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = insertStr
								}
								' GenAddParams receives the command and ColValue. The placeholder
								' names it adds have to be the ones GenInsertCmm wrote into
								' insertStr.
								SqlBuilder.GenAddParams(cmd, ColValue)
								cmd.Transaction = tran
								' If Commit then hits a lock, the insert is rolled back and run
								' again on the retry, and that run overwrites ReVar.
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' Reached only on success, because every failure path throws, including running out of
			' lock retries.
			Return ReVar
		End Function

		''' <summary>
		''' Returns ExecuteNonQuery's count of changed rows. SqlBuilder produces the SQL text and
		''' the parameters; this method supplies the values in ColName order.
		''' </summary>
		Public Function Update(ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object) As Integer Implements ISQLiteDataManagement.Update
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' GenUpdateCmm receives only the table and a one-item column array, with
						' no condition. Any Where in updateStr comes from SqlBuilder.
						Dim updateStr As String = SqlBuilder.GenUpdateCmm(TableName, New String() {ColName})
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = updateStr
								}
								' The single value is wrapped in a one-item array, so the same
								' GenAddParams call serves one column and many.
								SqlBuilder.GenAddParams(cmd, New Object() {ColValue})

								cmd.Transaction = tran
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
								conn.Close()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									' As in GetData, the 61st consecutive 1 s lock throws
									' TimeoutException instead of ending the loop.
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' When the lock budget runs out, TimeoutException is thrown instead, so 0 means that
			' the statement matched no rows.
			Return ReVar
		End Function

		Public Function Update(ByVal TableName As String, ByVal ColName As String(), ByVal ColValue As Object()) As Integer Implements ISQLiteDataManagement.Update
			' Checked before any connection is opened. Values are matched to columns by index.
			If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' The SET columns come from ColName in array order.
						Dim updateStr As String = SqlBuilder.GenUpdateCmm(TableName, ColName)
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = updateStr
								}
								' ColValue's order has to follow ColName's, because the text takes
								' its columns from ColName and the parameters take their values
								' from ColValue in separate calls.
								SqlBuilder.GenAddParams(cmd, ColValue)

								cmd.Transaction = tran
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
								conn.Close()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return ReVar
		End Function

		Public Function Update(ByVal TableName As String, ByVal ColName As String(), ByVal ColValue As Object(), ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer Implements ISQLiteDataManagement.Update
			' Only the SET arrays are compared, since the single condition has one name and one
			' value.
			If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' GenUpdateCmm receives the condition column and Operation as text, and
						' the condition value is bound separately below.
						Dim updateStr As String = SqlBuilder.GenUpdateCmm(TableName, ColName, ColCondName, Operation)
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = updateStr
								}
								SqlBuilder.GenAddParams(cmd, ColValue)

								' The condition value is bound by the column's name after the SET
								' values, so updateStr has to contain @ColCondName for it.
								cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
								cmd.Transaction = tran
								' ExecuteNonQuery returns the number of rows the statement
								' updated. 0 is a normal result when no row meets the condition.
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return ReVar
		End Function

		''' <summary>
		''' The SET side is one column and the condition side is arrays. Nothing in this method
		''' compares the lengths of ColCondName, Operation and ColCondValue, so callers must keep
		''' them equal.
		''' </summary>
		Public Function Update(ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object, ByVal ColCondName As String(), ByVal Operation As String(), ByVal ColCondValue As Object()) As Integer Implements ISQLiteDataManagement.Update
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						Dim updateStr As String = SqlBuilder.GenUpdateCmm(TableName, New String() {ColName}, ColCondName, Operation)
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = updateStr
								}
								SqlBuilder.GenAddParams(cmd, New Object() {ColValue})
								' GenAddCondParams runs after GenAddParams, so the condition
								' parameters are added after the single SET parameter.
								SqlBuilder.GenAddCondParams(cmd, ColCondValue)

								cmd.Transaction = tran
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									' This multi-line If behaves the same as the one-line form
									' used in the other methods: retry within 60000 ms, otherwise
									' TimeoutException.
									If (WhileCount > 60000) = False Then
										Finished = False
									Else
										Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
									End If
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return ReVar
		End Function

		Public Function Update(ByVal TableName As String, ByVal ColName As String(), ByVal ColValue As Object(), ByVal ColCondName As String(), ByVal Operation As String(), ByVal ColCondValue As Object()) As Integer Implements ISQLiteDataManagement.Update
			' Only the SET arrays are checked here, and the condition arrays go to SqlBuilder
			' unchecked.
			If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")

			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						Dim updateStr As String = SqlBuilder.GenUpdateCmm(TableName, ColName, ColCondName, Operation)
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = updateStr
								}
								SqlBuilder.GenAddParams(cmd, ColValue)
								' The SET values are bound first, then the condition values, each
								' through its own SqlBuilder call.
								SqlBuilder.GenAddCondParams(cmd, ColCondValue)

								cmd.Transaction = tran
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
								conn.Close()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return ReVar
		End Function

		''' <summary>
		''' One SET column and one condition. The condition value is bound as "@" plus ColCondName,
		''' as in the array SET form with a single condition.
		''' </summary>
		Public Function Update(ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer Implements ISQLiteDataManagement.Update
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						Dim updateStr As String = SqlBuilder.GenUpdateCmm(TableName, New String() {ColName}, ColCondName, Operation)
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = updateStr
								}
								SqlBuilder.GenAddParams(cmd, New Object() {ColValue})

								' GenAddParams handles only the SET value. This line supplies the
								' condition placeholder, which updateStr must contain.
								cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
								cmd.Transaction = tran
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then
										Finished = False
									Else
										Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
									End If
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' 0 means that no row met the condition, because a lock that outlasts the retries
			' throws instead.
			Return ReVar
		End Function

		''' <summary>
		''' Removes every row of TableName, since no condition is applied. Returns the number of
		''' rows deleted; a lock that outlasts the retries throws TimeoutException.
		''' </summary>
		Public Function Delete(ByVal TableName As String) As Integer Implements ISQLiteDataManagement.Delete
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Example: TableName "Log" gives "Delete From Log", and the returned count
						' is the number of rows removed.
						Dim deleteStr As String = "Delete From " & TableName
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = deleteStr
								}
								cmd.Transaction = tran
								' On a lock at Commit the delete is rolled back and run again, so
								' ReVar holds the count from the last completed run.
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return ReVar
		End Function

		Public Function Delete(ByVal TableName As String, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer Implements ISQLiteDataManagement.Delete
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' There are no brackets around this condition, e.g. "Delete From Log Where
						' Id<@Id". Operation is pasted between column and placeholder, so it may
						' be any binary operator such as "<" or " Like ".
						Dim deleteStr As String = "Delete From " & TableName & " Where " & ColCondName & Operation & "@" & ColCondName
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = deleteStr
								}
								' The value is bound by the column's name, matching the "@" plus
								' ColCondName placeholder in deleteStr.
								cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
								cmd.Transaction = tran
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' A TimeoutException or a wrapped error replaces this return, so a returned 0 means
			' that nothing matched.
			Return ReVar
		End Function

		Public Function Delete(ByVal TableName As String, ByVal ColCondName As String(), ByVal Operation As String(), ByVal ColCondValue As Object()) As Integer Implements ISQLiteDataManagement.Delete
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Integer = 0

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' GenDeleteCmm builds the text from the condition names and operators.
						' Nothing here compares the lengths of ColCondName, Operation and
						' ColCondValue.
						Dim deleteStr As String = SqlBuilder.GenDeleteCmm(TableName, ColCondName, Operation)
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = deleteStr
								}
								' Condition values are the only parameters of this delete, so
								' GenAddCondParams alone binds them.
								SqlBuilder.GenAddCondParams(cmd, ColCondValue)
								cmd.Transaction = tran
								ReVar = cmd.ExecuteNonQuery()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then
										Finished = False
									Else
										Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
									End If
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return ReVar
		End Function

		''' <summary>
		''' Returns the smallest FindArea over the whole table, converted by Check.ParserLong. On an
		''' empty table Min yields SQL NULL, so the result is whatever ParserLong makes of a null
		''' value. Text or real values also pass through ParserLong.
		''' </summary>
		Public Function DMin(ByVal CountTable As String, ByVal FindArea As String) As Long Implements ISQLiteDataManagement.DMin
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Example: FindArea "Id" and CountTable "Log" give "Select Min(Id) from
						' Log". FindArea may also be an expression, since it is pasted inside the
						' brackets.
						Dim findStr As String = "Select Min(" & FindArea & ") from " & CountTable
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = findStr
								}
								cmd.Transaction = tran
								' ExecuteScalar returns the single aggregate cell. For Min over an
								' empty table that cell is DBNull.Value rather than Nothing.
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' ParserLong runs only after the loop succeeded, because a TimeoutException or other
			' error skips it.
			Return Check.ParserLong(ReVar)
		End Function

		''' <summary>
		''' Works like DMin, using Max.
		''' </summary>
		Public Function DMax(ByVal CountTable As String, ByVal FindArea As String) As Long Implements ISQLiteDataManagement.DMax
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Example: "Select Max(Id) from Log". FindArea is pasted as text, as in
						' DMin.
						Dim findStr As String = "Select Max(" & FindArea & ") from " & CountTable
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = findStr
								}
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then
										Finished = False
									Else
										Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
									End If
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' The conversion and the empty-table case work as in DMin.
			Return Check.ParserLong(ReVar)
		End Function

		''' <summary>
		''' Returns the largest FindArea among rows matching one parameterised condition. When no
		''' row matches, Max yields NULL, handled as in DMin.
		''' </summary>
		Public Function DMax(ByVal CountTable As String, ByVal FindArea As String, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Long Implements ISQLiteDataManagement.DMax
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' There are no brackets around the condition, so the text reads "Select
						' Max(Id) from Log Where Type=@Type".
						Dim findStr As String = "Select Max(" & FindArea & ") from " & CountTable & " Where " & ColCondName & Operation & "@" & ColCondName
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = findStr
								}
								' The condition value is bound as @ColCondName, so ColCondName
								' must also work as a parameter name.
								cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return Check.ParserLong(ReVar)
		End Function

		''' <summary>
		''' Count(column) skips NULLs, while Count(*) counts every row. Example: Name values 'a',
		''' NULL and 'a' give Count(Name) = 2 and Count(*) = 3.
		''' </summary>
		Public Function DCount(ByVal CountTable As String, ByVal CountArea As String, Optional ByVal ConditionStr As String = Nothing) As Long Implements ISQLiteDataManagement.DCount
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						Dim CountStr As String
						If Check.IsNullOrEmpty(ConditionStr) Then
							' Example: CountArea "*" and CountTable "Log" give "Select Count(*)
							' from Log".
							CountStr = "Select Count(" & CountArea & ") from " & CountTable
						Else
							' ConditionStr is raw SQL with no parameters, so any value in it must
							' be written as an SQL literal, e.g. "Flag=1". Nothing or empty leaves
							' out the Where clause.
							CountStr = "Select Count(" & CountArea & ") from " & CountTable & " Where " & ConditionStr
						End If

						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = CountStr
								}
								cmd.Transaction = tran
								' Count never returns NULL, so an empty table or a condition that
								' matches nothing gives 0.
								ReVar = cmd.ExecuteScalar()
								tran.Commit()

							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' The count arrives as a boxed integer and is converted by Check.ParserLong.
			Return Check.ParserLong(ReVar)
		End Function

		Public Function DCount(ByVal CountTable As String, ByVal CountArea As String, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Long Implements ISQLiteDataManagement.DCount
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Example: "Select Count(*) from Log Where Type=@Type" with ColCondValue
						' bound to @Type.
						Dim CountStr As String = "Select Count(" & CountArea & ") from " & CountTable & " Where " & ColCondName & Operation & "@" & ColCondName
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = CountStr
								}
								cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()
								tran.Commit()

							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then
										Finished = False
									Else
										Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
									End If
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return Check.ParserLong(ReVar)
		End Function

		Public Function DCount(ByVal CountTable As String, ByVal CountArea As String, ByVal ColCondName As String(), ByVal Operation As String(), ByVal ColCondValue As Object()) As Long Implements ISQLiteDataManagement.DCount
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Built inside the loop, so each retry rebuilds it from the same arrays.
						' An empty ColCondName leaves "Where (" unclosed.
						Dim CountStr As String = "Select Count(" & CountArea & ") from " & CountTable & " Where ("
						For i As Integer = 0 To ColCondName.Length - 1
							If i < ColCondName.Length - 1 Then
								' Placeholders are named after the columns, as in the array form
								' of IsData, so list each column once.
								CountStr &= ColCondName(i) & Operation(i) & "@" & ColCondName(i) & " And "
							Else
								CountStr &= ColCondName(i) & Operation(i) & "@" & ColCondName(i) & ")"
							End If
						Next

						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = CountStr
								}
								For i As Integer = 0 To ColCondValue.Length - 1
									' ColCondName(i) names both the placeholder and the parameter,
									' so ColCondValue must not be longer than ColCondName.
									cmd.Parameters.AddWithValue("@" & ColCondName(i), ColCondValue(i))
								Next
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()
								tran.Commit()

							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			Return Check.ParserLong(ReVar)
		End Function

		''' <summary>
		''' Counts distinct non-NULL values. Example: Name values 'a', NULL, 'a' and 'b' give 2.
		''' </summary>
		Public Function DCountDis(ByVal CountTable As String, ByVal CountArea As String) As Long Implements ISQLiteDataManagement.DCountDis
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Example: "Select Count(DISTINCT Name) from Users". CountArea has to be
						' one column or expression, because SQLite's count(DISTINCT ...) takes a
						' single argument.
						Dim CountStr As String = "Select Count(DISTINCT " & CountArea & ") from " & CountTable
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = CountStr
								}
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' As with the other counts, an empty table gives 0 rather than NULL.
			Return Check.ParserLong(ReVar)
		End Function

		''' <summary>
		''' Same as DCountDis above, restricted by one parameterised condition.
		''' </summary>
		Public Function DCountDis(ByVal CountTable As String, ByVal CountArea As String, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Long Implements ISQLiteDataManagement.DCountDis
			Dim Finished As Boolean
			Dim WhileCount As Integer = 0
			Dim ReVar As Object = Nothing

			Do
				Finished = True
				Using conn As New SQLiteConnection(ConnString)
					Try
						conn.Open()

						' Example: "Select Count(DISTINCT Name) from Users Where Role=@Role" with
						' ColCondValue bound to @Role.
						Dim CountStr As String = "Select Count(DISTINCT " & CountArea & ") from " & CountTable & " Where " & ColCondName & Operation & "@" & ColCondName
						Using tran As SQLiteTransaction = conn.BeginTransaction()
							Try
								Dim cmd As New SQLiteCommand() With {
									.Connection = conn,
									.CommandText = CountStr
								}
								cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
								cmd.Transaction = tran
								ReVar = cmd.ExecuteScalar()

								tran.Commit()
							Catch ex As Exception
								Try
									tran.Rollback()
								Catch ex2 As Exception
								End Try

								If ex.Message.Contains("database is locked") Then
									System.Threading.Thread.Sleep(1000)
									WhileCount += 1000
									If (WhileCount > 60000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
								Else
									Throw New Exception(ex.Message & vbCrLf & ConnString)
								End If
							End Try
						End Using
					Catch ex As Exception When TypeOf ex IsNot TimeoutException
						If ex.Message.Contains("database is locked") Then
							System.Threading.Thread.Sleep(30000)
							WhileCount += 30000
							If (WhileCount > 300000) = False Then Finished = False Else Throw New TimeoutException(ex.Message & vbCrLf & ConnString)
						Else
							Throw New Exception(ex.Message & vbCrLf & ConnString)
						End If
					Finally
						conn.Close()
					End Try
				End Using
			Loop Until Finished = True

			' The result counts distinct values among matching rows only.
			Return Check.ParserLong(ReVar)
		End Function

		''' <summary>
		''' MachineOptions rows as DeviceDataRepository keeps them: an empty value is ignored, and
		''' with Encrypted set the name and the value are stored encrypted.
		''' </summary>
		Public Sub SaveOption(ByVal OptionName As String, ByVal Optionvalue As String, ByVal Encrypted As Boolean) Implements ISQLiteDataManagement.SaveOption
			' A value that Check.IsNullOrEmpty reports as empty returns at once, before any
			' encryption or query, and an existing row keeps its stored value.
			If Check.IsNullOrEmpty(Optionvalue) Then Return
			If Encrypted Then
				' A new Coder is made for each call. The name is encrypted too, so the stored
				' OptionName is the encrypted text, and lookups must encrypt the name the same
				' way.
				Dim coder As New Coder
				OptionName = coder.EncryptString(OptionName)
				Optionvalue = coder.EncryptString(Optionvalue)
			End If
			' GetArea is the OptionName column itself, so a match returns the stored name. The
			' check and the write that follows are separate calls, each with its own connection
			' and transaction.
			If IsData("MachineOptions", "OptionName", "OptionName", OptionName) Then
				' Sets OptionValue and Encrypted on rows whose OptionName equals the given name.
				' The name is bound as @OptionName, and Operation keeps its default "=".
				Update("MachineOptions", {"OptionValue", "Encrypted"}, {Optionvalue, Encrypted}, "OptionName", OptionName)
			Else
				' Three names and three values, so AddNew's length check passes.
				AddNew("MachineOptions", {"OptionName", "OptionValue", "Encrypted"}, {OptionName, Optionvalue, Encrypted})
			End If
		End Sub

		Public Sub SaveOption(ByVal opt As OptionModel) Implements ISQLiteDataManagement.SaveOption
			' opt must not be Nothing. Its three fields are passed on unchanged.
			SaveOption(opt.OptionName, opt.OptionValue, opt.Encrypted)
		End Sub

		Public Function GetOptionValue(ByVal OptionName As String, ByVal Encrypted As Boolean) As String Implements ISQLiteDataManagement.GetOptionValue
			' An empty name returns String.Empty before any Coder work or query.
			If Check.IsNullOrEmpty(OptionName) Then Return String.Empty
			Dim coder As New Coder
			' The name is encrypted only when Encrypted is True, so the lookup finds the row only
			' if EncryptString gives the same text as when SaveOption stored it. Plain and
			' encrypted entries of one name are separate rows.
			If Encrypted Then OptionName = coder.EncryptString(OptionName)
			' DefaultValue "" turns a missing row into "" instead of Nothing, so ToString does not
			' fail on a missing option.
			Dim value = GetData("MachineOptions", "OptionValue", "OptionName", OptionName, "").ToString
			' An empty result skips decryption, so a missing option returns "" whether or not
			' Encrypted is set.
			If Encrypted AndAlso Check.IsNullOrEmpty(value) = False Then value = coder.DecryptString(value)
			Return value
		End Function
	End Class
End Namespace
