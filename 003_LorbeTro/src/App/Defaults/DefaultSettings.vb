' Supplies the default rows that seed the application's option, server-parameter and
' database-parameter stores, building a new list on every property read. Each option default takes
' its Encrypted flag from a shared call on EmbeddedResourceLoader. That class's shared constructor
' loads a named manifest resource from the running assembly into a shared byte array, and the
' language runs it once per app domain before any shared member is used. Server and database
' parameters are plain string name/value pairs with no encryption flag. Because each getter builds
' fresh models, callers may change what they receive without affecting later reads, and date-based
' defaults follow the clock at the moment of the read.
Imports System.Data.SQLite
Imports LorbeTro.Models
Imports LorbeTro.Utils
Namespace App.Defaults
''' <summary>
''' Holds the resource bytes loaded in its shared constructor, so the first use of any shared member
''' here triggers that load.
''' </summary>
Friend Class EmbeddedResourceLoader
    ''' <summary>
    ''' Being Shared ReadOnly, this can only be assigned inside the shared constructor, and that
    ''' happens exactly once.
    ''' </summary>
    Friend Shared ReadOnly ResourceBytes As Byte()
    Friend ReadOnly FirstCode, SecondCode As Integer
    Shared Sub New()
        If ResourceBytes Is Nothing Then
            Dim exeAssembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' The resource name is stored as Base64 and turned back into text with UTF-8 at run
            ' time, so it must match the embedded resource's full manifest name exactly.
            Dim name = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String("V2lzZUV5ZS5Mb2NhbERhdGFiYXNlJQ=="))
            ' GetManifestResourceStream returns Nothing when no resource has this name, and that
            ' Nothing is then what reaches the next call.
            Dim stream = exeAssembly.GetManifestResourceStream(name)
            Dim num As Long = 97
            ResourceBytes = j.cf(num, stream)
        End If
    End Sub
End Class
Friend Class DefaultSettings
    ''' <summary>
    ''' Each read returns a new list of 22 options, all with string values, so numeric and flag
    ''' settings must be parsed by whoever consumes them.
    ''' </summary>
    Public Shared ReadOnly Property DefaultOptions As List(Of OptionModel)
        Get
            Dim toReturn As New List(Of OptionModel)
            ' Encrypted becomes True only when the shared lookup returns a nonzero value for the
            ' given argument, and the arguments rise by four from one option to the next.
            toReturn.Add(New OptionModel With {.OptionName = "Stamp", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2584) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "OpStamp", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2588) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "PhotoStamp", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2592) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "BIODATAStamp", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2596) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "IDCARDStamp", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2600) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "ERRORLOGStamp", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2604) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "ErrorDelay", .OptionValue = "60", .Encrypted = EmbeddedResourceLoader.ax(2608) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "Delay", .OptionValue = "15", .Encrypted = EmbeddedResourceLoader.ax(2612) <> 0})
            ' Holds semicolon-separated hour:minute times, two entries in this default.
            toReturn.Add(New OptionModel With {.OptionName = "TransTimes", .OptionValue = "00:00;14:05", .Encrypted = EmbeddedResourceLoader.ax(2616) <> 0})
            ' This is the only option that leaves Encrypted unset, so it keeps whatever default
            ' OptionModel gives that property.
            toReturn.Add(New OptionModel With {.OptionName = "TransInterval", .OptionValue = "1"})
            ' The default is a twelve-character string of ones.
            toReturn.Add(New OptionModel With {.OptionName = "TransFlag", .OptionValue = "111111111111", .Encrypted = EmbeddedResourceLoader.ax(2620) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "RealTime", .OptionValue = "1", .Encrypted = EmbeddedResourceLoader.ax(2624) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "TimeZone", .OptionValue = "7", .Encrypted = EmbeddedResourceLoader.ax(2628) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "Encrypt", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2632) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "PushOptionsFlag", .OptionValue = "1", .Encrypted = EmbeddedResourceLoader.ax(2636) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "PushVer", .OptionValue = "2.3.0", .Encrypted = EmbeddedResourceLoader.ax(2640) <> 0})
            ' Starts as an empty string rather than Nothing.
            toReturn.Add(New OptionModel With {.OptionName = "RegistryCode", .OptionValue = "", .Encrypted = EmbeddedResourceLoader.ax(2644) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "Status", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2648) <> 0})
            ' Computed from Now on every read, so two reads a moment apart can give different
            ' values.
            toReturn.Add(New OptionModel With {.OptionName = "LastRecordDate", .OptionValue = DateSupport.GetDateTimeString(Now), .Encrypted = EmbeddedResourceLoader.ax(2652) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "CycleReLoad", .OptionValue = "4", .Encrypted = EmbeddedResourceLoader.ax(2656) <> 0})
            ' The day offset comes from ec(2660) and may be fractional, because AddDays takes a
            ' Double. The argument sequence here jumps from 2656 to 2668 around this call.
            toReturn.Add(New OptionModel With {.OptionName = "LastEventTime", .OptionValue = DateSupport.GetDateTimeString(Now.AddDays(EmbeddedResourceLoader.ec(2660))), .Encrypted = EmbeddedResourceLoader.ax(2668) <> 0})
            toReturn.Add(New OptionModel With {.OptionName = "RegDataPriority", .OptionValue = "0", .Encrypted = EmbeddedResourceLoader.ax(2672) <> 0})
            Return toReturn
        End Get
    End Property
    ''' <summary>
    ''' Every member is Shared, so nothing needs an instance and this constructor does no work.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Each read returns a new list of 16 server parameters. Colour values mix hex codes with named
    ''' colours, so whatever reads them must accept both forms.
    ''' </summary>
    Public Shared ReadOnly Property DefaultServerParameters As List(Of ServerParameterModel)
        Get
            Dim toReturn As New List(Of ServerParameterModel)
            toReturn.Add(New ServerParameterModel With {.ParamName = "IPAddress", .ParamValue = "192.168.1.212"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "TCPPort", .ParamValue = "8081"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "Company", .ParamValue = "LorbeTro Soft Co.,Ltd"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "Developer", .ParamValue = "Sample Developer"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "ServerName", .ParamValue = "LorbeTro Proxy"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "IsSSL", .ParamValue = "0"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "RequestColor", .ParamValue = "#1d8348"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "OpLogColor", .ParamValue = "#17202a"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "ErrorColor", .ParamValue = "Red"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "UserInfoColor", .ParamValue = "#873600"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "RegisteredDataColor", .ParamValue = "#641e16"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "AttlogColor", .ParamValue = "#154360"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "CreateCmdColor", .ParamValue = "#424949"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "SendCmdColor", .ParamValue = "#0b5345"})
            toReturn.Add(New ServerParameterModel With {.ParamName = "ResultCmdColor", .ParamValue = "Maroon"})
            ' The value is a string, just like the port and SSL flag above it.
            toReturn.Add(New ServerParameterModel With {.ParamName = "LimitedCPU", .ParamValue = "80"})
            Return toReturn
        End Get
    End Property
    ''' <summary>
    ''' Each read returns a new list of 9 database parameters. DataType and ConnSQLType both default
    ''' to "0", which selects among the path and server entries that follow.
    ''' </summary>
    Public Shared ReadOnly Property DefaultDatabaseParameters As List(Of DatabaseParameterModel)
        Get
            Dim toReturn As New List(Of DatabaseParameterModel)
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "DataType", .ParamValue = "0"})
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "ConnSQLType", .ParamValue = "0"})
            ' A fixed absolute path, used as-is with no check that the file exists.
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "AccessDatabasePath", .ParamValue = "C:\LorbeTro\Mix3\Data\LorbeTroMix3.mdb"})
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "SQLLocalServer", .ParamValue = ".\SQLEXPRESS2008R2"})
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "SQLLocalDataName", .ParamValue = "LorbeTroMix3"})
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "SQLServer", .ParamValue = "dbhost.example\SQLEXPRESS2008R2"})
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "SQLUserID", .ParamValue = "sa"})
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "SQLPassword", .ParamValue = "<SQL_PASSWORD>"})
            toReturn.Add(New DatabaseParameterModel With {.ParamName = "SQLDataName", .ParamValue = "LorbeTroMix3"})
            Return toReturn
        End Get
    End Property
End Class
End Namespace
