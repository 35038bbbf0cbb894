Imports LorbeTro.LocalDatabase
Imports LorbeTro.Models
Imports LorbeTro.Utils

Namespace LorbeTro.DeviceCommand
''' <summary>
''' Builds the push protocol's commands ("C:id:VERB fields", fields split by tabs) for one terminal
''' and queues each as a row of that terminal's Command table; the row's ID is the command's id.
''' </summary>
Public Class Command
    Inherits DeviceDataRepository
    Implements ICommand

    ''' <summary>
    ''' Several instances may work on one terminal's file, so IDs are handed out one at a time.
    ''' </summary>
    Private Shared ReadOnly m_IdLock As New Object

    Sub New(SN As String, LorbeTroProxyDataDirectory As String)
        MyBase.New(SN, LorbeTroProxyDataDirectory)
    End Sub

    ''' <summary>
    ''' The one way a command is written: takes the next ID, prefixes the text with it, stores the row.
    ''' </summary>
    Private Function Save(cmd As CommandEventModel, text As String, Optional GroupSync As Boolean = False) As CommandEventModel
        SyncLock m_IdLock
            cmd.ID = CInt(DMax("Command", "ID")) + 1
            cmd.CommandGroup = If(GroupSync, 1, 0)
            cmd.CreatedTime = DateSupport.GetDateTimeString(Now)
            cmd.CommandValue = $"C:{cmd.ID}:{Verb(cmd.CmdType)}{If(text = "", "", " " & text)}"
            AddNew("Command", {"ID", "CmdType", "CommandGroup", "Pin", "BioIndex", "BioNo", "BioType", "CreatedTime", "CommandValue", "IsFace", "IsFP", "IsPalm", "IsBioPhoto", "TableName", "SystemCmd"},
                   {cmd.ID, CInt(cmd.CmdType), cmd.CommandGroup, cmd.Pin, cmd.BioIndex, cmd.BioNo, CInt(cmd.BioType), cmd.CreatedTime, cmd.CommandValue, cmd.IsFace, cmd.IsFP, cmd.IsPalm, cmd.IsBioPhoto, cmd.TableName, cmd.SystemCmd})
        End SyncLock
        Return cmd
    End Function

    Private Function Save(CmdType As CommandsType, Pin As String, text As String, Optional GroupSync As Boolean = False) As CommandEventModel
        Return Save(New CommandEventModel With {.CmdType = CmdType, .Pin = Pin}, text, GroupSync)
    End Function

    Private Shared Function Verb(CmdType As CommandsType) As String
        Select Case CmdType
            Case CommandsType.Reboot : Return "REBOOT"
            Case CommandsType.ClearLog : Return "CLEAR LOG"
            Case CommandsType.ClearData : Return "CLEAR DATA"
            Case CommandsType.ClearPhoto : Return "CLEAR PHOTO"
            Case CommandsType.Info : Return "INFO"
            Case CommandsType.Check : Return "CHECK"
            Case CommandsType.ReloadOptions : Return "RELOAD OPTIONS"
            Case CommandsType.SetOption : Return "SET OPTION"
            Case CommandsType.Shell : Return "SHELL"
            Case CommandsType.QueryAttLog : Return "DATA QUERY ATTLOG"
            Case CommandsType.QueryAttPhoto : Return "DATA QUERY ATTPHOTO"
            Case CommandsType.QueryTable : Return "DATA QUERY"
            Case CommandsType.QueryUser : Return "DATA QUERY USERINFO"
            Case CommandsType.QueryBioData : Return "DATA QUERY BIODATA"
            Case CommandsType.UpdateUser, CommandsType.UpdateUserPri, CommandsType.UpdateACUser : Return "DATA UPDATE USERINFO"
            Case CommandsType.UpdateUserPic : Return "DATA UPDATE USERPIC"
            Case CommandsType.UpdateFingerTmp : Return "DATA UPDATE FINGERTMP"
            Case CommandsType.UpdateFace : Return "DATA UPDATE FACE"
            Case CommandsType.UpdateBioData : Return "DATA UPDATE BIODATA"
            Case CommandsType.UpdateBioPhoto : Return "DATA UPDATE BIOPHOTO"
            Case CommandsType.DeleteUser : Return "DATA DELETE USERINFO"
            Case CommandsType.DeleteUserPic : Return "DATA DELETE USERPIC"
            Case CommandsType.DeleteFingerTmp : Return "DATA DELETE FINGERTMP"
            Case CommandsType.DeleteFace : Return "DATA DELETE FACE"
            Case CommandsType.DeleteBioData : Return "DATA DELETE BIODATA"
            Case CommandsType.DeleteBioPhoto : Return "DATA DELETE BIOPHOTO"
            Case CommandsType.EnrollFP : Return "ENROLL_FP"
            Case CommandsType.Unlock : Return "AC_UNLOCK"
            Case CommandsType.Unalarm : Return "AC_UNALARM"
            Case CommandsType.ControlDevice : Return "CONTROL DEVICE"
            Case CommandsType.UpdateAccGroup : Return "DATA UPDATE AccGroup"
            Case CommandsType.UpdateAccTimeZone : Return "DATA UPDATE AccTimeZone"
            Case CommandsType.UpdateAccHoliday : Return "DATA UPDATE AccHoliday"
            Case CommandsType.UpdateUnLockGroup : Return "DATA UPDATE AccUnLockComb"
            Case CommandsType.DeleteAccGroup : Return "DATA DELETE AccGroup"
            Case CommandsType.DeleteAccTimeZone : Return "DATA DELETE AccTimeZone"
            Case CommandsType.DeleteAccHoliday : Return "DATA DELETE AccHoliday"
            Case CommandsType.DeleteUnLockGroup : Return "DATA DELETE AccUnLockComb"
        End Select
        Throw New ArgumentOutOfRangeException(NameOf(CmdType))
    End Function

    ''' <summary>
    ''' The options are stored plain: DefaultOptions' Encrypted flags are 0, and the proxy saves what
    ''' the terminal reports plain.
    ''' </summary>
    Private Function OptionValue(name As String) As String
        Return GetOptionValue(name, False)
    End Function

    Private Sub SetOptionValue(name As String, value As String)
        SaveOption(name, value, False)
    End Sub

    Public ReadOnly Property PushVer As Version Implements ICommand.PushVer
        Get
            Dim ver As Version = Nothing
            Return If(Version.TryParse(OptionValue("PushVer"), ver), ver, New Version(0, 0))
        End Get
    End Property

    Public ReadOnly Property LastRecordDate As Date Implements ICommand.LastRecordDate
        Get
            Return DateSupport.ParserDateTime(OptionValue("LastRecordDate"))
        End Get
    End Property

    Public ReadOnly Property CycleReload As Integer Implements ICommand.CycleReload
        Get
            Return Check.ParserInt(OptionValue("CycleReLoad"))
        End Get
    End Property

    Public Function CreateControlCommand(CmdType As CommandsType) As CommandEventModel Implements ICommand.CreateControlCommand
        Return Save(CmdType, Nothing, "")
    End Function

    Public Function CreateOptionParaCommand(CmdType As CommandsType, OptionPara As String) As CommandEventModel Implements ICommand.CreateOptionParaCommand
        Return Save(CmdType, Nothing, OptionPara)
    End Function

    Public Function CreateSystemCmdCommand(CmdType As CommandsType, SystemCmd As String) As CommandEventModel Implements ICommand.CreateSystemCmdCommand
        Return Save(New CommandEventModel With {.CmdType = CmdType, .SystemCmd = SystemCmd}, SystemCmd)
    End Function

    Public Function CreateCommandByTime(CmdType As CommandsType, StartTime As String, EndTime As String) As CommandEventModel Implements ICommand.CreateCommandByTime
        Return Save(CmdType, Nothing, $"StartTime={StartTime}{vbTab}EndTime={EndTime}")
    End Function

    Public Function CreateCommandQueryTable(TableName As String, FieldDescStr As String, FilterStr As String) As CommandEventModel Implements ICommand.CreateCommandQueryTable
        Return Save(New CommandEventModel With {.CmdType = CommandsType.QueryTable, .TableName = TableName}, $"tablename={TableName},fielddesc={FieldDescStr},filter={FilterStr}")
    End Function

    Public Function CreateCommandUser(User As UserModel, Reg As RegisterModel, Optional GroupSync As Boolean = False) As CommandEventModel Implements ICommand.CreateCommandUser
        Dim cmd As New CommandEventModel With {.CmdType = CommandsType.UpdateUser, .Pin = User.Pin}
        If Reg IsNot Nothing Then
            cmd.IsFace = Reg.IsFace : cmd.IsFP = Reg.IsFP : cmd.IsPalm = Reg.IsPalm : cmd.IsBioPhoto = Reg.IsBioPhoto
        End If
        Return Save(cmd, $"PIN={User.Pin}{vbTab}Name={User.Name}{vbTab}Pri={User.Pri}{vbTab}Passwd={User.Passwd}{vbTab}Card={User.Card}{vbTab}Grp={User.Grp}{vbTab}TZ={User.TZ}{vbTab}Verify={User.Verify}{vbTab}ViceCard={User.ViceCard}", GroupSync)
    End Function

    Public Function CreateCommandUserPic(pic As UserPictureModel) As CommandEventModel Implements ICommand.CreateCommandUserPic
        Dim content = Convert.ToBase64String(If(pic.PicContent, {}))
        Return Save(CommandsType.UpdateUserPic, pic.Pin, $"PIN={pic.Pin}{vbTab}Size={content.Length}{vbTab}Content={content}")
    End Function

    ''' <summary>
    ''' CmdType UpdateFingerTmp or UpdateFace; Size is the length of the Base64 template.
    ''' </summary>
    Public Function CreateCommandTemplate(CmdType As CommandsType, Tmp As TemplateModel, Optional GroupSync As Boolean = False) As CommandEventModel Implements ICommand.CreateCommandTemplate
        Dim content = Convert.ToBase64String(If(Tmp.Tmp, {}))
        Return Save(New CommandEventModel With {.CmdType = CmdType, .Pin = Tmp.Pin, .BioIndex = Tmp.TmpIndex},
                    $"PIN={Tmp.Pin}{vbTab}FID={Tmp.TmpIndex}{vbTab}Size={content.Length}{vbTab}Valid={Tmp.Valid}{vbTab}TMP={content}", GroupSync)
    End Function

    Public Function CreateCommandTemplate(CmdType As CommandsType, bio As BioTemplateModel, Optional GroupSync As Boolean = False) As CommandEventModel Implements ICommand.CreateCommandTemplate
        Return Save(New CommandEventModel With {.CmdType = CmdType, .Pin = bio.Pin, .BioNo = bio.BioNo, .BioIndex = bio.BioIndex, .BioType = bio.BioType},
                    $"Pin={bio.Pin}{vbTab}No={bio.BioNo}{vbTab}Index={bio.BioIndex}{vbTab}Valid={bio.Valid}{vbTab}Duress={bio.Duress}{vbTab}Type={CInt(bio.BioType)}{vbTab}MajorVer={bio.MajorVer}{vbTab}MinorVer={bio.MinorVer}{vbTab}Format={bio.BioFormat}{vbTab}Tmp={Convert.ToBase64String(If(bio.Tmp, {}))}", GroupSync)
    End Function

    Public Function CreateCommandBioPhoto(bio As BioPhotoModel, Optional GroupSync As Boolean = False) As CommandEventModel Implements ICommand.CreateCommandBioPhoto
        Dim content = Convert.ToBase64String(If(bio.BioContent, {}))
        Return Save(New CommandEventModel With {.CmdType = CommandsType.UpdateBioPhoto, .Pin = bio.Pin, .BioType = bio.BioType},
                    $"PIN={bio.Pin}{vbTab}Type={CInt(bio.BioType)}{vbTab}Size={content.Length}{vbTab}Content={content}", GroupSync)
    End Function

    Public Function CreateCommandDeleteUser(Pin As String, Optional GroupSync As Boolean = False) As CommandEventModel Implements ICommand.CreateCommandDeleteUser
        Return Save(CommandsType.DeleteUser, Pin, $"PIN={Pin}", GroupSync)
    End Function

    Public Function CreateCommandDeleteUserPic(Pin As String) As CommandEventModel Implements ICommand.CreateCommandDeleteUserPic
        Return Save(CommandsType.DeleteUserPic, Pin, $"PIN={Pin}")
    End Function

    Public Function CreateCommandDeleteFP(Pin As String) As CommandEventModel Implements ICommand.CreateCommandDeleteFP
        Return Save(CommandsType.DeleteFingerTmp, Pin, $"PIN={Pin}")
    End Function

    Public Function CreateCommandDeleteFP(Pin As String, TmpIndex As Integer) As CommandEventModel Implements ICommand.CreateCommandDeleteFP
        Return Save(New CommandEventModel With {.CmdType = CommandsType.DeleteFingerTmp, .Pin = Pin, .BioIndex = TmpIndex}, $"PIN={Pin}{vbTab}FID={TmpIndex}")
    End Function

    Public Function CreateCommandDeleteFace(Pin As String) As CommandEventModel Implements ICommand.CreateCommandDeleteFace
        Return Save(CommandsType.DeleteFace, Pin, $"PIN={Pin}")
    End Function

    Public Function CreateCommandDeleteBioData(Pin As String) As CommandEventModel Implements ICommand.CreateCommandDeleteBioData
        Return Save(CommandsType.DeleteBioData, Pin, $"Pin={Pin}")
    End Function

    Public Function CreateCommandDeleteBioData(Pin As String, BioType As BioTypes) As CommandEventModel Implements ICommand.CreateCommandDeleteBioData
        Return Save(New CommandEventModel With {.CmdType = CommandsType.DeleteBioData, .Pin = Pin, .BioType = BioType}, $"Pin={Pin}{vbTab}Type={CInt(BioType)}")
    End Function

    Public Function CreateCommandDeleteBioData(Pin As String, BioType As BioTypes, TmpIndex As Integer) As CommandEventModel Implements ICommand.CreateCommandDeleteBioData
        Return Save(New CommandEventModel With {.CmdType = CommandsType.DeleteBioData, .Pin = Pin, .BioType = BioType, .BioNo = TmpIndex}, $"Pin={Pin}{vbTab}Type={CInt(BioType)}{vbTab}No={TmpIndex}")
    End Function

    Public Function CreateQueryUser(Pin As String) As CommandEventModel Implements ICommand.CreateQueryUser
        Return Save(CommandsType.QueryUser, Pin, $"PIN={Pin}")
    End Function

    Public Function CreateQueryBioData(Pin As String, BioType As BioTypes) As CommandEventModel Implements ICommand.CreateQueryBioData
        Return Save(New CommandEventModel With {.CmdType = CommandsType.QueryBioData, .Pin = Pin, .BioType = BioType}, $"Type={CInt(BioType)}{vbTab}PIN={Pin}")
    End Function

    Public Function CreateCommandEnrollFP(FP As EnrollFPModel) As CommandEventModel Implements ICommand.CreateCommandEnrollFP
        Return Save(New CommandEventModel With {.CmdType = CommandsType.EnrollFP, .Pin = FP.Pin, .BioIndex = FP.FID, .IsFP = True},
                    $"PIN={FP.Pin}{vbTab}FID={FP.FID}{vbTab}RETRY={FP.Retry}{vbTab}OVERWRITE={If(FP.Overwrite, 1, 0)}")
    End Function

    ''' <summary>
    ''' Access commands without a value, such as AC_UNLOCK and AC_UNALARM.
    ''' </summary>
    Public Function CreateACParamCommand(CmdType As CommandsType) As CommandEventModel Implements ICommand.CreateACParamCommand
        Return Save(CmdType, Nothing, "")
    End Function

    ''' <summary>
    ''' Access commands with a value, such as CONTROL DEVICE 01010105 (door 1 open for 5 s).
    ''' </summary>
    Public Function CreateACParamCommand(CmdType As CommandsType, ACParamValue As String) As CommandEventModel Implements ICommand.CreateACParamCommand
        Return Save(CmdType, Nothing, ACParamValue)
    End Function

    Public Function CreateUserPriCommand(User As UserModel) As CommandEventModel Implements ICommand.CreateUserPriCommand
        Return Save(CommandsType.UpdateUserPri, User.Pin, $"PIN={User.Pin}{vbTab}Pri={User.Pri}")
    End Function

    Public Function CreateACUserCommand(User As UserModel) As CommandEventModel Implements ICommand.CreateACUserCommand
        Return Save(CommandsType.UpdateACUser, User.Pin, $"PIN={User.Pin}{vbTab}Grp={User.Grp}{vbTab}TZ={User.TZ}{vbTab}Verify={User.Verify}")
    End Function

    Public Function CreateACCommand(CmdType As CommandsType, Grp As AccGroup) As CommandEventModel Implements ICommand.CreateACCommand
        Return Save(CmdType, Nothing, $"ID={Grp.ID}{vbTab}Verify={Grp.Verify}{vbTab}ValidHoliday={If(Grp.ValidHoliday, 1, 0)}{vbTab}TZ={Grp.TZ}")
    End Function

    Public Function CreateACCommand(CmdType As CommandsType, TZ As LorbeTro.Models.TimeZoneInfo) As CommandEventModel Implements ICommand.CreateACCommand
        Return Save(CmdType, Nothing, $"ID={TZ.ID}{vbTab}TZ={TZ.TZ}")
    End Function

    Public Function CreateACCommand(CmdType As CommandsType, HL As AccHoliday) As CommandEventModel Implements ICommand.CreateACCommand
        Return Save(CmdType, Nothing, $"ID={HL.ID}{vbTab}HolidayName={HL.HolidayName}{vbTab}StartDate={HL.StartDate}{vbTab}EndDate={HL.EndDate}{vbTab}TimeZone={HL.TimeZone}")
    End Function

    Public Function CreateACCommand(CmdType As CommandsType, Grp As UnLockGroup) As CommandEventModel Implements ICommand.CreateACCommand
        Return Save(CmdType, Nothing, $"ID={Grp.ID}{vbTab}Group1={Grp.Group1}{vbTab}Group2={Grp.Group2}{vbTab}Group3={Grp.Group3}{vbTab}Group4={Grp.Group4}{vbTab}Group5={Grp.Group5}")
    End Function

    Public Function CreateDeleteACCommand(CmdType As CommandsType, ID As Integer) As CommandEventModel Implements ICommand.CreateDeleteACCommand
        Return Save(CmdType, Nothing, $"ID={ID}")
    End Function

    Public Function CreateCommandDeleteBioDataVL(Pin As String) As CommandEventModel Implements ICommand.CreateCommandDeleteBioDataVL
        Return CreateCommandDeleteBioData(Pin, BioTypes.VisibleLightFace)
    End Function

    Public Function CreateCommandDeleteBioPhotoVL(Pin As String) As CommandEventModel Implements ICommand.CreateCommandDeleteBioPhotoVL
        Return Save(New CommandEventModel With {.CmdType = CommandsType.DeleteBioPhoto, .Pin = Pin, .BioType = BioTypes.VisibleLightFace}, $"PIN={Pin}{vbTab}Type={CInt(BioTypes.VisibleLightFace)}")
    End Function

    ''' <summary>
    ''' A stamp of 0 makes the terminal upload that kind of data again from the start.
    ''' </summary>
    Public Sub ResetOpStamp() Implements ICommand.ResetOpStamp
        SetOptionValue("OpStamp", "0")
    End Sub

    Public Sub ResetPhotoStamp() Implements ICommand.ResetPhotoStamp
        SetOptionValue("PhotoStamp", "0")
    End Sub

    Public Sub ResetStamp() Implements ICommand.ResetStamp
        SetOptionValue("Stamp", "0")
    End Sub

    ''' <summary>
    ''' The functions the terminal reported among its options (stored in MachineOptions under the
    ''' names it sends); one that it never reported is off.
    ''' </summary>
    Public Function FingerFunOn() As Boolean Implements ICommand.FingerFunOn
        Return Check.ParserBool(OptionValue("FingerFunOn"))
    End Function

    Public Function FaceFunOn() As Boolean Implements ICommand.FaceFunOn
        Return Check.ParserBool(OptionValue("FaceFunOn"))
    End Function

    Public Function PvFunOn() As Boolean Implements ICommand.PvFunOn
        Return Check.ParserBool(OptionValue("PvFunOn"))
    End Function

    Public Function BioDataFun() As Boolean Implements ICommand.BioDataFun
        Return Check.ParserBool(OptionValue("BioDataFun"))
    End Function

    Public Function VisilightFun() As Boolean Implements ICommand.VisilightFun
        Return Check.ParserBool(OptionValue("VisilightFun"))
    End Function

    Public Function LivePvFunOn() As Boolean Implements ICommand.LivePvFunOn
        Return Check.ParserBool(OptionValue("LivePvFunOn"))
    End Function

    Public Function ZKFPVersion() As Integer Implements ICommand.ZKFPVersion
        Return Check.ParserInt(OptionValue("ZKFPVersion"))
    End Function

    Public Sub DeleteAllCommands() Implements ICommand.DeleteAllCommands
        Delete("Command")
    End Sub

    Public Sub UpdateLastRecordDate() Implements ICommand.UpdateLastRecordDate
        SetOptionValue("LastRecordDate", DateSupport.GetDateTimeString(Now))
    End Sub

End Class
End Namespace
