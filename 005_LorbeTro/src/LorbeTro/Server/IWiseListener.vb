Imports System.Net.Sockets
Imports System.Threading

Namespace LorbeTro.Server
    ''' <summary>
    ''' OnContext is raised on a background thread, so handlers must not assume the caller's thread.
    ''' Stop clears IsListening first, which ends the accept chain.
    ''' </summary>
    Public Interface IWiseListener
        ''' <summary>
        ''' 侦听是否继续运行
        ''' </summary>
        ''' <returns></returns>
        Property IsListening As Boolean
        ''' <summary>
        ''' 侦听线程
        ''' </summary>
        ''' <returns></returns>
        Property NewThread As Thread
        ''' <summary>
        ''' 服务信息
        ''' </summary>
        ''' <returns></returns>
        Property ServerInfo As ServerInfomation
        ''' <summary>
        ''' 处理收到的HTTP请求
        ''' </summary>
        Event OnContext As EventHandler(Of ContextEventArgs)
        ''' <summary>
        ''' Reports the listener's errors to its host.
        ''' </summary>
        Event OnError As EventHandler(Of ErrorEventArgs)
        ''' <summary>
        ''' 停止监听
        ''' </summary>
        Sub [Stop]()
    End Interface
End Namespace
