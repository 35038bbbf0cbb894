Namespace LorbeTro.Models
    ''' <summary>
    ''' The kinds of command a terminal is sent; stored as the Command table's CmdType.
    ''' </summary>
    Public Enum CommandsType
        Reboot
        ClearLog
        ClearData
        ClearPhoto
        Info
        Check
        ReloadOptions
        SetOption
        Shell
        QueryAttLog
        QueryAttPhoto
        QueryTable
        QueryUser
        QueryBioData
        UpdateUser
        UpdateUserPic
        UpdateFingerTmp
        UpdateFace
        UpdateBioData
        UpdateBioPhoto
        DeleteUser
        DeleteUserPic
        DeleteFingerTmp
        DeleteFace
        DeleteBioData
        DeleteBioPhoto
        EnrollFP
        Unlock
        Unalarm
        ControlDevice
        UpdateUserPri
        UpdateACUser
        UpdateAccGroup
        UpdateAccTimeZone
        UpdateAccHoliday
        UpdateUnLockGroup
        DeleteAccGroup
        DeleteAccTimeZone
        DeleteAccHoliday
        DeleteUnLockGroup
    End Enum

    ''' <summary>
    ''' The biometric types of the push protocol's unified templates (BIODATA Type).
    ''' </summary>
    Public Enum BioTypes
        General = 0
        Fingerprint = 1
        Face = 2
        Voice = 3
        Iris = 4
        Retina = 5
        PalmPrint = 6
        FingerVein = 7
        Palm = 8
        VisibleLightFace = 9
    End Enum

    ''' <summary>
    ''' One row of a terminal's Command table; CommandValue is the text sent to the terminal.
    ''' </summary>
    Public Class CommandEventModel
        Public Property ID As Integer
        Public Property CmdType As CommandsType
        Public Property CommandGroup As Integer
        Public Property Pin As String
        Public Property BioIndex As Integer
        Public Property BioNo As Integer
        Public Property BioType As BioTypes
        Public Property CreatedTime As String
        Public Property CommandValue As String
        Public Property IsFace As Boolean
        Public Property IsFP As Boolean
        Public Property IsPalm As Boolean
        Public Property IsBioPhoto As Boolean
        Public Property TableName As String
        Public Property SystemCmd As String
    End Class

    ''' <summary>
    ''' One row of a terminal's UserInfo table.
    ''' </summary>
    Public Class UserModel
        Public Property Pin As String
        Public Property Name As String
        Public Property Pri As Integer
        Public Property Passwd As String
        Public Property Card As String
        Public Property Grp As Integer
        Public Property TZ As String
        Public Property Verify As Integer
        Public Property ViceCard As String
        Public Property UID As Integer
        Public Property CreatedTime As String
        ''' <summary>
        ''' Ticked in the manager's user lists; not a column of UserInfo.
        ''' </summary>
        Public Property IsChecked As Boolean
    End Class

    ''' <summary>
    ''' What a user has enrolled besides the user record.
    ''' </summary>
    Public Class RegisterModel
        Public Property IsFace As Boolean
        Public Property IsFP As Boolean
        Public Property IsPalm As Boolean
        Public Property IsBioPhoto As Boolean
    End Class

    ''' <summary>
    ''' One row of a terminal's UserPicture table.
    ''' </summary>
    Public Class UserPictureModel
        Public Property Pin As String
        Public Property FileName As String
        Public Property PicSize As Integer
        Public Property PicContent As Byte()
    End Class

    ''' <summary>
    ''' One row of a terminal's Fingerprint or Face table.
    ''' </summary>
    Public Class TemplateModel
        Public Property Pin As String
        Public Property TmpIndex As Integer
        Public Property TmpSize As Integer
        Public Property Valid As Integer
        Public Property Tmp As Byte()
    End Class

    ''' <summary>
    ''' One row of a terminal's BioTemplate table (a unified template).
    ''' </summary>
    Public Class BioTemplateModel
        Public Property Pin As String
        Public Property BioNo As Integer
        Public Property BioIndex As Integer
        Public Property Valid As Integer
        Public Property Duress As Integer
        Public Property BioType As BioTypes
        Public Property MajorVer As Integer
        Public Property MinorVer As Integer
        Public Property BioFormat As String
        Public Property Tmp As Byte()
    End Class

    ''' <summary>
    ''' One row of a terminal's BioPhoto table.
    ''' </summary>
    Public Class BioPhotoModel
        Public Property Pin As String
        Public Property FileName As String
        Public Property BioType As BioTypes
        Public Property BioSize As Integer
        Public Property BioContent As Byte()
    End Class

    ''' <summary>
    ''' A remote fingerprint enrolment on the terminal.
    ''' </summary>
    Public Class EnrollFPModel
        Public Property Pin As String
        Public Property FID As Integer
        Public Property Retry As Integer
        Public Property Overwrite As Boolean
    End Class

    ''' <summary>
    ''' An access group: its verify mode, whether holidays apply, and its time zones ("1:2:3").
    ''' </summary>
    Public Class AccGroup
        Public Property ID As Integer
        Public Property Verify As Integer
        Public Property ValidHoliday As Boolean
        Public Property TZ As String
    End Class

    ''' <summary>
    ''' An access time zone: TZ holds the week's open periods as the terminal writes them.
    ''' </summary>
    Public Class TimeZoneInfo
        Public Property ID As Integer
        Public Property TZ As String
    End Class

    ''' <summary>
    ''' An access holiday and the time zone that applies on it.
    ''' </summary>
    Public Class AccHoliday
        Public Property ID As Integer
        Public Property HolidayName As String
        Public Property StartDate As String
        Public Property EndDate As String
        Public Property TimeZone As Integer
    End Class

    ''' <summary>
    ''' An unlock combination: up to five access groups that must verify together.
    ''' </summary>
    Public Class UnLockGroup
        Public Property ID As Integer
        Public Property Group1 As Integer
        Public Property Group2 As Integer
        Public Property Group3 As Integer
        Public Property Group4 As Integer
        Public Property Group5 As Integer
    End Class
End Namespace
