Imports System.Threading
Imports LorbeTro.Models

Partial Friend Class SyncWorker

    Private _enabled As Boolean
    Private _users As List(Of UserModel)
    Private _templates As List(Of TemplateModel)
    Private _faceTemplates As List(Of TemplateModel)
    Private _bioTemplates As List(Of BioTemplateModel)
    Private _bioPhotos As List(Of BioPhotoModel)
    Private _syncData As SyncDataRepository

    Public Sub New()
        ' The flag is set from a runtime value compared with zero.
        _enabled = EmbeddedPayload.mg(35452) <> 0
        ' The thread is created but not started, so the owner must call Start. It is a
        ' foreground thread by default and keeps the process alive until SyncLoop returns.
        NewThread = New Thread(AddressOf SyncLoop)
    End Sub

    Public Property NewThread As Thread

End Class
