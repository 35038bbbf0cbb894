' Declares what a device-command builder must offer. Each Create method turns a command type and
' its arguments (user, picture, biometric, access-control, time-range or table-query data) into a
' CommandEventModel. Other members report device capabilities, reset stamps and clear pending
' commands. The interface fixes no call order between its members.
Imports LorbeTro.Models

Namespace LorbeTro.DeviceCommand
Public Interface ICommand

    ''' <summary>
    ''' PushVer is a Version rather than a string, so implementers and callers can compare it with
    ''' other Version values using the type's built-in ordering.
    ''' </summary>
    ReadOnly Property PushVer As Version
    ReadOnly Property LastRecordDate As Date
    ReadOnly Property CycleReload As Integer

    Function CreateControlCommand(CmdType As CommandsType) As CommandEventModel
    Function CreateOptionParaCommand(CmdType As CommandsType, OptionPara As String) As CommandEventModel
    Function CreateSystemCmdCommand(CmdType As CommandsType, SystemCmd As String) As CommandEventModel
    Function CreateCommandByTime(CmdType As CommandsType, StartTime As String, EndTime As String) As CommandEventModel
    Function CreateCommandQueryTable(TableName As String, FieldDescStr As String, FilterStr As String) As CommandEventModel
    ''' <summary>
    ''' GroupSync is optional and defaults to False, so callers that omit it get the non-group form;
    ''' the template, bio photo and delete-user builders share this default.
    ''' </summary>
    Function CreateCommandUser(User As UserModel, Reg As RegisterModel, Optional GroupSync As Boolean = False) As CommandEventModel
    Function CreateCommandUserPic(pic As UserPictureModel) As CommandEventModel
    Function CreateCommandTemplate(CmdType As CommandsType, Tmp As TemplateModel, Optional GroupSync As Boolean = False) As CommandEventModel
    ''' <summary>
    ''' This overload differs from the previous one only in its second argument, so the compiler
    ''' picks between TemplateModel and BioTemplateModel builds; CmdType and GroupSync keep the same
    ''' meaning in both.
    ''' </summary>
    Function CreateCommandTemplate(CmdType As CommandsType, bio As BioTemplateModel, Optional GroupSync As Boolean = False) As CommandEventModel
    Function CreateCommandBioPhoto(bio As BioPhotoModel, Optional GroupSync As Boolean = False) As CommandEventModel
    Function CreateCommandDeleteUser(Pin As String, Optional GroupSync As Boolean = False) As CommandEventModel
    Function CreateCommandDeleteUserPic(Pin As String) As CommandEventModel
    Function CreateCommandDeleteFP(Pin As String) As CommandEventModel
    ''' <summary>
    ''' This overload adds TmpIndex to the Pin-only form, so one fingerprint template can be
    ''' targeted.
    ''' </summary>
    Function CreateCommandDeleteFP(Pin As String, TmpIndex As Integer) As CommandEventModel
    Function CreateCommandDeleteFace(Pin As String) As CommandEventModel
    Function CreateCommandDeleteBioData(Pin As String) As CommandEventModel
    Function CreateCommandDeleteBioData(Pin As String, BioType As BioTypes) As CommandEventModel
    ''' <summary>
    ''' This is the narrowest of the three delete-bio-data overloads: Pin alone, then Pin with
    ''' BioType, then Pin with BioType and TmpIndex.
    ''' </summary>
    Function CreateCommandDeleteBioData(Pin As String, BioType As BioTypes, TmpIndex As Integer) As CommandEventModel
    Function CreateQueryUser(Pin As String) As CommandEventModel
    Function CreateQueryBioData(Pin As String, BioType As BioTypes) As CommandEventModel
    Function CreateCommandEnrollFP(FP As EnrollFPModel) As CommandEventModel
    Function CreateACParamCommand(CmdType As CommandsType) As CommandEventModel
    Function CreateACParamCommand(CmdType As CommandsType, ACParamValue As String) As CommandEventModel
    Function CreateUserPriCommand(User As UserModel) As CommandEventModel
    Function CreateACUserCommand(User As UserModel) As CommandEventModel
    ''' <summary>
    ''' Overload resolution picks the access-control builder from the second argument's type.
    ''' TimeZoneInfo is qualified with LorbeTro.Models so it is not confused with the System type of
    ''' the same name.
    ''' </summary>
    Function CreateACCommand(CmdType As CommandsType, Grp As AccGroup) As CommandEventModel
    Function CreateACCommand(CmdType As CommandsType, TZ As LorbeTro.Models.TimeZoneInfo) As CommandEventModel
    Function CreateACCommand(CmdType As CommandsType, HL As AccHoliday) As CommandEventModel
    Function CreateACCommand(CmdType As CommandsType, Grp As UnLockGroup) As CommandEventModel
    Function CreateDeleteACCommand(CmdType As CommandsType, ID As Integer) As CommandEventModel
    Function CreateCommandDeleteBioDataVL(Pin As String) As CommandEventModel
    Function CreateCommandDeleteBioPhotoVL(Pin As String) As CommandEventModel

    ''' <summary>
    ''' The resets take no arguments and return nothing, so their effect shows only in the
    ''' implementing object's state.
    ''' </summary>
    Sub ResetOpStamp()
    Sub ResetPhotoStamp()
    Sub ResetStamp()
    Function FingerFunOn() As Boolean
    Function FaceFunOn() As Boolean
    Function PvFunOn() As Boolean
    Function BioDataFun() As Boolean
    Function VisilightFun() As Boolean
    Function LivePvFunOn() As Boolean
    Function ZKFPVersion() As Integer
    Sub DeleteAllCommands()
    ''' <summary>
    ''' LastRecordDate is read-only here; UpdateLastRecordDate is the member this interface provides
    ''' for changing it.
    ''' </summary>
    Sub UpdateLastRecordDate()

End Interface
End Namespace
