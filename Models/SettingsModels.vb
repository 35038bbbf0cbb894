Namespace LorbeTro.Models
    ''' <summary>
    ''' The main database's kind, stored as the DataType parameter ("0" Access, "1" SQL Server).
    ''' </summary>
    Public Enum DatabaseTypes
        Access = 0
        SQLServer = 1
    End Enum

    ''' <summary>
    ''' How SQL Server signs in, stored as the ConnSQLType parameter.
    ''' </summary>
    Public Enum ConnSQLTypes
        Window = 0
        SQL = 1
    End Enum
End Namespace
