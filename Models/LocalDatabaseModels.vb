Namespace LorbeTro.Models
    ''' <summary>
    ''' One row of SQLite's sqlite_master, as 003 reads it to find a table by name.
    ''' </summary>
    Public Class SqliteMasterModel
        Public Property Name As String
    End Class

    ''' <summary>
    ''' One of the proxy server's parameters (003 DefaultSettings.DefaultServerParameters).
    ''' </summary>
    Public Class ServerParameterModel
        Public Property ParamName As String
        Public Property ParamValue As String
    End Class

    ''' <summary>
    ''' One of the main database's parameters (003 DefaultSettings.DefaultDatabaseParameters).
    ''' </summary>
    Public Class DatabaseParameterModel
        Public Property ParamName As String
        Public Property ParamValue As String
    End Class
End Namespace
