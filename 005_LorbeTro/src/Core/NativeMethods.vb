Imports System.Runtime.InteropServices
Imports System.Text

Namespace Core
    ''' <summary>
    ''' P/Invoke declarations for kernel32 and user32, plus delegate shapes for functions resolved
    ''' at runtime through GetProcAddress.
    ''' </summary>
    Friend Class NativeMethods

#Region "Constants"

        Friend Const MaxBufferLength As UInteger = 1024UI
        Friend Const DefaultChunkSize As UInteger = 64UI
        Friend Const NoFlags As Integer = &H0
        Private Shared _initialized As Boolean
#End Region

#Region "Unmanaged Functions"

        <DllImport("kernel32.dll", EntryPoint:="SetLastError", ExactSpelling:=True)>
        Friend Shared Sub SetLastError(errorCode As UInteger)
        End Sub

        ''' <summary>
        ''' Each handle returned by OpenProcess has to be released here, or it stays open for the
        ''' life of the process.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="CloseHandle", ExactSpelling:=True)>
        Friend Shared Function CloseHandle(hObject As IntPtr) As Integer
        End Function

        <DllImport("kernel32.dll", EntryPoint:="OpenProcess", ExactSpelling:=True)>
        Friend Shared Function OpenProcess(desiredAccess As UInteger, inheritHandle As Integer, processId As UInteger) As IntPtr
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetCurrentProcessId", ExactSpelling:=True)>
        Friend Shared Function GetCurrentProcessId() As UInteger
        End Function

        ''' <summary>
        ''' SetLastError:=True lets Marshal.GetLastWin32Error explain why a call returned
        ''' IntPtr.Zero.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="LoadLibrary", CharSet:=CharSet.Auto, SetLastError:=True)>
        Friend Shared Function LoadLibrary(lpFileName As String) As IntPtr
        End Function

        ''' <summary>
        ''' The GetProcAddress declarations share one native entry point and differ only in the
        ''' delegate they marshal to. The name passed must match that delegate's signature, or
        ''' calling it corrupts the stack.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", ExactSpelling:=True, CharSet:=CharSet.Ansi)>
        Friend Shared Function GetProcAddress(hModule As IntPtr, lpProcName As String) As NtQueryInformationProcessDelegate
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", ExactSpelling:=True, CharSet:=CharSet.Ansi)>
        Friend Shared Function GetProcAddressQueryDebugPort(hModule As IntPtr, lpProcName As String) As NtQueryDebugPortDelegate
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", ExactSpelling:=True, CharSet:=CharSet.Ansi)>
        Friend Shared Function GetProcAddressDebuggerPresent(hModule As IntPtr, lpProcName As String) As CheckRemoteDebuggerPresentDelegate
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", ExactSpelling:=True, CharSet:=CharSet.Ansi)>
        Friend Shared Function GetProcAddressIntResult(hModule As IntPtr, lpProcName As String) As IntResultDelegate
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", ExactSpelling:=True, CharSet:=CharSet.Ansi)>
        Friend Shared Function GetProcAddressOutputDebugString(hModule As IntPtr, lpProcName As String) As OutputDebugStringDelegate
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetProcAddress", ExactSpelling:=True, CharSet:=CharSet.Ansi)>
        Friend Shared Function GetProcAddressEnumWindows(hModule As IntPtr, lpProcName As String) As EnumWindowsDelegate
        End Function

        ''' <summary>
        ''' nMaxCount must not exceed the builder's capacity; returns the copied length, or 0 on
        ''' failure.
        ''' </summary>
        <DllImport("user32.dll", EntryPoint:="GetClassName", CharSet:=CharSet.Auto)>
        Friend Shared Function GetClassName(wnd As IntPtr, lpClassName As StringBuilder, nMaxCount As Integer) As Integer
        End Function
#End Region

        ''' <summary>
        ''' Sequential layout matches the native PROCESS_BASIC_INFORMATION: six pointer-sized
        ''' fields, 48 bytes in a 64-bit process and 24 in a 32-bit one. Being a class, it is passed
        ''' by reference.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Friend Class ProcessBasicInformation
            Friend _reserved1 As IntPtr
            Friend _pebBaseAddress As IntPtr
            Friend _reserved2First As IntPtr
            Friend _reserved2Second As IntPtr
            Friend _uniqueProcessId As IntPtr
            Friend _inheritedFromProcessId As IntPtr
        End Class


        ''' <summary>
        ''' ProcessInformationLength must equal the marshalled size of ProcessBasicInformation. The
        ''' result is an NTSTATUS, where 0 means success.
        ''' </summary>
        Friend Delegate Function NtQueryInformationProcessDelegate(ProcessHandle As IntPtr, ProcessInformationClass As Integer, ProcessInformation As ProcessBasicInformation,
            ProcessInformationLength As UInteger, <Out> ByRef ReturnLength As UInteger) As Integer
        Friend Delegate Function NtQueryDebugPortDelegate(ProcessHandle As IntPtr, ProcessInformationClass As Integer, <Out> ByRef debugPort As UInteger,
            ProcessInformationLength As UInteger, <Out> ByRef ReturnLength As UInteger) As Integer
        Friend Delegate Function IntResultDelegate() As Integer
        Friend Delegate Sub OutputDebugStringDelegate(<MarshalAs(UnmanagedType.LPStr)> lpOutputString As String)
        ''' <summary>
        ''' pbDebuggerPresent receives nonzero when a debugger is attached; a zero return means the
        ''' call failed.
        ''' </summary>
        Friend Delegate Function CheckRemoteDebuggerPresentDelegate(hProcess As IntPtr, ByRef pbDebuggerPresent As Integer) As Integer
        ''' <summary>
        ''' Return nonzero to keep enumerating and zero to stop. The delegate must stay referenced
        ''' until EnumWindows returns.
        ''' </summary>
        Friend Delegate Function WindowEnumProc(wnd As IntPtr, lParam As IntPtr) As Integer
        Friend Delegate Function EnumWindowsDelegate(lpEnumFunc As WindowEnumProc, lParam As IntPtr) As Integer

    End Class
End Namespace
