' Stand-in for the ArpLookup package (not served here): looks an address up in this machine's ARP
' table, /proc/net/arp. Only the member that 006 LANHelper calls.
Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation

Namespace ArpLookup
    Public NotInheritable Class Arp
        ''' <summary>
        ''' The hardware address the ARP table holds for ip, or Nothing where it holds none.
        ''' </summary>
        Public Shared Function Lookup(ip As IPAddress) As PhysicalAddress
            If Not File.Exists("/proc/net/arp") Then Return Nothing
            ' IP address  HW type  Flags  HW address  Mask  Device
            For Each line In File.ReadLines("/proc/net/arp").Skip(1)
                Dim fields = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If fields.Length >= 4 AndAlso fields(0) = ip.ToString() AndAlso fields(3) <> "00:00:00:00:00:00" Then
                    Return PhysicalAddress.Parse(fields(3).Replace(":", "-").ToUpperInvariant())
                End If
            Next
            Return Nothing
        End Function
    End Class
End Namespace
