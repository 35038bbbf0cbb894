' Declares the data-access contract for the main database: table and single-value queries,
' existence checks, inserts, updates, deletes, minimum/maximum/count aggregates and table-level
' operations, mostly addressed by table name as a string. The query, update, delete and count
' members are overloaded by condition shape: no condition, one column condition whose Operation
' defaults to "=", or separate arrays of column names, operators and values for several
' conditions. Any class implementing this interface must supply every overload listed, so adding a
' signature here obliges all implementers to add it too.
Namespace LorbeTro.MainDatabase
''' <summary>
''' In the array overloads the names, operators and values travel as separate arrays, so a caller
''' building several conditions must keep them aligned by index.
''' </summary>
Public Interface IDataManagement
    '資料表查詢區

    ''' <summary>
    ''' 根據專案提供的見面，取得所獲得的資料表(Select 1 From Table where 1=1 的形式)
    ''' </summary>
    ''' <param name="tableName">查詢表名</param>
    ''' <param name="SelectStr">輸入的連線資料庫字串條件</param>
    ''' <returns>回傳查到的資料庫表</returns>
    Function [GetTableByStr](ByVal tableName As String, ByVal SelectStr As String) As DataTable

    ''' <summary>
    ''' 取得字串式資料表
    ''' </summary>
    ''' <param name="tableName">資料庫表</param>
    ''' <param name="SelectStr">查詢字串</param>
    ''' <param name="ColCondName">查詢的欄位條件名稱，可以用@作為代替條件，如：(xxx,@) </param>
    ''' <param name="ColCondValue">查詢的值</param>
    ''' <param name="Operation">運算元之類，如果為=>當ColCondValue的值為是字串時，會要顯示為"'{0}'"的形式，如果大於以下小於及like的話，"="會被強制轉換成"like"</param>
    ''' <param name="Order">排序，如果是用其他欄位排序的話，會自動使用Ascending，請用Order By 欄位 Desc在欄位名後面加Desc將Order強制改成Desc</param>
    ''' <returns></returns>
    Function [GetTableByStr](ByVal tableName As String, ByVal SelectStr As String,
                           ByVal ColCondName As String, ByVal ColCondValue As Object,
                           Optional ByVal Operation As String = "=", Optional ByVal Order As String = "") As DataTable

    ''' <summary>
    ''' 取得字串式資料表
    ''' </summary>
    ''' <param name="tableName">資料庫表</param>
    ''' <param name="SelectStr">查詢字串</param>
    ''' <param name="ColCondName">查詢的欄位條件名稱</param>
    ''' <param name="Operation">運算元之類，如果為=>當ColCondValue的值為是字串時，會要顯示為"'{0}'"的形式，如果大於以下小於及like的話，"="會被強制轉換成"like"</param>
    ''' <param name="Order">排序，如果是用其他欄位排序的話，會自動使用Ascending，請用Order By 欄位 Desc在欄位名後面加Desc將Order強制改成Desc</param>
    ''' <param name="ColCondValue">查詢的值</param>
    ''' <returns></returns>
    Function [GetTableByStr](ByVal tableName As String, ByVal SelectStr As String,
        ByVal ColCondName() As String,
        ByVal Operation() As String,
        ByVal ColCondValue() As Object, Optional ByVal Order As String = "") As DataTable

    ''' <summary>
    ''' GetArea is the columns or expression to fetch, as in GetData; Order defaults to an empty
    ''' string.
    ''' </summary>
    Function [GetTable](ByVal tableName As String, ByVal GetArea As String, Optional ByVal Order As String = "") As DataTable

    ''' <summary>
    ''' Operation comes before Order, so a caller wanting only a sort must still pass Operation or
    ''' name Order explicitly.
    ''' </summary>
    Function [GetTable](ByVal tableName As String, ByVal GetArea As String,
        ByVal ColName As String, ByVal ColValue As Object, Optional ByVal Operation As String = "=",
    Optional ByVal Order As String = "") As DataTable

    ''' <summary>
    ''' Unlike the single-condition overload, Operation here is required and sits between names and
    ''' values, so arguments cannot simply be swapped between overloads.
    ''' </summary>
    Function [GetTable](ByVal tableName As String, ByVal GetArea As String,
                        ByVal ColName() As String, ByVal Operation() As String,
                        ByVal ColValue() As Object, Optional ByVal Order As String = "") As DataTable

    '資料查詢區

    Function [GetData](ByVal GetTable As String, ByVal GetArea As String, Optional ByVal DefaultValue As Object = Nothing) As Object
    ''' <summary>
    ''' 取得資料
    ''' </summary>
    ''' <param name="GetTable">資料庫表</param>
    ''' <param name="GetArea">取得的欄位或字串</param>
    ''' <param name="ColName">查詢的欄位條件名稱</param>
    ''' <param name="ColValue">查訓的資料</param>
    ''' <param name="DefaultValue">默認值，當資料庫內無資料時，會將默認值反送</param>
    ''' <param name="Operation">連結運算符號</param>
    ''' <returns></returns>
    Function [GetData](ByVal GetTable As String, ByVal GetArea As String,
                       ByVal ColName As String, ByVal ColValue As Object, Optional ByVal DefaultValue As Object = Nothing, Optional ByVal Operation As String = "=") As Object
    ''' <summary>
    ''' DefaultValue is last here but precedes Operation in the single-condition overload, so
    ''' positional calls differ between the two.
    ''' </summary>
    Function [GetData](ByVal GetTable As String, ByVal GetArea As String,
                       ByVal ColName() As String, ByVal Operation() As String, ByVal ColValue() As Object, Optional ByVal DefaultValue As Object = Nothing) As Object

    ''' <summary>
    ''' Returns only a Boolean, with no condition arguments.
    ''' </summary>
    Function [IsData](ByVal GetTable As String, ByVal GetArea As String) As Boolean
    ''' <summary>
    ''' Operation is optional and last, defaulting to "=".
    ''' </summary>
    Function [IsData](ByVal GetTable As String, ByVal GetArea As String,
                       ByVal ColName As String, ByVal ColValue As Object, Optional ByVal Operation As String = "=") As Boolean
    ''' <summary>
    ''' The first parameter is named TableName here but GetTable in the other overloads, which
    ''' matters for calls using named arguments.
    ''' </summary>
    Function [IsData](ByVal TableName As String, ByVal GetArea As String,
                      ByVal ColName() As String, Operation() As String, ByVal ColValue() As Object) As Boolean

    '資料表修改區

    Function [AddNew](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object) As Integer

    ''' <summary>
    ''' Unlike the overloads below, this takes no condition arguments at all.
    ''' </summary>
    Function [Update](ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object) As Integer
    ''' <summary>
    ''' Several columns are set at once from paired name and value arrays.
    ''' </summary>
    Function [Update](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object) As Integer
    ''' <summary>
    ''' One condition; Operation is optional and defaults to "=".
    ''' </summary>
    Function [Update](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object,
                     ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer
    ''' <summary>
    ''' A single column is set, filtered by array conditions in the order names, operators, values.
    ''' </summary>
    Function [Update](ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object,
                     ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Integer
    ''' <summary>
    ''' Both the assignments and the conditions are given as arrays.
    ''' </summary>
    Function [Update](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object,
                      ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Integer
    ''' <summary>
    ''' One column and one condition, Operation optional as in the other single-condition overloads.
    ''' </summary>
    Function [Update](ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object,
                     ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer

    ''' <summary>
    ''' Takes no condition parameters.
    ''' </summary>
    Function [Delete](ByVal TableName As String) As Integer
    ''' <summary>
    ''' Operation defaults to "=" when omitted.
    ''' </summary>
    Function [Delete](ByVal TableName As String, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer
    ''' <summary>
    ''' Conditions follow the names, operators, values array order.
    ''' </summary>
    Function [Delete](ByVal TableName As String, ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Integer

    '資料統計區

    Function [DMin](ByVal CountTable As String, ByVal FindArea As String) As Long
    ''' <summary>
    ''' Returns Long like DMin, with no condition.
    ''' </summary>
    Function [DMax](ByVal CountTable As String, ByVal FindArea As String) As Long
    ''' <summary>
    ''' Adds one optional-operator condition to DMax.
    ''' </summary>
    Function [DMax](ByVal CountTable As String, ByVal FindArea As String,
                    ByVal ColCondName As String, ByVal ColCondValue As Object,
                    Optional ByVal Operation As String = "=") As Long
    ''' <summary>
    ''' ConditionStr defaults to Nothing and takes a condition as a raw string rather than
    ''' name/value pairs.
    ''' </summary>
    Function [DCount](ByVal CountTable As String, ByVal CountArea As String, Optional ByVal ConditionStr As String = Nothing) As Long
    ''' <summary>
    ''' Single-condition form of DCount, Operation defaulting to "=".
    ''' </summary>
    Function [DCount](ByVal CountTable As String, ByVal CountArea As String,
                      ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Long
    ''' <summary>
    ''' Array-condition form of DCount.
    ''' </summary>
    Function [DCount](ByVal CountTable As String, ByVal CountArea As String,
                      ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Long
    ''' <summary>
    ''' A separate counting member from DCount, also returning Long.
    ''' </summary>
    Function [DCountDis](ByVal CountTable As String, ByVal CountArea As String) As Long
    ''' <summary>
    ''' Same single-condition shape as DCount.
    ''' </summary>
    Function [DCountDis](ByVal CountTable As String, ByVal CountArea As String,
                      ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Long
    ''' <summary>
    ''' Takes no arguments and returns Boolean.
    ''' </summary>
    Function [IsDataConnection]() As Boolean


    '資料庫相關

    Function GetEmptyTable(ByVal TableName As String) As DataTable
    ''' <summary>
    ''' A Sub, so no count or status is returned to the caller.
    ''' </summary>
    Sub BulkInsertDataTable(ByVal tableName As String, ByVal table As DataTable)
    ''' <summary>
    ''' Takes a raw command string and returns an Integer.
    ''' </summary>
    Function [DataExecute](ByVal ExecStr As String) As Integer
    ''' <summary>
    ''' Returns Boolean for the named table.
    ''' </summary>
    Function IsTable(ByVal tableName As String) As Boolean
    ''' <summary>
    ''' Returns Boolean rather than throwing by signature.
    ''' </summary>
    Function DropTable(ByVal tableName As String) As Boolean
    ''' <summary>
    ''' Returns a DataTable rather than a flag.
    ''' </summary>
    Function CreateTable(ByVal TableName As String) As DataTable

    ''' <summary>
    ''' Takes no arguments and returns nothing.
    ''' </summary>
    Sub ModifyTable()

End Interface
End Namespace
