Imports System.Data.OleDb
Imports LorbeTro.MainDatabase
Imports LorbeTro.Utils

Namespace App.OleDbAccess
    Partial Friend Class OleDbDataManager

        ''' <summary>
        ''' Access has no bulk copy: every row of table is inserted with all of its columns, in
        ''' column order and with the key values it carries (as SqlBulkCopy's KeepIdentity does), in
        ''' one transaction, so a failing row leaves the table as it was.
        ''' </summary>
        Public Sub BulkInsertDataTable(tableName As String, table As DataTable) Implements IDataManagement.BulkInsertDataTable
            Dim cmm As String = SqlBuilder.GenInsertCmm(tableName, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
            Using DataConnection As New OleDbConnection(ConnStr)
                Try
                    DataConnection.Open()
                    Using DataTran As OleDbTransaction = DataConnection.BeginTransaction()
                        Try
                            For Each row As DataRow In table.Rows
                                Dim DataComm As New OleDbCommand With {.Connection = DataConnection, .CommandText = cmm, .Transaction = DataTran}
                                SqlBuilder.GenAddParams(DataComm, row.ItemArray)
                                DataComm.ExecuteNonQuery()
                            Next
                            DataTran.Commit()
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
        End Sub

        ''' <summary>
        ''' True once the table is dropped; a failed drop throws, as in SqlDataManagement.
        ''' </summary>
        Public Function DropTable(tableName As String) As Boolean Implements IDataManagement.DropTable
            DataExecute("DROP TABLE " & tableName)
            Return True
        End Function

        ''' <summary>
        ''' The names of the file's user tables, in lower case, for IsTable.
        ''' </summary>
        Private Function GetAllTableName() As ArrayList
            Dim TableArr As New ArrayList
            Using DataConnection As New OleDbConnection(ConnStr)
                Try
                    DataConnection.Open()
                    Dim schema = DataConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                    For Each row As DataRow In schema.Rows
                        TableArr.Add(row("TABLE_NAME").ToString().ToLower())
                    Next
                Catch ex As Exception
                    Throw ex
                Finally
                    DataConnection.Close()
                End Try
            End Using
            Return TableArr
        End Function

    End Class
End Namespace
