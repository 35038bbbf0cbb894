' Accepts TCP connections on the configured address and port and hands each parsed HTTP request to
' OnContext subscribers. The constructor starts a background thread that retries binding once a
' second until it succeeds. After that, each AcceptCallback arms the next accept in its Finally
' block while IsListening is True. Accepted sockets pass through a locked client queue to one
' worker thread, which builds an HttpRequest per socket and queues successful ones for a
' dispatcher thread that raises OnContext. Failures are reported through OnError instead of being
' thrown.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports LorbeTro.Utils
Imports Core

Namespace LorbeTro.Server
    Partial Public Class WiseListener
        Implements IWiseListener
        ''' <summary>
        ''' 侦听线程
        ''' </summary>
        Private _newThread As Thread
        ''' <summary>
        ''' 侦听是否继续运行
        ''' </summary>
        Private _isListening As Boolean
        ''' <summary>
        ''' 服务信息
        ''' </summary>
        Private _serverInfo As ServerInfomation

        ''' <summary>
        ''' 异步 TCP 服务器对象
        ''' </summary>
        Private _server As SocketServer

        ''' <summary>
        ''' Set by AcceptCallback when it starts a ProcessConnectionRequest thread. The worker
        ''' clears it inside _connectionLock once it finds _clientQueue empty, so the next accepted
        ''' socket starts a new worker.
        ''' </summary>
        Private _isProcessingConnections As Boolean

        ''' <summary>
        ''' Guards _clientQueue together with the empty check that clears _isProcessingConnections.
        ''' </summary>
        Private _connectionLock As New Object
        Private _dispatchLock As New Object
        ''' <summary>
        ''' Guards _contextQueue and _isDispatching together. Without it, a context enqueued just
        ''' after the dispatcher saw an empty queue could wait until the next request arrives.
        ''' </summary>
        Private _contextLock As New Object
        ''' <summary>
        ''' True while a ProcessContext thread is running; cleared by that thread under _contextLock
        ''' when the queue runs dry.
        ''' </summary>
        Private _isDispatching As Boolean
        ''' <summary>
        ''' 客户端连接集合
        ''' </summary>
        Private _contextQueue As New Queue(Of ListenerContext)

        ''' <summary>
        ''' Sockets that have been accepted but not yet parsed, filled from accept-callback threads.
        ''' </summary>
        Private _clientQueue As New Queue(Of Socket)


        ''' <summary>
        ''' 处理收到的HTTP请求
        ''' </summary>
        Public Event OnContext As EventHandler(Of ContextEventArgs) Implements IWiseListener.OnContext

        ''' <summary>
        ''' Reports the listener's errors to its host, on the listener's own threads.
        ''' </summary>
        Public Event OnError As EventHandler(Of ErrorEventArgs) Implements IWiseListener.OnError

        ''' <summary>
        ''' Creates the listener for the given settings and starts its listening thread.
        ''' </summary>
        Public Sub New(serverInfo As ServerInfomation)
            ' ServerInfo and IsListening must be set before the thread starts, because Start reads
            ' both at once.
            Me.ServerInfo = serverInfo
            Me.IsListening = True
            ' A background thread, so a listener still retrying its bind does not keep the process
            ' alive.
            Me.NewThread = New Thread(AddressOf Me.Start) With {.IsBackground = True}
            Me.NewThread.Start()
        End Sub

        ''' <summary>
        ''' Raises OnError on whichever thread hit the error, so handlers may run on accept-callback
        ''' or worker threads.
        ''' </summary>
        Private Sub ErrorReporting(message As String)
            RaiseEvent OnError(Me, New ErrorEventArgs(message))
        End Sub

        ''' <summary>
        ''' Makes a single attempt to build a new SocketServer and arm one accept. It reports a
        ''' failure but, unlike Start, does not retry.
        ''' </summary>
        Private Sub Accept()
            Dim ip As IPAddress = IPAddress.Parse(Me.ServerInfo.IPAddress)
            Dim ipe As IPEndPoint = New IPEndPoint(ip, Me.ServerInfo.Port)
            '设置监听的默认参数（TCP协议，本地IP，本地端口默认值）
            Me._server = New SocketServer(Me.ServerInfo.BufferSize, Me.ServerInfo.ReceiveTimeout, Me.ServerInfo.SendTimeout)
            Try
                '异步接收客户端连接请求 
                '使用IP端点绑定侦听的地址和端口
                Me._server.Bind(ipe) '使用IP端点绑定侦听的地址和端口
                ' Allows up to 10 pending connections.
                Me._server.Listen(10)  '开始侦听 
                ' Passes the server itself as AsyncState, so the callback ends the accept on the
                ' same instance that began it.
                Me._server.BeginAccept(New AsyncCallback(AddressOf Me.AcceptCallback), Me._server)
            Catch ex As Exception
                Me.ErrorReporting("WiseServer Error:Listen:error port:[" & Me.ServerInfo.Port.ToString & "]:" & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' 开始侦听线程
        ''' </summary>
        Private Sub Start()
            ' On each failed attempt the half-built server is closed and the thread waits one
            ' second. For example, a busy port is reported every second until it frees up or Stop
            ' clears IsListening.
            While Me.IsListening
                Dim ip As IPAddress = IPAddress.Parse(Me.ServerInfo.IPAddress)
                Dim ipe As IPEndPoint = New IPEndPoint(ip, Me.ServerInfo.Port)
                '设置监听的默认参数（TCP协议，本地IP，本地端口默认值）
                Me._server = New SocketServer(Me.ServerInfo.BufferSize, Me.ServerInfo.ReceiveTimeout, Me.ServerInfo.SendTimeout)
                Try
                    '异步接收客户端连接请求 
                    '使用IP端点绑定侦听的地址和端口
                    Me._server.Bind(ipe) '使用IP端点绑定侦听的地址和端口
                    Me._server.Listen(10)  '开始侦听 
                    Me._server.BeginAccept(New AsyncCallback(AddressOf Me.AcceptCallback), Me._server)
                    ' Once the first accept is armed the thread ends; AcceptCallback arms every
                    ' later accept.
                    Exit While
                Catch ex As Exception
                    Me.ErrorReporting("WiseServer Error:Listen:error port:[" & Me.ServerInfo.Port.ToString & "]:" & ex.Message)
                    Me._server.Close()
                    Thread.Sleep(1000)
                End Try
            End While
        End Sub

        ''' <summary>
        ''' 开始异步接收连接(BeginAccept方法接受后的回应)
        ''' </summary>
        Private Sub AcceptCallback(ar As IAsyncResult)
            Dim Listener As SocketServer = Nothing
            Try
                ' With ServerInfo cleared, the Finally block also skips re-arming, so the accept
                ' chain stops here.
                If Me.ServerInfo Is Nothing Then Exit Sub
                Listener = ar.AsyncState
                ' If EndAccept throws, for example because the server was closed, control goes to
                ' the Catch block, which closes and releases the server.
                Dim Client As Socket = Listener.EndAccept(ar)
                SyncLock Me._connectionLock
                    Me._clientQueue.Enqueue(Client)
                End SyncLock
                ' Starts a worker only when none is marked as running; a running worker picks up
                ' this socket from the queue.
                If Not Me._isProcessingConnections Then
                    Me._isProcessingConnections = True
                    Dim nThread = New Thread(AddressOf Me.ProcessConnectionRequest)
                    nThread.IsBackground = True
                    nThread.Start()
                End If
            Catch ex As Exception
                If Listener IsNot Nothing Then
                    Try
                        Listener.Close()
                        ' Released, so that Finally builds a new server in Accept.
                        Me._server = Nothing
                        Me.ErrorReporting("WiseServer Error:AcceptCallback1:" & Me.ServerInfo.Port.ToString & "]error:" & ex.Message & " NowCPU=" & WseShared.CpuUsageTotal & " LimitedCPU=" & WseShared.LimitedCPU)
                    Catch ex1 As Exception
                        Me.ErrorReporting("WiseServer Error:AcceptCallback2:" & Me.ServerInfo.Port.ToString & "]error:" & ex1.Message & " NowCPU=" & WseShared.CpuUsageTotal & " LimitedCPU=" & WseShared.LimitedCPU)
                    End Try
                End If
                ' Waits one second after a failure before Finally re-arms, so repeated errors are
                ' spaced out.
                Thread.Sleep(1000)
            Finally
                ' Runs after every callback, whether it succeeded or failed. This is what keeps
                ' accepting while IsListening is True. Stop clears IsListening first, so the
                ' chain ends there.
                If Me.ServerInfo IsNot Nothing Then
                    If Me.IsListening Then
                        ' If Stop has already released the server, Accept builds a new one.
                        If Me._server Is Nothing Then
                            Me.Accept()
                        Else
                            Try
                                ' Listen is called again before each new BeginAccept on the
                                ' existing server.
                                Me._server.Listen(10)  '开始侦听 
                                Me._server.BeginAccept(New AsyncCallback(AddressOf Me.AcceptCallback), Me._server)
                            Catch ex As Exception
                                Me.ErrorReporting("WiseServer Error:AcceptCallback:3:" & ex.Message)
                            End Try
                        End If
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Takes one socket at a time under the lock and parses it outside the lock, so
        ''' AcceptCallback can keep enqueueing while a request is read.
        ''' </summary>
        Private Sub ProcessConnectionRequest()
            Try
                While Me._connectionLock IsNot Nothing
                    Dim client As Socket = Nothing
                    SyncLock Me._connectionLock
                        If Me._clientQueue Is Nothing OrElse Me._clientQueue.Count = 0 Then
                            ' Clearing the flag inside the same lock as the empty check means a
                            ' socket enqueued afterwards sees False and starts a new worker.
                            Me._isProcessingConnections = False
                            Exit While
                        End If
                        client = Me._clientQueue.Dequeue
                    End SyncLock
                    Dim context As New ListenerContext
                    context.Request = New HttpRequest(client, Me.ServerInfo)
                    ' Only requests the HttpRequest constructor marked successful reach OnContext;
                    ' the rest are closed below.
                    If context.Request.IsSuccess Then
                        context.IsSuccess = context.Request.IsSuccess
                        context.ErrStr = context.Request.ExMessage
                        context.ServerInfo = Me.ServerInfo
                        SyncLock Me._contextLock
                            Me._contextQueue.Enqueue(context)
                            ' Starts the dispatcher if none is running. Otherwise the running
                            ' dispatcher dequeues this context in a later pass.
                            If Not Me._isDispatching Then
                                Me._isDispatching = True
                                Dim nThread = New Thread(AddressOf Me.ProcessContext)
                                nThread.IsBackground = True
                                nThread.Start()
                            End If
                        End SyncLock
                    Else
                        context.Request.Close()
                    End If
                End While
            Catch ex As Exception
                ' The exception ends this worker's loop; it waits one second after reporting it.
                Me.ErrorReporting("WiseServer Error:ProcessConnectionRequest:" & ex.Message)
                Thread.Sleep(1000)
            End Try
        End Sub

        ''' <summary>
        ''' The outer loop restarts the inner one after an exception, so a failing handler costs
        ''' only that context and a 10 ms pause. The thread ends through Exit Sub once the queue is
        ''' empty.
        ''' </summary>
        Private Sub ProcessContext()
            While Me._contextLock IsNot Nothing
                Try
                    While True
                        Dim context As ListenerContext = Nothing
                        SyncLock Me._contextLock
                            If Me._contextQueue Is Nothing Then Exit Sub
                            If Me._contextQueue.Count = 0 Then
                                Me._isDispatching = False
                                Exit Sub
                            End If
                            context = Me._contextQueue.Dequeue
                        End SyncLock
                        If context IsNot Nothing Then
                            ' Runs handlers one at a time on this thread, so a slow handler delays
                            ' every context queued behind it.
                            RaiseEvent OnContext(Me, New ContextEventArgs(context))
                        End If
                    End While
                Catch ex As Exception
                    Me.ErrorReporting("WiseListener.ProcessContext:" & ex.Message)
                    Thread.Sleep(10)
                End Try
            End While
        End Sub

        ''' <summary>
        ''' Clears IsListening first, so a pending AcceptCallback's Finally does not re-arm. It then
        ''' aborts the listening thread, which may still be retrying its bind, and closes the
        ''' server. A second call returns at once.
        ''' </summary>
        Public Sub [Stop]() Implements IWiseListener.Stop
            If Not Me.IsListening Then Exit Sub
            Me.IsListening = False
            Me.NewThread.Abort()
            Me.NewThread = Nothing
            If Me._server IsNot Nothing Then
                Me._server.Close()
                Me._server = Nothing
            End If
        End Sub

        ''' <summary>
        ''' 侦听是否继续运行
        ''' </summary>
        ''' <returns></returns>
        Public Property IsListening As Boolean Implements IWiseListener.IsListening
            Get
                Return Me._isListening
            End Get
            Set(value As Boolean)
                Me._isListening = value
            End Set
        End Property
        ''' <summary>
        ''' 侦听线程
        ''' </summary>
        ''' <returns></returns>
        Public Property NewThread As Thread Implements IWiseListener.NewThread
            Get
                Return Me._newThread
            End Get
            Set(value As Thread)
                Me._newThread = value
            End Set
        End Property
        ''' <summary>
        ''' 服务信息
        ''' </summary>
        ''' <returns></returns>
        Public Property ServerInfo As ServerInfomation Implements IWiseListener.ServerInfo
            Get
                Return Me._serverInfo
            End Get
            Set(value As ServerInfomation)
                Me._serverInfo = value
            End Set
        End Property
    End Class
End Namespace
