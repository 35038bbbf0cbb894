Imports System.Runtime.InteropServices
Imports System.Text

Friend Class NativeMethods
    ''' <summary>
    ''' 1024 is 0x400, the access bit for querying process information with OpenProcess.
    ''' </summary>
    Friend Const QueryInfoAccess As UInteger = 1024UI
    Friend Const ReadAccess As UInteger = 64UI
    Friend Const NoneValue As Integer = 0
    Private Shared _flag As Boolean

    <DllImport("kernel32.dll", EntryPoint:="SetLastError", ExactSpelling:=True)>
    Friend Shared Sub SetLastError(ByVal dwErrCode As UInteger)
    End Sub
    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", ExactSpelling:=True)>
    Friend Shared Function CloseHandle(ByVal hObject As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' Returns IntPtr.Zero on failure. Any nonzero handle must be released with CloseHandle.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="OpenProcess", ExactSpelling:=True)>
    Friend Shared Function OpenProcess(ByVal dwDesiredAccess As UInteger, ByVal bInherHandle As Integer, ByVal dwProcessId As UInteger) As IntPtr
    End Function
    <DllImport("kernel32.dll", EntryPoint:="GetCurrentProcessId", ExactSpelling:=True)>
    Friend Shared Function GetCurrentProcessId() As UInteger
    End Function

    ''' <summary>
    ''' SetLastError is True, so Marshal.GetLastWin32Error is meaningful after a zero return.
    ''' CharSet.Auto selects the wide-character form on Unicode systems.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="LoadLibrary", CharSet:=CharSet.Auto, SetLastError:=True)>
    Friend Shared Function LoadLibrary(ByVal dll As String) As IntPtr
    End Function
    ''' <summary>
    ''' GetProcAddress exists only in an ANSI form. These declarations share one entry point and
    ''' differ only in the delegate type the pointer is marshaled to, so each delegate must
    ''' match its target's signature exactly.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", CharSet:=CharSet.Ansi, ExactSpelling:=True)>
    Friend Shared Function GetProcAddress(ByVal hModule As IntPtr, ByVal procedureName As String) As QueryProcessInfoDelegate
    End Function
    <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", CharSet:=CharSet.Ansi, ExactSpelling:=True)>
    Friend Shared Function GetProcAddressDebugPort(ByVal hModule As IntPtr, ByVal procedureName As String) As QueryDebugPortDelegate
    End Function
    <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", CharSet:=CharSet.Ansi, ExactSpelling:=True)>
    Friend Shared Function GetProcAddressIsDebuggerPresent(ByVal hModule As IntPtr, ByVal procedureName As String) As IsDebuggerPresentDelegate
    End Function
    <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", CharSet:=CharSet.Ansi, ExactSpelling:=True)>
    Friend Shared Function GetProcAddressNoParameter(ByVal hModule As IntPtr, ByVal procedureName As String) As NoParameterDelegate
    End Function
    <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", CharSet:=CharSet.Ansi, ExactSpelling:=True)>
    Friend Shared Function GetProcAddressOutputDebugString(ByVal hModule As IntPtr, ByVal procedureName As String) As OutputDebugStringDelegate
    End Function
    <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", CharSet:=CharSet.Ansi, ExactSpelling:=True)>
    Friend Shared Function GetProcAddressEnumWindows(ByVal hModule As IntPtr, ByVal procedureName As String) As EnumWindowsDelegate
    End Function

    ''' <summary>
    ''' nMaxCount is the StringBuilder capacity in characters. The return is the number of
    ''' characters copied, or 0 on failure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetClassName", CharSet:=CharSet.Auto)>
    Friend Shared Function GetClassName(ByVal hWnd As IntPtr, ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Six pointer-sized fields in declared order, so Marshal.SizeOf is 48 in a 64-bit process
    ''' and 24 in a 32-bit one. The length argument must equal that size.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Class ProcessBasicInfo
        Friend ExitStatus As IntPtr
        Friend PebBaseAddress As IntPtr
        Friend AffinityMask As IntPtr
        Friend BasePriority As IntPtr
        Friend UniqueProcessId As IntPtr
        Friend InheritedFromUniqueProcessId As IntPtr
    End Class

    ''' <summary>
    ''' ProcessBasicInfo is a class, so it is passed as a pointer to its fields rather than
    ''' copied onto the stack.
    ''' </summary>
    Friend Delegate Function QueryProcessInfoDelegate(ByVal ProcessHandle As IntPtr, ByVal ProcessInformationClass As Integer, ByVal ProcessInformation As ProcessBasicInfo, ByVal ProcessInformationLength As UInteger, <Out> ByRef ReturnLength As UInteger) As Integer
    ''' <summary>
    ''' debugPort is a 4-byte buffer, so the length passed alongside it must be 4.
    ''' </summary>
    Friend Delegate Function QueryDebugPortDelegate(ByVal ProcessHandle As IntPtr, ByVal ProcessInformationClass As Integer, <Out> ByRef debugPort As UInteger, ByVal ProcessInformationLength As UInteger, <Out> ByRef ReturnLength As UInteger) As Integer
    Friend Delegate Function NoParameterDelegate() As Integer
    ''' <summary>
    ''' LPStr marshals the text as ANSI, so it matches only the ANSI form of the function.
    ''' </summary>
    Friend Delegate Sub OutputDebugStringDelegate(<MarshalAs(UnmanagedType.LPStr)> ByVal lpOutputString As String)
    Friend Delegate Function IsDebuggerPresentDelegate(ByVal hProcess As IntPtr, ByRef pbDebuggerPresent As Integer) As Integer
    ''' <summary>
    ''' Return nonzero to continue enumeration and zero to stop. The delegate instance must stay
    ''' referenced until the enumeration call returns.
    ''' </summary>
    Friend Delegate Function EnumWindowsCallback(ByVal wnd As IntPtr, ByVal lParam As IntPtr) As Integer
    Friend Delegate Function EnumWindowsDelegate(ByVal lpEnumFunc As EnumWindowsCallback, ByVal lParam As IntPtr) As Integer
End Class
