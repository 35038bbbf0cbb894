Imports System.Threading
Imports LorbeTro.DeviceCommand
Imports LorbeTro.Models
Imports LorbeTro.Utils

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

    ''' <summary>
    ''' A run that sends these users instead of the main database's users, templates and photos.
    ''' </summary>
    Public Sub New(users As List(Of UserModel))
        Me.New()
        _users = users
    End Sub

    Public Property NewThread As Thread

    Public Property Host As ServerHost

    ''' <summary>
    ''' One run: reads the machines, sync groups and privileges of the main database and, unless
    ''' users were handed in, its users, fingerprints, faces, biometric templates and photos; then
    ''' queues a command for each of them (002 Command) to each of the machines, or, while the main
    ''' database cannot be read, to each terminal of the data folder.
    ''' </summary>
    Private Sub SyncLoop()
        If Not _enabled Then Return
        Host.Report("RequestColor", "Sync worker started")
        Try
            _syncData = New SyncDataRepository()
            _syncData.Load()
            If _users Is Nothing Then
                _users = Tranfer.ConvertDataTable(Of UserModel)(_syncData.GetTable("UserInfo", "*"))
                _templates = Tranfer.ConvertDataTable(Of TemplateModel)(_syncData.GetTable("Fingerprint", "*"))
                _faceTemplates = Tranfer.ConvertDataTable(Of TemplateModel)(_syncData.GetTable("Face", "*"))
                _bioTemplates = Tranfer.ConvertDataTable(Of BioTemplateModel)(_syncData.GetTable("BioTemplate", "*"))
                _bioPhotos = Tranfer.ConvertDataTable(Of BioPhotoModel)(_syncData.GetTable("BioPhoto", "*"))
            End If
        Catch ex As Exception
            Host.Report("ErrorColor", "Sync: main database: " & ex.Message)
        End Try
        If _users Is Nothing Then Return
        For Each sn In If(_syncData.Machines?.Select(Function(m) m.SerialNumber), ServerHost.Terminals())
            Dim command As New Command(sn, AppState._databasePath)
            _users.ForEach(Sub(user) command.CreateCommandUser(user, Nothing))
            _templates?.ForEach(Sub(template) command.CreateCommandTemplate(CommandsType.UpdateFingerTmp, template))
            _faceTemplates?.ForEach(Sub(template) command.CreateCommandTemplate(CommandsType.UpdateFace, template))
            _bioTemplates?.ForEach(Sub(template) command.CreateCommandTemplate(CommandsType.UpdateBioData, template))
            _bioPhotos?.ForEach(Sub(photo) command.CreateCommandBioPhoto(photo))
            Host.Report("CreateCmdColor", $"{sn}: {_users.Count} users queued")
        Next
    End Sub

End Class
