Imports System.Data.SQLite
Imports System.IO
Imports LorbeTro.Models
Imports LorbeTro.Utils
Imports App.Defaults

Namespace LorbeTro.LocalDatabase
    ''' <summary>
    ''' The proxy's own store, the file LorbeTroProxy.db in the data folder: the server parameters
    ''' and the main database's parameters, one row a name, seeded with DefaultSettings' values (a
    ''' default that the file lacks is added). The proxy reads it; the manager edits the same file.
    ''' </summary>
    Public Class ProxyDataRepository
        Inherits SQLiteDataManagement

        Public Sub New(dataDirectory As String)
            MyBase.New($"Data Source={CreateStore(dataDirectory)}")
            For Each p In DefaultSettings.DefaultServerParameters
                If Not IsData("ServerParameters", "ParamName", "ParamName", p.ParamName) Then AddNew("ServerParameters", {"ParamName", "ParamValue"}, {p.ParamName, p.ParamValue})
            Next
            For Each p In DefaultSettings.DefaultDatabaseParameters
                If Not IsData("DatabaseParameters", "ParamName", "ParamName", p.ParamName) Then AddNew("DatabaseParameters", {"ParamName", "ParamValue"}, {p.ParamName, p.ParamValue})
            Next
        End Sub

        Private Shared Function CreateStore(dataDirectory As String) As String
            Directory.CreateDirectory(dataDirectory)
            Dim file = Path.Combine(dataDirectory, "LorbeTroProxy.db")
            Using connection As New SQLiteConnection($"Data Source={file}")
                connection.Open()
                Dim command = connection.CreateCommand()
                command.CommandText = "CREATE TABLE IF NOT EXISTS ""ServerParameters"" (""ID"" INTEGER PRIMARY KEY AUTOINCREMENT, ""ParamName"" nvarchar(100) NOT NULL, ""ParamValue"" nvarchar(300));" &
                    "CREATE TABLE IF NOT EXISTS ""DatabaseParameters"" (""ID"" INTEGER PRIMARY KEY AUTOINCREMENT, ""ParamName"" nvarchar(100) NOT NULL, ""ParamValue"" nvarchar(300));"
                command.ExecuteNonQuery()
            End Using
            Return file
        End Function

        Public Function GetServerParameters() As List(Of ServerParameterModel)
            Return Tranfer.ConvertDataTable(Of ServerParameterModel)(GetTable("ServerParameters", "*", "ID"))
        End Function

        Public Sub SetServerParameter(key As String, value As String)
            If IsData("ServerParameters", "ParamName", "ParamName", key) Then
                Update("ServerParameters", "ParamValue", value, "ParamName", key)
            Else
                AddNew("ServerParameters", {"ParamName", "ParamValue"}, {key, value})
            End If
        End Sub

        ''' <summary>
        ''' The main database as the database parameters describe it: DataType "0" Access (the file
        ''' AccessDatabasePath), "1" SQL Server, signed in with Windows (ConnSQLType "0", the local
        ''' server) or with SQLUserID and SQLPassword (ConnSQLType "1").
        ''' </summary>
        Public Function ResolveMainDatabase() As MainDatabaseModel
            Dim p = Tranfer.ConvertDataTable(Of DatabaseParameterModel)(GetTable("DatabaseParameters", "*")).ToDictionary(Function(x) x.ParamName, Function(x) x.ParamValue)
            Return New MainDatabaseModel With {
                .DataType = CType(Check.ParserInt(p("DataType")), DataTypeEnum),
                .ConnAccStr = $"Provider=Microsoft.ACE.OLEDB.12.0;Data Source={p("AccessDatabasePath")}",
                .ConnSQLStr = If(p("ConnSQLType") = "0",
                    $"Data Source={p("SQLLocalServer")};Initial Catalog={p("SQLLocalDataName")};Integrated Security=True",
                    $"Data Source={p("SQLServer")};Initial Catalog={p("SQLDataName")};User ID={p("SQLUserID")};Password={p("SQLPassword")}")}
        End Function

    End Class
End Namespace
