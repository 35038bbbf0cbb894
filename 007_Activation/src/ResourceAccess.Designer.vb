Option Strict On
Option Explicit On

Imports System

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module ResourceAccess

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LorbeTroProxyView.Resources", GetType(ResourceAccess).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend ReadOnly Property _0() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _00() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_00", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_000", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0000() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0000", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0001() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0001", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0002() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0002", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0003() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0003", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0004() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0004", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0005() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0005", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0006() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0006", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0007() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0007", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0008() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0008", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _0009() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_0009", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _001() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_001", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _002() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_002", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _003() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_003", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _004() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_004", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _005() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_005", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _006() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_006", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _007() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_007", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _008() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_008", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _009() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_009", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _05() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_05", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _06() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_06", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _07() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_07", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _08() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_08", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _09() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_09", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_1", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_2", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_3", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_4", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _5() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_5", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _6() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_6", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _7() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_7", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _8() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_8", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property _9() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_9", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property all() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("all", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property all16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("all16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property bulbOffline() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("bulbOffline", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property bulbOnline() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("bulbOnline", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property bulbPause() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("bulbPause", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property choosefingerbkg() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("choosefingerbkg", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property clipboard_paste() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("clipboard_paste", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property cmd() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("cmd", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property cmdUser() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("cmdUser", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property copy() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("copy", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property database() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("database", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property database16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("database16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property db() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("db", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property del16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("del16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property dev16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("dev16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property DownLoadAttlog() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DownLoadAttlog", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property edit24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("edit24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property enrolluser() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("enrolluser", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property file_delete() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("file_delete", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property find() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("find", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property find12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("find12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property find14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("find14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property finddev() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("finddev", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property home16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("home16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property icon() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icon", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property

    Friend ReadOnly Property Info() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Info", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property internet() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("internet", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property large_text() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("large_text", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property license16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("license16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property monitor() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("monitor", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property onoff() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("onoff", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property refresh12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("refresh12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property reload() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("reload", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property restart() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("restart", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property restartdev() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("restartdev", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property server16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("server16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property service() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("service", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property service20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("service20", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property setting() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("setting", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property start() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("start", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property stopped() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("stopped", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property switch_off() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("switch_off", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property switch_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("switch_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property text() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("text", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend ReadOnly Property userdownload() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("userdownload", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Module
