' Implements ITemplateQuery over a base repository opened on AppState._mainDatabase at
' construction.
Imports LorbeTro.MainDatabase

Partial Friend Class ArchiveRepository
    Inherits MainDatabaseRepository
    Implements ITemplateQuery

    ''' <summary>
    ''' 初始化本地数据库访问实例
    ''' </summary>
    Sub New()
        MyBase.New(AppState._mainDatabase)
    End Sub

End Class
