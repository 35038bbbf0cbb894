' Routes the program's data operations through one backend object picked at construction. The
' configuration model's DataType chooses either an OleDb manager or a SQL manager. Each interface
' member then forwards its arguments to that object and returns its result unchanged. Callers
' depend only on IDataManagement, so the same calls work against either store. The constructor
' must run before any member is used, and the backend cannot be swapped afterwards.
Imports System.Data
Imports LorbeTro.Models
Imports LorbeTro.Utils
Imports App.OleDbAccess

Namespace LorbeTro.MainDatabase

    ''' <summary>
    ''' Implements IDataManagement purely by delegation. It adds no validation, caching,
    ''' transactions or error handling of its own, so any exception thrown by the backend reaches
    ''' the caller as is.
    ''' </summary>
    Public Class MainDatabaseRepository
        Implements IDataManagement

        ''' <summary>
        ''' Holds the backend chosen in the constructor. Being ReadOnly, it is set once and shared
        ''' by every call on this instance, so one repository always works against one store.
        ''' </summary>
        Private ReadOnly _wisedata As IDataManagement

        ''' <summary>
        ''' WseData must not be Nothing, since its DataType is read at once and a null reference
        ''' would throw. Only the connection string that matches the chosen branch is read; the
        ''' other may be empty or unset.
        ''' </summary>
        Sub New(WseData As MainDatabaseModel)
            ' Example: with DataType = Sqlserver this test fails and the next builds
            ' SqlDataManagement from ConnSQLStr. MSAccessMD, or any other value, ends with an
            ' OleDbDataManager built from ConnAccStr.
            If WseData.DataType = DataTypeEnum.MSAccessMD Then
                _wisedata = New OleDbDataManager(WseData.ConnAccStr)
            ElseIf WseData.DataType = DataTypeEnum.Sqlserver Then
                _wisedata = New SqlDataManagement(WseData.ConnSQLStr)
            Else 'Access
                ' Any enum value not named above is treated as Access. A value without its own
                ' branch therefore uses ConnAccStr instead of raising an error.
                _wisedata = New OleDbDataManager(WseData.ConnAccStr)
            End If
        End Sub


        ''' <summary>
        ''' The GetTableByStr overloads pass SelectStr through to the backend untouched; this class
        ''' neither inspects nor builds query text.
        ''' </summary>
        Function GetTableByStr(tableName As String, SelectStr As String) As DataTable Implements IDataManagement.GetTableByStr
            Return _wisedata.GetTableByStr(tableName, SelectStr)
        End Function

        ''' <summary>
        ''' The optional defaults written here ("=" and "") apply only when the caller's variable is
        ''' typed as MainDatabaseRepository. A call through IDataManagement uses the defaults
        ''' declared on the interface, because Visual Basic fills in optional values at the call
        ''' site.
        ''' </summary>
        Function GetTableByStr(tableName As String, SelectStr As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=", Optional Order As String = "") As DataTable Implements IDataManagement.GetTableByStr
            Return _wisedata.GetTableByStr(tableName, SelectStr, ColCondName, ColCondValue, Operation, Order)
        End Function

        ''' <summary>
        ''' In the array overloads, the names, operations and values are parallel arrays matched by
        ''' position. Their lengths are not compared here, so any mismatch is left to the backend.
        ''' </summary>
        Function GetTableByStr(tableName As String, SelectStr As String, ColCondName() As String, Operation() As String, ColCondValue() As Object, Optional Order As String = "") As DataTable Implements IDataManagement.GetTableByStr
            Return _wisedata.GetTableByStr(tableName, SelectStr, ColCondName, Operation, ColCondValue, Order)
        End Function

        Function GetTable(tableName As String, GetArea As String, Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Return _wisedata.GetTable(tableName, GetArea, Order)
        End Function

        ''' <summary>
        ''' Argument order differs between overloads: single-condition forms take a name, a value,
        ''' then Operation, while array forms take names, operations, then values. Keep that order
        ''' when adding overloads or calling positionally.
        ''' </summary>
        Function GetTable(tableName As String, GetArea As String, ColName As String, ColValue As Object, Optional Operation As String = "=", Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Return _wisedata.GetTable(tableName, GetArea, ColName, ColValue, Operation, Order)
        End Function

        Function GetTable(tableName As String, GetArea As String, ColName() As String, Operation() As String, ColValue() As Object, Optional Order As String = "") As DataTable Implements IDataManagement.GetTable
            Return _wisedata.GetTable(tableName, GetArea, ColName, Operation, ColValue, Order)
        End Function

        ''' <summary>
        ''' DefaultValue is handed on to the backend, which decides when it is returned in place of
        ''' a found value.
        ''' </summary>
        Function GetData(GetTable As String, GetArea As String, Optional DefaultValue As Object = Nothing) As Object Implements IDataManagement.GetData
            Return _wisedata.GetData(GetTable, GetArea, DefaultValue)
        End Function

        ''' <summary>
        ''' Here DefaultValue comes before Operation, the reverse of the IsData and Delete
        ''' single-condition forms, so positional calls must follow this order.
        ''' </summary>
        Function GetData(GetTable As String, GetArea As String, ColName As String, ColValue As Object, Optional DefaultValue As Object = Nothing, Optional Operation As String = "=") As Object Implements IDataManagement.GetData
            Return _wisedata.GetData(GetTable, GetArea, ColName, ColValue, DefaultValue, Operation)
        End Function

        Function GetData(GetTable As String, GetArea As String, ColName() As String, Operation() As String, ColValue() As Object, Optional DefaultValue As Object = Nothing) As Object Implements IDataManagement.GetData
            Return _wisedata.GetData(GetTable, GetArea, ColName, Operation, ColValue, DefaultValue)
        End Function

        ''' <summary>
        ''' The IsData overloads return the backend's Boolean as is; nothing is cached, so each call
        ''' goes to the backend.
        ''' </summary>
        Function IsData(GetTable As String, GetArea As String) As Boolean Implements IDataManagement.IsData
            Return _wisedata.IsData(GetTable, GetArea)
        End Function

        Function IsData(GetTable As String, GetArea As String, ColName As String, ColValue As Object, Optional Operation As String = "=") As Boolean Implements IDataManagement.IsData
            Return _wisedata.IsData(GetTable, GetArea, ColName, ColValue, Operation)
        End Function

        Function IsData(TableName As String, GetArea As String, ColName() As String, Operation() As String, ColValue() As Object) As Boolean Implements IDataManagement.IsData
            Return _wisedata.IsData(TableName, GetArea, ColName, Operation, ColValue)
        End Function

        ''' <summary>
        ''' AddNew and every Update and Delete overload return the backend's Integer result without
        ''' interpretation. ColName and ColValue are parallel arrays matched by index.
        ''' </summary>
        Function AddNew(TableName As String, ColName() As String, ColValue() As Object) As Integer Implements IDataManagement.AddNew
            Return _wisedata.AddNew(TableName, ColName, ColValue)
        End Function

        ''' <summary>
        ''' Update overloads without a condition argument forward no filter at all, so which rows
        ''' change is decided by the backend, not here.
        ''' </summary>
        Function Update(TableName As String, ColName As String, ColValue As Object) As Integer Implements IDataManagement.Update
            Return _wisedata.Update(TableName, ColName, ColValue)
        End Function

        Function Update(TableName As String, ColName() As String, ColValue() As Object) As Integer Implements IDataManagement.Update
            Return _wisedata.Update(TableName, ColName, ColValue)
        End Function

        ''' <summary>
        ''' Several columns set under one condition; ColName and ColValue pair up by index, and
        ''' Operation defaults to "=" only when called through this type.
        ''' </summary>
        Function Update(TableName As String, ColName() As String, ColValue() As Object, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Update
            Return _wisedata.Update(TableName, ColName, ColValue, ColCondName, ColCondValue, Operation)
        End Function

        ''' <summary>
        ''' Mixed form: one column is set under several conditions, with ColCondName, Operation and
        ''' ColCondValue lined up by index.
        ''' </summary>
        Function Update(TableName As String, ColName As String, ColValue As Object, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Integer Implements IDataManagement.Update
            Return _wisedata.Update(TableName, ColName, ColValue, ColCondName, Operation, ColCondValue)
        End Function

        Function Update(TableName As String, ColName() As String, ColValue() As Object, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Integer Implements IDataManagement.Update
            Return _wisedata.Update(TableName, ColName, ColValue, ColCondName, Operation, ColCondValue)
        End Function

        Function Update(TableName As String, ColName As String, ColValue As Object, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Update
            Return _wisedata.Update(TableName, ColName, ColValue, ColCondName, ColCondValue, Operation)
        End Function

        ''' <summary>
        ''' Forwarded with no condition, so the scope of the delete rests wholly on the backend.
        ''' </summary>
        Function Delete(TableName As String) As Integer Implements IDataManagement.Delete
            Return _wisedata.Delete(TableName)
        End Function

        Function Delete(TableName As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Integer Implements IDataManagement.Delete
            Return _wisedata.Delete(TableName, ColCondName, ColCondValue, Operation)
        End Function

        Function Delete(TableName As String, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Integer Implements IDataManagement.Delete
            Return _wisedata.Delete(TableName, ColCondName, Operation, ColCondValue)
        End Function

        ''' <summary>
        ''' DMin, DMax, DCount and DCountDis all return Long straight from the backend; any
        ''' conversion of the underlying aggregate happens there.
        ''' </summary>
        Function DMin(CountTable As String, FindArea As String) As Long Implements IDataManagement.DMin
            Return _wisedata.DMin(CountTable, FindArea)
        End Function

        Function DMax(CountTable As String, FindArea As String) As Long Implements IDataManagement.DMax
            Return _wisedata.DMax(CountTable, FindArea)
        End Function

        Function DMax(CountTable As String, FindArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Long Implements IDataManagement.DMax
            Return _wisedata.DMax(CountTable, FindArea, ColCondName, ColCondValue, Operation)
        End Function

        ''' <summary>
        ''' ConditionStr defaults to Nothing rather than an empty string and is passed on unchanged.
        ''' </summary>
        Function DCount(CountTable As String, CountArea As String, Optional ConditionStr As String = Nothing) As Long Implements IDataManagement.DCount
            Return _wisedata.DCount(CountTable, CountArea, ConditionStr)
        End Function

        Function DCount(CountTable As String, CountArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Long Implements IDataManagement.DCount
            Return _wisedata.DCount(CountTable, CountArea, ColCondName, ColCondValue, Operation)
        End Function

        Function DCount(CountTable As String, CountArea As String, ColCondName() As String, Operation() As String, ColCondValue() As Object) As Long Implements IDataManagement.DCount
            Return _wisedata.DCount(CountTable, CountArea, ColCondName, Operation, ColCondValue)
        End Function

        ''' <summary>
        ''' Only the unconditioned and single-condition forms exist for DCountDis; there is no
        ''' array-condition overload to forward.
        ''' </summary>
        Function DCountDis(CountTable As String, CountArea As String) As Long Implements IDataManagement.DCountDis
            Return _wisedata.DCountDis(CountTable, CountArea)
        End Function

        Function DCountDis(CountTable As String, CountArea As String, ColCondName As String, ColCondValue As Object, Optional Operation As String = "=") As Long Implements IDataManagement.DCountDis
            Return _wisedata.DCountDis(CountTable, CountArea, ColCondName, ColCondValue, Operation)
        End Function

        ''' <summary>
        ''' Returns the backend's answer as is; the repository keeps no connection state of its own.
        ''' </summary>
        Function IsDataConnection() As Boolean Implements IDataManagement.IsDataConnection
            Return _wisedata.IsDataConnection()
        End Function

        Function GetEmptyTable(TableName As String) As DataTable Implements IDataManagement.GetEmptyTable
            Return _wisedata.GetEmptyTable(TableName)
        End Function

        ''' <summary>
        ''' ExecStr reaches the backend verbatim, so its text must suit whichever store the
        ''' constructor chose, since the two branches point at different kinds of database.
        ''' </summary>
        Function DataExecute(ExecStr As String) As Integer Implements IDataManagement.DataExecute
            Return _wisedata.DataExecute(ExecStr)
        End Function

        ''' <summary>
        ''' IsTable and DropTable return the backend's Boolean unchanged; no existence check is done
        ''' here before dropping.
        ''' </summary>
        Function IsTable(tableName As String) As Boolean Implements IDataManagement.IsTable
            Return _wisedata.IsTable(tableName)
        End Function

        Function DropTable(tableName As String) As Boolean Implements IDataManagement.DropTable
            Return _wisedata.DropTable(tableName)
        End Function

        ''' <summary>
        ''' A Sub, so no count or status comes back; failures can surface only as exceptions from
        ''' the backend.
        ''' </summary>
        Public Sub BulkInsertDataTable(tableName As String, table As DataTable) Implements IDataManagement.BulkInsertDataTable
            _wisedata.BulkInsertDataTable(tableName, table)
        End Sub

        ''' <summary>
        ''' Returns whatever DataTable the backend builds for TableName, with nothing added or
        ''' checked here.
        ''' </summary>
        Public Function CreateTable(TableName As String) As DataTable Implements IDataManagement.CreateTable
            Return _wisedata.CreateTable(TableName)
        End Function

        ''' <summary>
        ''' Takes no arguments, so what it changes is fixed inside the backend.
        ''' </summary>
        Public Sub ModifyTable() Implements IDataManagement.ModifyTable
            _wisedata.ModifyTable()
        End Sub

    End Class
End Namespace
