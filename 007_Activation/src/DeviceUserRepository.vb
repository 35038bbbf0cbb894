Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports LorbeTro.Utils

''' <summary>
''' The users of one terminal and what they have enrolled, read from the terminal's file
''' (UserInfo, BioTemplate, Fingerprint, Face, BioPhoto). LoadUsers keeps the users that UserFilter
''' finds by the find options of the program's settings; an empty filter keeps them all.
''' </summary>
Class DeviceUserRepository
    Inherits DeviceDataRepository
    Implements IUserRepository, IUserListProvider

    Sub New(SN As String, LorbeTroProxyDataDirectory As String)
        MyBase.New(SN, LorbeTroProxyDataDirectory)
    End Sub

    Public Property UserFilter As String Implements IUserListProvider.UserFilter

    Public Function GetUsers() As List(Of UserModel) Implements IUserRepository.GetUsers
        Return Tranfer.ConvertDataTable(Of UserModel)(GetTableByStr("UserInfo", "Select * From UserInfo Order By ID"))
    End Function

    Public Function LoadUsers() As List(Of UserModel) Implements IUserListProvider.LoadUsers
        Dim text = If(UserFilter, "").Trim()
        If text = "" Then Return GetUsers()
        Dim options = SettingsAccess.Settings
        Dim has = Function(value As String) value IsNot Nothing AndAlso value.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0
        Return GetUsers().Where(Function(u) (options.IsUserNameFind AndAlso has(u.Name)) OrElse
                                    (options.IsCardNoFind AndAlso has(u.Card)) OrElse
                                    (options.IsUserEnrollFind AndAlso has(u.Pin))).ToList()
    End Function

    Public Function GetBioDataEvents(UserID As String) As List(Of BioDataEventModel) Implements IUserRepository.GetBioDataEvents
        Return Tranfer.ConvertDataTable(Of BioDataEventModel)(GetTableByStr("BioTemplate", "Select * From BioTemplate", "Pin", UserID, "=", "BioType, BioNo, BioIndex"))
    End Function

    ''' <summary>
    ''' The user's rows of Fingerprint or Face, where the proxy keeps the terminal's FP and FACE
    ''' uploads.
    ''' </summary>
    Public Function GetTemplates(table As String, UserID As String) As List(Of TemplateModel) Implements IUserRepository.GetTemplates
        Return Tranfer.ConvertDataTable(Of TemplateModel)(GetTableByStr(table, "Select * From " & table, "Pin", UserID, "=", "TmpIndex"))
    End Function

    Public Function LoadUser(UserID As String) As FingerprintRecord Implements IUserRepository.LoadUser
        Dim bio = GetBioDataEvents(UserID)
        Dim photos = Tranfer.ConvertDataTable(Of BioPhotoModel)(GetTableByStr("BioPhoto", "Select * From BioPhoto", "Pin", UserID))
        Return New FingerprintRecord With {
            .Pin = UserID,
            .Fingers = bio.Where(Function(b) b.BioType = BioTypes.Fingerprint).Select(Function(b) b.BioNo).
                Concat(GetTemplates("Fingerprint", UserID).Select(Function(t) t.TmpIndex)).Distinct().ToList(),
            .HasFace = bio.Any(Function(b) b.BioType = BioTypes.Face OrElse b.BioType = BioTypes.VisibleLightFace) OrElse GetTemplates("Face", UserID).Any(),
            .HasPalm = bio.Any(Function(b) b.BioType = BioTypes.Palm OrElse b.BioType = BioTypes.PalmPrint),
            .BioPhoto = photos.FirstOrDefault()}
    End Function
End Class
