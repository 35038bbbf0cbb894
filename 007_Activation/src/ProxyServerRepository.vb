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

    Public Function LoadServerParameters() As List(Of ServerParameterModel)
        Return GetServerParameters()
    End Function
End Class

''' <summary>
''' What the manager's forms share: ServerParameters, the proxy's server parameters.
''' </summary>
Friend Class AppSettings
    Friend Shared ServerParameters As List(Of ServerParameterModel)
End Class
