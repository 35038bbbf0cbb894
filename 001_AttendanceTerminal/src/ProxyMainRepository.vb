' Opens the proxy store at AppState._proxyStorePath, sets AppState._mainDatabase from
' ResolveMainDatabase, then builds a MainDatabaseRepository on it. Repositories built afterwards
' read that field.
Imports LorbeTro.LocalDatabase
Imports LorbeTro.MainDatabase

Partial Friend Class ProxyMainRepository
    Inherits ProxyDataRepository
    Implements ICommandSource

    Public Sub New()
        MyBase.New(AppState._proxyStorePath)
        AppState._mainDatabase = ResolveMainDatabase()

        _mainRepository = New MainDatabaseRepository(AppState._mainDatabase)
    End Sub

    Private ReadOnly _mainRepository As MainDatabaseRepository
End Class
