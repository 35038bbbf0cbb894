Namespace LorbeTro.Models
    ''' <summary>
    ''' The main database's kind; the database parameter "DataType" holds its number ("0" is
    ''' MSAccessMD).
    ''' </summary>
    Public Enum DataTypeEnum
        MSAccessMD = 0
        Sqlserver = 1
    End Enum

    ''' <summary>
    ''' What 004 MainDatabaseRepository needs to reach the main database: its kind and the
    ''' connection string for each kind.
    ''' </summary>
    Public Class MainDatabaseModel
        Public Property DataType As DataTypeEnum
        Public Property ConnAccStr As String
        Public Property ConnSQLStr As String
    End Class
End Namespace
