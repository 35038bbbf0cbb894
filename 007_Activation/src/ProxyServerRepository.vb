Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models

''' <summary>
''' The proxy's own store (server and main database parameters) in the data folder, as the manager
''' reads it.
''' </summary>
Friend Class ProxyServerRepository
    Inherits ProxyDataRepository

    Public Sub New()
        MyBase.New(AppState.DataDirectory)
    End Sub

    Public Function bbq() As List(Of ServerParameterModel)
        Return GetServerParameters()
    End Function
End Class

''' <summary>
''' What the manager's forms share: avz, the proxy's server parameters.
''' </summary>
Friend Class AppSettings
    Friend Shared avz As List(Of ServerParameterModel)
End Class
