Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading

Namespace LorbeTro.Server
    ''' <summary>
    ''' The WebSocket protocol (RFC 6455) over the connection of an upgrade request: the handshake
    ''' answer, then frames read on a background thread (text, binary, continuation, close, ping,
    ''' pong) and frames written by Send from any thread.
    ''' </summary>
    Partial Public MustInherit Class WebSocket

        Private ReadOnly _stream As Stream

        ''' <summary>
        ''' Takes over the request's connection and answers the handshake. Open, Message and Closed
        ''' happen on a background thread, so the caller's thread returns at once. The connection's
        ''' receive timeout stays only when ServerInfo.TimeOutWebsocket is set.
        ''' </summary>
        Protected Sub New(request As IHttpRequest)
            Me.Request = request
            syncRoot = New Object
            _stream = If(CType(request.SSlStream, Stream), request.Stream)
            If Not request.ServerInfo.TimeOutWebsocket Then request.SocketClient.ReceiveTimeout = 0
            ' The handshake answer goes out before the constructor returns, so that no frame sent
            ' from another thread can come before it.
            Dim answer = "HTTP/1.1 101 Switching Protocols" & vbCrLf & "Upgrade: websocket" & vbCrLf & "Connection: Upgrade" & vbCrLf &
                "Sec-WebSocket-Accept: " & CreateResponseKey(Request.Sec_WebSocket_Key) & vbCrLf & vbCrLf
            WriteBytes(Encoding.ASCII.GetBytes(answer))
            Dim reader As New Thread(AddressOf Me.Run) With {.IsBackground = True}
            reader.Start()
        End Sub

        ''' <summary>
        ''' Sends the text, UTF-8 encoded, as one frame with the given opcode (1 text, 2 binary).
        ''' </summary>
        Public Sub Send(data As String, opcode As Integer)
            WriteFrame(Encoding.UTF8.GetBytes(data), opcode)
        End Sub

        Private Shared Function ComputeSHA1(text As String) As Byte()
            Using sha = SHA1.Create()
                Return sha.ComputeHash(Encoding.ASCII.GetBytes(text))
            End Using
        End Function

        ''' <summary>
        ''' Raises Open, then reads frames until a close frame or an error;
        ''' fragments are joined into one Message. Closed is raised last in every case.
        ''' </summary>
        Private Sub Run()
            Try
                RaiseEvent Open(Me, EventArgs.Empty)
                Dim message As New MemoryStream
                Dim messageOpcode As Integer = 0
                Do
                    Dim head = ReadBytes(2)
                    Dim opcode = head(0) And &HF
                    Dim length As Long = head(1) And &H7F
                    If length >= 126 Then
                        Dim extended = ReadBytes(If(length = 126, 2, 8))
                        length = 0
                        For Each b In extended
                            length = (length << 8) Or b
                        Next
                    End If
                    Dim mask = If((head(1) And &H80) <> 0, ReadBytes(4), Nothing)
                    Dim payload = ReadBytes(CInt(length))
                    If mask IsNot Nothing Then
                        For i = 0 To payload.Length - 1
                            payload(i) = payload(i) Xor mask(i Mod 4)
                        Next
                    End If
                    Select Case opcode
                        Case 8
                            WriteFrame(payload, 8)
                            Exit Do
                        Case 9
                            WriteFrame(payload, 10)
                        Case 0, 1, 2
                            If opcode <> 0 Then messageOpcode = opcode
                            message.Write(payload, 0, payload.Length)
                            If (head(0) And &H80) <> 0 Then
                                Dim data = message.ToArray()
                                message.SetLength(0)
                                RaiseEvent Message(Me, New MessageEventArgs(If(messageOpcode = 1, Encoding.UTF8.GetString(data), Nothing), data))
                            End If
                    End Select
                Loop
            Catch ex As Exception
                RaiseEvent [Error](Me, New ErrorEventArgs(ex.Message, ex))
            Finally
                Request.Close()
                RaiseEvent Closed(Me, EventArgs.Empty)
            End Try
        End Sub

        Private Function ReadBytes(count As Integer) As Byte()
            Dim buffer(count - 1) As Byte
            Dim done = 0
            While done < count
                Dim read = _stream.Read(buffer, done, count - done)
                If read = 0 Then Throw New EndOfStreamException("The client closed the connection.")
                done += read
            End While
            Return buffer
        End Function

        ''' <summary>
        ''' Writes one final frame; the payload is masked only when IsMasking is set.
        ''' </summary>
        Private Sub WriteFrame(payload As Byte(), opcode As Integer)
            Dim frame As New MemoryStream
            Dim maskBit = If(IsMasking, &H80, 0)
            frame.WriteByte(CByte(&H80 Or opcode))
            If payload.Length < 126 Then
                frame.WriteByte(CByte(maskBit Or payload.Length))
            ElseIf payload.Length <= &HFFFF Then
                frame.WriteByte(CByte(maskBit Or 126))
                frame.WriteByte(CByte(payload.Length >> 8))
                frame.WriteByte(CByte(payload.Length And &HFF))
            Else
                frame.WriteByte(CByte(maskBit Or 127))
                For shift = 56 To 0 Step -8
                    frame.WriteByte(CByte((CLng(payload.Length) >> shift) And &HFF))
                Next
            End If
            If IsMasking Then
                Dim key(3) As Byte
                Using random = RandomNumberGenerator.Create()
                    random.GetBytes(key)
                End Using
                frame.Write(key, 0, 4)
                payload = payload.Select(Function(b, i) b Xor key(i Mod 4)).ToArray()
            End If
            frame.Write(payload, 0, payload.Length)
            WriteBytes(frame.ToArray())
        End Sub

        Private Sub WriteBytes(bytes As Byte())
            SyncLock syncRoot
                _stream.Write(bytes, 0, bytes.Length)
                _stream.Flush()
            End SyncLock
        End Sub

    End Class
End Namespace
