' Finds other hosts on the local network, checks TCP ports, and works out the address range to
' scan. GetAllDevicesOnLAN reads the IPv4-to-physical address table through GetIpNetTable and
' keeps only the private-range entries that answer a ping. ScanAllDevicesOnLAN instead walks every
' address in a range string like the one GetIPRange returns, pinging each address and looking up
' its MAC. GetIPRange builds that string from one address and the mask GetNetMaskAddress picks,
' with GetIPStart and GetIPEnd doing the byte masking. IsPortOpen, PortAvailable and
' GetAvailableIPAddress stand alone, and the module keeps no fields between calls.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace LorbeTro.Utils
    Public Module LANHelper

        ' Routine to find physical address *************************************************
        <StructLayout(LayoutKind.Sequential)>
        Public Structure MIB_IPNETROW
            ''' <summary>
            ''' Field order and sizes match one row of the table GetIpNetTable fills: index, address
            ''' length, eight physical-address bytes, IPv4 address and type, 24 bytes in all, which
            ''' is the stride used to step through the buffer.
            ''' </summary>
            <MarshalAs(UnmanagedType.U4)>
            Public dwIndex As Integer
            <MarshalAs(UnmanagedType.U4)>
            Public dwPhysAddrLen As Integer
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte0 As Byte
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte1 As Byte
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte2 As Byte
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte3 As Byte
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte4 As Byte
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte5 As Byte
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte6 As Byte ' not used
            <MarshalAs(UnmanagedType.U1)>
            Public MacByte7 As Byte ' not used
            ''' <summary>
            ''' Holds the IPv4 address in network byte order, so on a little-endian machine
            ''' BitConverter.GetBytes gives its octets in their usual order, e.g. 192.168.1.5.
            ''' </summary>
            <MarshalAs(UnmanagedType.U4)>
            Public dwAddr As Integer
            <MarshalAs(UnmanagedType.U4)>
            Public dwType As Integer
        End Structure


        ''' <summary>
        ''' Called twice: with a zero pointer it only writes the needed buffer size into pdwSize,
        ''' and with a buffer it fills the table, sorted because bOrder is True, returning 0 on
        ''' success.
        ''' </summary>
        <DllImport("IpHlpApi.dll")>
        Private Function GetIpNetTable(pIpNetTable As IntPtr, <MarshalAs(UnmanagedType.U4)> ByRef pdwSize As Integer, bOrder As Boolean) As Integer
        End Function

        Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122

        Public Function GetAllDevicesOnLAN() As Dictionary(Of IPAddress, PhysicalAddress)
            ' IP and correspondent MAC address
            Dim result = New Dictionary(Of IPAddress, PhysicalAddress)()
            ' Number of bytes needed.
            Dim AddrLength As Integer = Nothing
            ' The return value is ignored because this call is made only to learn the size.
            GetIpNetTable(IntPtr.Zero, AddrLength, True)
            ' The list of addresses, GetIpNetTable populates this.
            Dim ptrMacAddrBuffer As IntPtr = IntPtr.Zero
            Try
                ' If allocation throws, ptrMacAddrBuffer is still IntPtr.Zero, and FreeCoTaskMem
                ' in Finally does nothing for a zero pointer.
                ptrMacAddrBuffer = Marshal.AllocCoTaskMem(AddrLength)
                ' Get the list of physical addresses.
                Dim returnValue As Integer = GetIpNetTable(ptrMacAddrBuffer, AddrLength, True)
                ' Make sure call to GetIpNetTable was successfull
                If returnValue <> 0 Then Throw New Exception(String.Format("Unable to retrieve network table. Error code {0}", returnValue))
                ' Get the number of entries
                Dim entries As Integer = Marshal.ReadInt32(ptrMacAddrBuffer)
                ' buffer We will use to copy the data from the IntPtr
                Dim currentBuffer As IntPtr = New IntPtr(ptrMacAddrBuffer.ToInt64() + Marshal.SizeOf(GetType(Int32)))
                ' Will hold all the table rows
                Dim tRows As MIB_IPNETROW() = New MIB_IPNETROW(entries - 1) {}
                ' Copy each table row to our MIB_IPNETROW structure
                For index As Integer = 0 To entries - 1
                    ' Rows start after the 4-byte entry count, so row n sits at offset 4 + n × 24;
                    ' row 2, for example, is at byte 52. With zero entries the array is empty and
                    ' the result stays empty.
                    tRows(index) = CType(Marshal.PtrToStructure(New IntPtr(currentBuffer.ToInt64() + index * Marshal.SizeOf(GetType(MIB_IPNETROW))), GetType(MIB_IPNETROW)), MIB_IPNETROW)
                Next

                Dim localAddress = New PhysicalAddress(New Byte(5) {0, 0, 0, 0, 0, 0})
                Dim broadcastAddress = New PhysicalAddress(New Byte(5) {255, 255, 255, 255, 255, 255})

                For Each row As MIB_IPNETROW In tRows
                    Dim ip = New IPAddress(BitConverter.GetBytes(row.dwAddr))
                    Dim macAddress = New Byte(5) {}
                    macAddress(0) = row.MacByte0
                    macAddress(1) = row.MacByte1
                    macAddress(2) = row.MacByte2
                    macAddress(3) = row.MacByte3
                    macAddress(4) = row.MacByte4
                    macAddress(5) = row.MacByte5
                    Dim physicalAddress = New PhysicalAddress(macAddress)
                    ' A row survives only if its MAC is neither all zeros nor all 0xFF and its IP
                    ' passes isPrivateIP.
                    If (Not physicalAddress.Equals(localAddress)) AndAlso (Not physicalAddress.Equals(broadcastAddress)) AndAlso isPrivateIP(ip) = True Then

                        Dim strMac As String = Tranfer.ToString(physicalAddress, ":")
                        ' Rows whose MAC text contains this sequence are dropped before any ping
                        ' is sent.
                        If strMac.Contains("00:17:61") Then
                            Continue For
                        End If
                        ' If several rows share an IP, the first one that answers is kept; a row
                        ' that did not answer leaves a later row with the same IP free to be
                        ' pinged again.
                        If Not result.ContainsKey(ip) Then
                            Dim pingSender = New System.Net.NetworkInformation.Ping()
                            Dim reply As PingReply = pingSender.Send(ip)
                            pingSender.Dispose()

                            ' A row counts as a device only when the ping succeeds; an exception
                            ' from Send leaves the method, with Finally still freeing the buffer.
                            If reply.Status = System.Net.NetworkInformation.IPStatus.Success Then
                                result.Add(ip, physicalAddress)
                            End If
                        End If
                    End If
                Next
            Finally
                Marshal.FreeCoTaskMem(ptrMacAddrBuffer)
            End Try

            Return result
        End Function

        Private Function isPrivateIP(ip As IPAddress) As Boolean
            Dim isPrivate = False

            If ip.IsIPv6Multicast = False Then
                Dim firstByte As Byte = ip.GetAddressBytes()(0)
                Dim secondByte As Byte = ip.GetAddressBytes()(1)
                ' The private ranges: 10.0.0.0/8, 172.16.0.0/12 and 192.168.0.0/16.
                If Not (firstByte = 10 OrElse (firstByte = 172 AndAlso secondByte >= 16 AndAlso secondByte <= 31) OrElse (firstByte = 192 AndAlso secondByte = 168)) Then

                Else
                    isPrivate = True
                End If
            End If

            Return isPrivate
        End Function

#Region "port open check"
        ''' <summary>
        ''' Makes up to retry connect attempts, each waiting at most timeout ms, with a pause of
        ''' timeout ms before every attempt after the first. With retry 3 and timeout 500 the worst
        ''' case is 500 + 2 × (500 + 500) = 2500 ms. A retry of 0 or less returns False without
        ''' trying.
        ''' </summary>
        Public Function IsPortOpen(host As String, port As Integer, timeout As Integer, retry As Integer) As Boolean
            Dim retryCount As Integer = 0

            Dim allNetworkInterfaces As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
            Dim t1 As NetworkInterface
            For Each t1 In allNetworkInterfaces
                Dim physicalAddress As PhysicalAddress = t1.GetPhysicalAddress()
            Next


            While retryCount < retry
                If retryCount > 0 Then
                    Thread.Sleep(timeout)
                End If
                Try
                    Using tcpClient = New TcpClient()
                        'try to connect (wait 'timeout' specific time), then sleep and retry
                        Dim retValAsync As IAsyncResult = tcpClient.BeginConnect(host, port, Nothing, Nothing)
                        Dim flag As Boolean = retValAsync.AsyncWaitHandle.WaitOne(timeout)
                        If flag = True Then
                            ' A refused connect makes WaitOne return True but EndConnect throw,
                            ' and the empty Catch turns that, like a failed host lookup, into one
                            ' failed attempt.
                            tcpClient.EndConnect(retValAsync)
                            Return True
                        End If
                        ' No answer within timeout: the connect still pending is dropped with the
                        ' client, so this attempt takes timeout ms and no longer.
                        tcpClient.Close()
                    End Using
                Catch
                Finally
                    ' Runs on every path, including the early Return True, so each attempt is
                    ' counted exactly once.
                    retryCount = retryCount + 1
                End Try
            End While
            Return False
        End Function

#End Region


        ''' <summary>
        ''' Maps the MAC of each up Ethernet or Wi-Fi interface, as PhysicalAddress.ToString writes
        ''' it (hex digits with no separators), to that interface's first IPv4 address. Interfaces
        ''' with no IPv4 address are skipped, and Add throws ArgumentException if two interfaces
        ''' give the same MAC text.
        ''' </summary>
        Public Function GetAvailableIPAddress() As Dictionary(Of String, String)
            Dim ipAddresses As New Dictionary(Of String, String)()

            Dim nics As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
            Dim activeNICs As List(Of NetworkInterface) = nics.Where(Function(n) (n.NetworkInterfaceType = NetworkInterfaceType.Ethernet OrElse n.NetworkInterfaceType = NetworkInterfaceType.Wireless80211) AndAlso n.OperationalStatus = OperationalStatus.Up).ToList()
            For Each nic As NetworkInterface In activeNICs
                Dim macAddress As String = nic.GetPhysicalAddress().ToString()
                Dim ipAddress As String = GetNICIP(nic)
                If (Not Check.IsNullOrEmpty(macAddress)) AndAlso (Not Check.IsNullOrEmpty(ipAddress)) Then
                    ipAddresses.Add(macAddress, ipAddress)
                End If
            Next

            Return ipAddresses
        End Function

        ''' <summary>
        ''' Returns the first IPv4 unicast address in the interface's own order, or Nothing when it
        ''' has only IPv6 addresses.
        ''' </summary>
        Private Function GetNICIP(nic As NetworkInterface) As String
            For Each ip In nic.GetIPProperties().UnicastAddresses
                If ip.Address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                    Return ip.Address.ToString()
                End If
            Next
            Return Nothing
        End Function

#Region "PortAvailable"
        Public Function PortAvailable(myPort As Integer) As Boolean
            If myPort <= 1024 OrElse myPort > 65535 Then
                Return False
            End If
            Dim properties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
            Dim listeners As TcpConnectionInformation() = properties.GetActiveTcpConnections()
            Dim element As TcpConnectionInformation
            For Each element In listeners
                If element.LocalEndPoint.Port = myPort Then
                    Return False
                End If
            Next

            Dim End_Point As IPEndPoint() = properties.GetActiveTcpListeners()
            Dim element1 As IPEndPoint
            For Each element1 In End_Point
                If element1.Port = myPort Then
                    Return False
                End If
            Next

            Dim udp_End_Point As IPEndPoint() = properties.GetActiveUdpListeners()
            Dim element2 As IPEndPoint
            For Each element2 In udp_End_Point
                If element2.Port = myPort Then
                    Return False
                End If
            Next
            Return True
        End Function
#End Region
        ' =========================================================================================
        Public Function ScanAllDevicesOnLAN(IPRange As String) As Dictionary(Of IPAddress, PhysicalAddress)
            ' IP and correspondent MAC address
            Dim result = New Dictionary(Of IPAddress, PhysicalAddress)()

            ' IPRange must be two addresses joined by "-", as GetIPRange returns. Without a "-",
            ' splitted(1) throws IndexOutOfRangeException, and text that is not an address makes
            ' Parse throw FormatException.
            Dim splitted As String() = Split(IPRange, "-")

            Dim ipStart As Byte() = System.Net.IPAddress.Parse(splitted(0)).GetAddressBytes()
            Dim ipEnd As Byte() = System.Net.IPAddress.Parse(splitted(1)).GetAddressBytes()

            Dim start As UInteger = System.BitConverter.ToUInt32(ipStart.Reverse().ToArray(), 0)
            Dim [end] As UInteger = System.BitConverter.ToUInt32(ipEnd.Reverse().ToArray(), 0)

            For i As UInteger = start To [end]
                ' The same reversal turns the counter back into network-order bytes.
                Dim ip As System.Net.IPAddress = New System.Net.IPAddress(System.BitConverter.GetBytes(i).Reverse().ToArray())
                ' Each address costs one ping of up to 100 ms, so a /24 with no hosts can take
                ' about 25.6 s.
                Dim macAddress As PhysicalAddress = GetMACAddress(ip)
                ' GetMACAddress returns Nothing for every address that did not answer;
                ' Check.IsNullOrEmpty decides which results are passed over.
                If Check.IsNullOrEmpty(macAddress) Then
                    Continue For
                End If

                Dim strMac As String = Tranfer.ToString(macAddress, ":")
                ' The same MAC-text filter as in GetAllDevicesOnLAN.
                If strMac.Contains("00:17:61") Then
                    Continue For
                End If

                If result.ContainsKey(ip) Then
                    Continue For
                End If

                result.Add(ip, macAddress)
            Next

            Return result
        End Function

        ''' <summary>
        ''' The 100 ms ping gates the lookup: ArpLookup.Arp.Lookup is reached only for addresses
        ''' that replied.
        ''' </summary>
        Private Function GetMACAddress(addr As IPAddress) As PhysicalAddress
            Dim pingSender = New Ping()
            Dim timeout As Integer = 100
            Dim reply As PingReply = pingSender.Send(addr, timeout)
            pingSender.Dispose()

            If reply.Status = IPStatus.Success Then
                Return ArpLookup.Arp.Lookup(addr)
            Else
                Return Nothing
            End If
        End Function

#Region "ip range"
        Public Function GetIPRange(IP As String) As String
            Dim maskAddress As String = GetNetMaskAddress(IP)
            Dim ipStart As String = GetIPStart(IP, maskAddress)
            Dim ipEnd As String = GetIPEnd(IP, maskAddress)
            Return ipStart & "-" & ipEnd
        End Function

        Private Function GetNetMaskAddress(IP As String) As String
            Dim FirstOctet = GetFirstOctet(IP)
            ' Classes A and B take a /24 too: their whole /8 or /16, pinged one address after
            ' another, would take days or hours to scan.
            If FirstOctet >= 0 AndAlso FirstOctet <= 127 Then
                Return "255.255.255.0"
            ElseIf FirstOctet >= 128 AndAlso FirstOctet <= 191 Then
                Return "255.255.255.0"
            ElseIf FirstOctet >= 192 AndAlso FirstOctet <= 223 Then
                Return "255.255.255.0"
            Else
                Return "0.0.0.0"
            End If
        End Function

        ''' <summary>
        ''' Parse throws FormatException on text that is not an address; for an IPv6 string this
        ''' returns the first of its 16 bytes.
        ''' </summary>
        Private Function GetFirstOctet(IP As String) As UInteger
            Dim firstOctet As UInteger
            Dim ipAddress As IPAddress = System.Net.IPAddress.Parse(IP)
            Dim ipBytes As Byte() = ipAddress.GetAddressBytes()
            firstOctet = ipBytes(0)
            Return firstOctet
        End Function

        Private Function GetIPStart(IP As String, maskStr As String) As String
            Dim maskAddress As Byte() = System.Net.IPAddress.Parse(maskStr).GetAddressBytes()
            Dim ipAddress As Byte() = System.Net.IPAddress.Parse(IP).GetAddressBytes()
            Dim beginIP As Byte() = System.BitConverter.GetBytes(System.BitConverter.ToUInt32(ipAddress, 0) And System.BitConverter.ToUInt32(maskAddress, 0))
            Dim beginIpAddress As System.Net.IPAddress = New System.Net.IPAddress(beginIP)
            Return beginIpAddress.ToString()
        End Function


        Private Function GetIPEnd(IP As String, maskStr As String) As String
            Dim ipAddress As Byte() = System.Net.IPAddress.Parse(IP).GetAddressBytes()
            Dim maskAddress As Byte() = System.Net.IPAddress.Parse(maskStr).GetAddressBytes()

            ' An IPv6 address (16 bytes) set against the 4-byte mask fails this check.
            If ipAddress.Length <> maskAddress.Length Then
                Throw New ArgumentException("Lengths of IP address and subnet mask do not match.")
            End If

            Dim broadcastAddress As Byte() = New Byte(ipAddress.Length - 1) {}
            For i As Integer = 0 To broadcastAddress.Length - 1
                broadcastAddress(i) = CType((ipAddress(i) Or (maskAddress(i) Xor 255)), Byte)
            Next
            Return New System.Net.IPAddress(broadcastAddress).ToString()
        End Function
#End Region

    End Module
End Namespace
