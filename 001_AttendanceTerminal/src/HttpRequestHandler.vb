Imports System.Net
Imports LorbeTro.Models
Imports LorbeTro.Server
Imports LorbeTro.Utils
Imports Newtonsoft.Json

Partial Friend Class HttpRequestHandler
    Implements IResetAction

    Private _request As IHttpRequest
    Private _syncRoot As Object

    Public Sub New()
        _syncRoot = New Object
    End Sub

    ''' <summary>
    ''' The handler holds only one request at a time, and setting this property replaces the
    ''' previous reference.
    ''' </summary>
    Public Property Request As IHttpRequest
        Get
            Return _request
        End Get
        Set(value As IHttpRequest)
            _request = value
        End Set
    End Property

    ''' <summary>
    ''' The server that each step is reported to.
    ''' </summary>
    Public Property Host As ServerHost

    ''' <summary>
    ''' Each kind of record that a terminal uploads: its table, the colour it is reported in, and
    ''' its columns, each as "Column=key" where the terminal's key differs beyond letter case.
    ''' ATTLOG and OPLOG records give their fields in this order, without keys.
    ''' </summary>
    Private Shared ReadOnly Layouts As New Dictionary(Of String, String()) From {
        {"ATTLOG", {"AttLog", "AttlogColor", "Pin", "TimeStr", "Status", "Verify", "Workcode", "Reserved1", "Reserved2", "MaskFlag", "Temperature"}},
        {"OPLOG", {"OperLog", "OpLogColor", "OpType", "OpWho", "OpTime", "Value1", "Value2", "Value3", "Reserved"}},
        {"USER", {"UserInfo", "UserInfoColor", "PIN", "Name", "Pri", "Passwd", "Card", "Grp", "TZ", "Verify", "ViceCard", "StartDateTime", "EndDateTime"}},
        {"FP", {"Fingerprint", "RegisteredDataColor", "Pin", "TmpIndex=FID", "TmpSize=Size", "Valid", "Tmp"}},
        {"FACE", {"Face", "RegisteredDataColor", "Pin", "TmpIndex=FID", "TmpSize=Size", "Valid", "Tmp"}},
        {"USERPIC", {"UserPicture", "RegisteredDataColor", "Pin", "FileName", "PicSize=Size", "PicContent=Content"}},
        {"BIODATA", {"BioTemplate", "RegisteredDataColor", "Pin", "BioNo=No", "BioIndex=Index", "Valid", "Duress", "BioType=Type", "MajorVer", "MinorVer", "BioFormat=Format", "Tmp"}},
        {"BIOPHOTO", {"BioPhoto", "RegisteredDataColor", "Pin", "FileName", "BioType=Type", "BioSize=Size", "BioContent=Content"}}}

    ''' <summary>
    ''' The stamp option that an upload of each table advances.
    ''' </summary>
    Private Shared ReadOnly Stamps As New Dictionary(Of String, String) From {
        {"ATTLOG", "Stamp"}, {"OPERLOG", "OpStamp"}, {"ATTPHOTO", "PhotoStamp"}, {"BIODATA", "BIODATAStamp"}}

    ''' <summary>
    ''' The options that the handshake answers, under the names that the terminal reads.
    ''' </summary>
    Private Shared ReadOnly HandshakeOptions As New Dictionary(Of String, String) From {
        {"Stamp", "ATTLOGStamp"}, {"OpStamp", "OPERLOGStamp"}, {"PhotoStamp", "ATTPHOTOStamp"}, {"BIODATAStamp", "BIODATAStamp"},
        {"ErrorDelay", "ErrorDelay"}, {"Delay", "Delay"}, {"TransTimes", "TransTimes"}, {"TransInterval", "TransInterval"},
        {"TransFlag", "TransFlag"}, {"RealTime", "Realtime"}, {"TimeZone", "TimeZone"}, {"Encrypt", "Encrypt"}, {"PushVer", "PushProtVer"}}

    ''' <summary>
    ''' Serves one request of the push protocol and answers it. The terminal's file is created on
    ''' its first request; a request without a serial number is refused and touches no file.
    ''' </summary>
    Public Sub Handle()
        Dim sn = Request.QueryString("SN")
        Host.Report("RequestColor", $"{Request.HttpMethod} {Request.RawUrl}")
        If Check.IsNullOrEmpty(sn) Then
            Host.Report("ErrorColor", "No serial number: " & Request.RawUrl)
            Request.GetResponse().SendToBrowser("ERROR: no SN", HttpStatusCode.BadRequest)
            Return
        End If
        Dim device As New MachineOptionsRepository(sn)
        device.SaveOption("LastEventTime", DateSupport.GetDateTimeString(Now), EmbeddedPayload.mg(30632) <> 0)
        Dim answer As String
        Select Case Request.AbsolutePath.ToLowerInvariant()
            Case "/iclock/cdata"
                answer = If(Request.HttpMethod = "GET", Handshake(device), Upload(device))
            Case "/iclock/getrequest"
                answer = HandOutCommands(device)
            Case "/iclock/devicecmd"
                answer = StoreResults(device)
            Case Else
                answer = "OK"
        End Select
        Request.GetResponse().SendToBrowser(answer)
    End Sub

    Private Function Handshake(device As MachineOptionsRepository) As String
        Return $"GET OPTION FROM: {device.SerialNumber}" & vbLf & String.Join(vbLf, device.Options.
            Where(Function(o) HandshakeOptions.ContainsKey(o.OptionName)).Select(Function(o) $"{HandshakeOptions(o.OptionName)}={o.OptionValue}")) & vbLf
    End Function

    ''' <summary>
    ''' Stores each record of an upload in its table of the terminal's file, advances the table's
    ''' stamp, and answers with the count stored. The options that the terminal sends (table
    ''' "options", "~Name=value" pairs split by commas) are kept in MachineOptions under their names.
    ''' </summary>
    Private Function Upload(device As MachineOptionsRepository) As String
        Dim table = Request.QueryString("table")
        Dim count = 0
        For Each line In Request.EntityBody.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If table = "options" Then
                For Each pair In line.Split(","c).Select(Function(f) f.Split({"="c}, 2)).Where(Function(f) f.Length = 2)
                    device.SaveOption(pair(0).TrimStart("~"c), pair(1), False)
                    count += 1
                Next
                Continue For
            End If
            ' An attendance record is its fields alone; the other records start with their kind.
            Dim record = If(table = "ATTLOG", {"ATTLOG", line}, line.Split({" "c}, 2))
            Dim layout As String() = Nothing
            If record.Length < 2 OrElse Not Layouts.TryGetValue(record(0), layout) Then Continue For
            Dim fields = record(1).Split(CChar(vbTab))
            Dim keyed = fields.Select(Function(f) f.Split({"="c}, 2)).Where(Function(f) f.Length = 2).
                GroupBy(Function(f) f(0), StringComparer.OrdinalIgnoreCase).ToDictionary(Function(g) g.Key, Function(g) g.First()(1), StringComparer.OrdinalIgnoreCase)
            Dim columns As New List(Of String), values As New List(Of Object)
            For i = 2 To layout.Length - 1
                Dim names = layout(i).Split("="c)
                Dim value As String = Nothing
                If record(0) = "ATTLOG" OrElse record(0) = "OPLOG" Then
                    If i - 2 < fields.Length Then value = fields(i - 2)
                ElseIf Not keyed.TryGetValue(names.Last(), value) Then
                    Continue For
                End If
                If value Is Nothing Then Continue For
                columns.Add(names(0))
                ' Templates and pictures come Base64 encoded and are kept as bytes.
                values.Add(If(names(0) = "Tmp" OrElse names(0).EndsWith("Content"), CObj(Convert.FromBase64String(value)), value))
            Next
            ' A user sent again replaces the stored one.
            If record(0) = "USER" Then device.Delete("UserInfo", "PIN", values(0))
            device.AddNew(layout(0), columns.ToArray(), values.ToArray())
            Keep(record(0), columns, values)
            count += 1
            Host.Report(layout(1), $"{device.SerialNumber} {record(0)}: {String.Join(" ", values.Take(2))}")
            ' A picture also goes to the managers as BinaryPayload: {"type":"<PIN>","data":"<Base64>"}.
            If columns.Last().EndsWith("Content") Then ManagerRegistry.SendToAll(JsonConvert.SerializeObject(New With {.type = values(0), .data = values.Last()}))
        Next
        PushStored(device.SerialNumber)
        Dim stamp As String = Nothing
        If Stamps.TryGetValue(table, stamp) Then device.SaveOption(stamp, If(Request.QueryString("Stamp"), Request.QueryString("OpStamp")), False)
        Return "OK: " & count
    End Function

    ''' <summary>
    ''' Hands out the terminal's commands not yet sent, oldest first, one a line, and marks them
    ''' sent. CommandValue is text in a BLOB column, so it is read as text.
    ''' </summary>
    Private Function HandOutCommands(device As MachineOptionsRepository) As String
        Dim commands = Tranfer.ConvertDataTable(Of CommandEventModel)(device.GetTableByStr("Command",
            "Select ID, CAST(CommandValue AS TEXT) AS CommandValue From Command", "Sent", 0, "=", "ID"))
        For Each cmd In commands
            device.Update("Command", "Sent", 1, "ID", cmd.ID)
            Host.Report("SendCmdColor", $"{device.SerialNumber}: {cmd.CommandValue}")
        Next
        Return If(commands.Count = 0, "OK", String.Join(vbLf, commands.Select(Function(c) c.CommandValue)) & vbLf)
    End Function

    ''' <summary>
    ''' Stores each result that the terminal sends ("ID=1&amp;Return=0&amp;CMD=DATA") with its
    ''' command, as JSON in the row's CommandObject.
    ''' </summary>
    Private Function StoreResults(device As MachineOptionsRepository) As String
        For Each line In Request.EntityBody.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim fields = line.Split("&"c).Select(Function(f) f.Split({"="c}, 2)).Where(Function(f) f.Length = 2).
                GroupBy(Function(f) f(0)).ToDictionary(Function(g) g.Key, Function(g) g.First()(1))
            If Not fields.ContainsKey("ID") Then Continue For
            Dim reply As New ReplyCommandModel With {.ID = Check.ParserInt(fields("ID")), .Return = Check.ParserInt(fields("Return")), .CMD = fields("CMD")}
            device.Update("Command", "CommandObject", JsonConvert.SerializeObject(reply), "ID", reply.ID)
            Host.Report("ResultCmdColor", $"{device.SerialNumber}: command {reply.ID} returned {reply.Return} ({reply.CMD})")
        Next
        Return "OK"
    End Function

End Class
