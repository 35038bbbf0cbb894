Imports LorbeTro.Models

Namespace LorbeTro.LocalDatabase
''' <summary>
''' The reads and writes on one terminal's SQLite file: the members of 004's IDataManagement that
''' a local file needs, with the same signatures, plus the terminal's options (MachineOptions).
''' </summary>
Public Interface ISQLiteDataManagement
    Function [GetTableByStr](ByVal tableName As String, ByVal SelectStr As String) As DataTable
    Function [GetTableByStr](ByVal tableName As String, ByVal SelectStr As String,
                           ByVal ColCondName As String, ByVal ColCondValue As Object,
                           Optional ByVal Operation As String = "=", Optional ByVal Order As String = "") As DataTable
    Function [GetTableByStr](ByVal tableName As String, ByVal SelectStr As String,
        ByVal ColCondName() As String,
        ByVal Operation() As String,
        ByVal ColCondValue() As Object, Optional ByVal Order As String = "") As DataTable

    Function [GetTable](ByVal tableName As String, ByVal GetArea As String, Optional ByVal Order As String = "") As DataTable
    Function [GetTable](ByVal tableName As String, ByVal GetArea As String,
        ByVal ColName As String, ByVal ColValue As Object, Optional ByVal Operation As String = "=",
    Optional ByVal Order As String = "") As DataTable
    Function [GetTable](ByVal tableName As String, ByVal GetArea As String,
                        ByVal ColName() As String, ByVal Operation() As String,
                        ByVal ColValue() As Object, Optional ByVal Order As String = "") As DataTable

    Function [GetData](ByVal GetTable As String, ByVal GetArea As String, Optional ByVal DefaultValue As Object = Nothing) As Object
    Function [GetData](ByVal GetTable As String, ByVal GetArea As String,
                       ByVal ColName As String, ByVal ColValue As Object, Optional ByVal DefaultValue As Object = Nothing, Optional ByVal Operation As String = "=") As Object
    Function [GetData](ByVal GetTable As String, ByVal GetArea As String,
                       ByVal ColName() As String, ByVal Operation() As String, ByVal ColValue() As Object, Optional ByVal DefaultValue As Object = Nothing) As Object

    Function [IsData](ByVal GetTable As String, ByVal GetArea As String) As Boolean
    Function [IsData](ByVal GetTable As String, ByVal GetArea As String,
                       ByVal ColName As String, ByVal ColValue As Object, Optional ByVal Operation As String = "=") As Boolean
    Function [IsData](ByVal TableName As String, ByVal GetArea As String,
                      ByVal ColName() As String, Operation() As String, ByVal ColValue() As Object) As Boolean

    Function [AddNew](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object) As Integer

    Function [Update](ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object) As Integer
    Function [Update](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object) As Integer
    Function [Update](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object,
                     ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer
    Function [Update](ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object,
                     ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Integer
    Function [Update](ByVal TableName As String, ByVal ColName() As String, ByVal ColValue() As Object,
                      ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Integer
    Function [Update](ByVal TableName As String, ByVal ColName As String, ByVal ColValue As Object,
                     ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer

    Function [Delete](ByVal TableName As String) As Integer
    Function [Delete](ByVal TableName As String, ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Integer
    Function [Delete](ByVal TableName As String, ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Integer

    Function [DMin](ByVal CountTable As String, ByVal FindArea As String) As Long
    Function [DMax](ByVal CountTable As String, ByVal FindArea As String) As Long
    Function [DMax](ByVal CountTable As String, ByVal FindArea As String,
                    ByVal ColCondName As String, ByVal ColCondValue As Object,
                    Optional ByVal Operation As String = "=") As Long
    Function [DCount](ByVal CountTable As String, ByVal CountArea As String, Optional ByVal ConditionStr As String = Nothing) As Long
    Function [DCount](ByVal CountTable As String, ByVal CountArea As String,
                      ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Long
    Function [DCount](ByVal CountTable As String, ByVal CountArea As String,
                      ByVal ColCondName() As String, ByVal Operation() As String, ByVal ColCondValue() As Object) As Long
    Function [DCountDis](ByVal CountTable As String, ByVal CountArea As String) As Long
    Function [DCountDis](ByVal CountTable As String, ByVal CountArea As String,
                      ByVal ColCondName As String, ByVal ColCondValue As Object, Optional ByVal Operation As String = "=") As Long

    ''' <summary>
    ''' Stores an option in MachineOptions, name and value encrypted when Encrypted is set.
    ''' </summary>
    Sub SaveOption(ByVal OptionName As String, ByVal Optionvalue As String, ByVal Encrypted As Boolean)
    Sub SaveOption(ByVal opt As OptionModel)
    ''' <summary>
    ''' Reads an option back; Encrypted must be the flag it was saved with.
    ''' </summary>
    Function GetOptionValue(ByVal OptionName As String, ByVal Encrypted As Boolean) As String
End Interface
End Namespace
