Imports System
Imports System.Net
Imports System.Runtime.InteropServices


Public Class Ping
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> Private Structure ICMP_OPTIONS
        Dim Ttl As Byte
        Dim Tos As Byte
        Dim Flags As Byte
        Dim OptionsSize As Byte
        Dim OptionsData As IntPtr
    End Structure
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> Private Structure ICMP_ECHO_REPLY
        Dim Address As Integer
        Dim Status As Integer
        Dim RoundTripTime As Integer
        Dim DataSize As Short
        Dim Reserved As Short
        Dim DataPtr As IntPtr
        Dim Options As ICMP_OPTIONS
        ''' <summary>
        ''' The 250-character inline buffer sizes the reply so the echoed data fits.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=250)> Dim Data As String
    End Structure

    Private Declare Function IcmpCreateFile Lib "iphlpapi.dll" () As IntPtr
    Private Declare Function IcmpCloseHandle Lib "iphlpapi.dll" (ByVal handle As IntPtr) As Boolean
    Private Declare Function IcmpSendEcho Lib "iphlpapi.dll" (ByVal icmpHandle As IntPtr, ByVal destinationAddress As Integer, ByVal requestData As String, ByVal requestSize As Integer, ByRef requestOptions As ICMP_OPTIONS, ByRef replyBuffer As ICMP_ECHO_REPLY, ByVal replySize As Integer, ByVal timeout As Integer) As Integer
    Public Function SendEcho(ByVal IP As System.Net.IPAddress) As Integer
        Dim Options As ICMP_OPTIONS = Nothing
        Dim IcmpReply As ICMP_ECHO_REPLY = Nothing
        
        Dim IcmpFile As IntPtr = IcmpCreateFile()
        ' Reading the network-order bytes as an Int32 keeps their layout in memory, as
        ' IcmpSendEcho expects; only four bytes are read, so pass an IPv4 address.
        Dim NumericIP As Integer = BitConverter.ToInt32(IP.GetAddressBytes(), 0)
        Dim RequestData As String = "x"
        Options.Ttl = 255
        ' Waits at most 30 ms; returns the reply count, 0 on timeout or failure.
        Dim Replies As Integer = IcmpSendEcho(IcmpFile, NumericIP, RequestData, RequestData.Length, Options, IcmpReply, Marshal.SizeOf(IcmpReply), 30)
        IcmpCloseHandle(IcmpFile)
        If Replies > 0 AndAlso IcmpReply.Status <> 0 Then Return 0
        Return Replies
    End Function
End Class
