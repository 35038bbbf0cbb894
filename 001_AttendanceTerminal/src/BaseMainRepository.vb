' Plain repository on AppState._mainDatabase, read when each instance is built.
Imports LorbeTro.MainDatabase

Friend Class BaseMainRepository
    Inherits MainDatabaseRepository

    Public Sub New()
        MyBase.New(AppState._mainDatabase)
    End Sub

End Class
