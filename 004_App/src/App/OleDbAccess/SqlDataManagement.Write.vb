Imports LorbeTro.MainDatabase
Imports LorbeTro.Utils
Imports System.Data.SqlClient

Namespace App.OleDbAccess
    Partial Friend Class SqlDataManagement

#Region "Thêm, sửa"
        ''' <summary>
        ''' Same rules as OleDbDataManager's: the length check runs before the connection opens,
        ''' and the result is the count of rows affected.
        ''' </summary>
        Public Function AddNew(TableName As String, ColName As String(), ColValue As Object()) As Integer Implements IDataManagement.AddNew
            If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")
            Return ExecuteWrite(SqlBuilder.GenInsertCmm(TableName, ColName), Sub(cmd) SqlBuilder.GenAddParams(cmd, ColValue))
        End Function
        Public Function Update(TableName As String, ColName As String, ColValue As Object) As Integer Implements IDataManagement.Update
            Return ExecuteWrite(SqlBuilder.GenUpdateCmm(TableName, New String() {ColName}), Sub(cmd) SqlBuilder.GenAddParams(cmd, New Object() {ColValue}))
        End Function
        Public Function Update(TableName As String, ColName As String(), ColValue As Object()) As Integer Implements IDataManagement.Update
            If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")
            Return ExecuteWrite(SqlBuilder.GenUpdateCmm(TableName, ColName), Sub(cmd) SqlBuilder.GenAddParams(cmd, ColValue))
        End Function
        ''' <summary>
        ''' The single condition is bound as @ColCondName after the SET values.
        ''' </summary>
        Public Function Update(TableName As String, ColName As String(), ColValue As Object(), ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Update
            If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")
            Return ExecuteWrite(SqlBuilder.GenUpdateCmm(TableName, ColName, ColCondName, Operation),
                                Sub(cmd)
                                    SqlBuilder.GenAddParams(cmd, ColValue)
                                    cmd.Parameters.AddWithValue("@" & ColCondName, ColCondValue)
                                End Sub)
        End Function
        Public Function Update(TableName As String, ColName As String, ColValue As Object, ColCondName As String(), Operation As String(), ColCondValue As Object()) As Integer Implements IDataManagement.Update
            Return Update(TableName, New String() {ColName}, New Object() {ColValue}, ColCondName, Operation, ColCondValue)
        End Function
        Public Function Update(TableName As String, ColName As String(), ColValue As Object(), ColCondName As String(), Operation As String(), ColCondValue As Object()) As Integer Implements IDataManagement.Update
            If ColName.Length <> ColValue.Length Then Throw New Exception("Length not match!")
            Return ExecuteWrite(SqlBuilder.GenUpdateCmm(TableName, ColName, ColCondName, Operation),
                                Sub(cmd)
                                    SqlBuilder.GenAddParams(cmd, ColValue)
                                    SqlBuilder.GenAddCondParams(cmd, ColCondValue)
                                End Sub)
        End Function
        Public Function Update(TableName As String, ColName As String, ColValue As Object, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Update
            Return Update(TableName, New String() {ColName}, New Object() {ColValue}, ColCondName, ColCondValue, Operation)
        End Function

        ''' <summary>
        ''' Runs one insert or update in its own transaction, as Delete does, with the parameters
        ''' that AddParams binds; a failure is rolled back and thrown with the statement text.
        ''' </summary>
        Private Function ExecuteWrite(SelectStr As String, AddParams As Action(Of SqlCommand)) As Integer
            Using Connection As New SqlConnection(_connectionStr)
                Try
                    Connection.Open()
                    Using Transact As SqlTransaction = Connection.BeginTransaction()
                        Try
                            Dim SQLcomd As New SqlCommand With {.Connection = Connection, .CommandText = SelectStr, .Transaction = Transact}
                            AddParams(SQLcomd)
                            Dim Returns As Integer = SQLcomd.ExecuteNonQuery()
                            Transact.Commit()
                            Return Returns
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

        ''' <summary>
        ''' The names of the database's user tables, in lower case, for IsTable.
        ''' </summary>
        Private Function GetTableNames() As ArrayList
            Dim TableArr As New ArrayList
            For Each row As DataRow In GetTableByStr("Tables", "Select TABLE_NAME From INFORMATION_SCHEMA.TABLES Where TABLE_TYPE = 'BASE TABLE'").Rows
                TableArr.Add(row("TABLE_NAME").ToString().ToLower())
            Next
            Return TableArr
        End Function

    End Class
End Namespace
