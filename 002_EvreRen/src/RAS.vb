#Region "Imports"
Imports System.Runtime.InteropServices
Imports System.ComponentModel
#End Region

Public Class RAS

#Region "Variables"

    Private rasConnectionsAmount As Integer

#End Region

#Region "Constants"

    Private Const MAX_PATH As Integer = 260
    Private Const RAS_MaxDeviceType As Integer = 16
    Private Const RAS_MaxPhoneNumber As Integer = 128
    Private Const RAS_MaxEntryName As Integer = 256
    Private Const RAS_MaxDeviceName As Integer = 128
    Private Const RAS_Connected As Integer = &H2000

#End Region

#Region "Structures"

    <StructLayoutAttribute(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Structure RASCONN

#Region "Variables"

        Public dwSize As Integer
        Public hrasconn As IntPtr

        ''' <summary>
        ''' Each length adds one for the terminating null, so the fixed buffers and
        ''' Marshal.SizeOf match the native structure.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=RAS_MaxEntryName + 1)> Public szEntryName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=RAS_MaxDeviceType + 1)> Public szDeviceType As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=RAS_MaxDeviceName + 1)> Public szDeviceName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Public szPhonebook As String
        Public dwSubEntry As Integer

#End Region

    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure RASCONNSTATUS

#Region "Variables"

        Public dwSize As Integer
        Public rasconnstate As Integer
        Public dwError As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=RAS_MaxDeviceType + 1)> _
        Public szDeviceType As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=RAS_MaxDeviceName + 1)> _
        Public szDeviceName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=RAS_MaxDeviceName + 1)> Public szPhoneNumber As String

#End Region

    End Structure

#End Region

#Region "Functions"

    <DllImport("wininet.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function InternetGetConnectedState(ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean
    End Function

    <DllImport("rasapi32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function RasEnumConnections( _
<[In](), Out()> ByVal lprasconn() As RASCONN, ByRef lpcb As Integer, _
ByRef lpcConnections As Integer) As Integer
    End Function

    <DllImport("rasapi32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function RasHangUp( _
ByVal hRasConn As IntPtr) As UInteger
    End Function

    <DllImport("RASAPI32", SetLastError:=True, CharSet:=CharSet.Auto)> _
Private Shared Function RasGetConnectStatus( _
    ByVal hrasconn As IntPtr, _
    ByRef lprasconnstatus As RASCONNSTATUS) As Integer
    End Function

#End Region

#Region "Procedures"

    Public Function GetRasConnections() As RASCONN()
        Dim rasConnList(RAS_MaxEntryName - 1) As RASCONN
        rasConnList.Initialize()
        ' RAS reads dwSize from the first element only, to tell which structure layout the
        ' caller uses, so the other elements need no size set.
        rasConnList(0).dwSize = Marshal.SizeOf(GetType(RASCONN))
        Dim myId As Integer
        ' This is the buffer size in bytes for all 256 entries, that is, 256 times the
        ' structure size.
        Dim lpcb As Integer = rasConnList(0).dwSize * rasConnList.Length

        ' This call also fills rasConnectionsAmount, which Disconnect and IsConnected depend
        ' on. The array is always 256 long, and only the first rasConnectionsAmount entries
        ' hold connections.
        myId = RasEnumConnections(rasConnList, lpcb, rasConnectionsAmount)

        ' The function returns its error code directly, so that value, not the last Win32
        ' error, goes into the exception.
        If myId <> 0 Then
            'an error occured.
            Throw New Win32Exception(myId)
        End If
        Return rasConnList
    End Function

    Public Sub Disconnect()
        Dim rasConns() As RASCONN = GetRasConnections()
        Dim rasConnItem As RASCONN
        ' With no active connections the count is zero and the loop does not run.
        For i As Integer = 0 To (rasConnectionsAmount - 1)
            rasConnItem = rasConns(i)
            If rasConnItem.hrasconn = IntPtr.Zero Then
            Else
                RasHangUp(rasConnItem.hrasconn)
            End If
        Next
    End Sub

    Public Sub Connect()
    End Sub

    Public Function IsConnected() As Boolean
        Dim rasConns() As RASCONN = GetRasConnections()
        Dim rasConnItem As RASCONN
        Dim rasConnStat As New RASCONNSTATUS
        ' This is set once before the loop and is reused on every call in it.
        rasConnStat.dwSize = Marshal.SizeOf(GetType(RASCONNSTATUS))
        Dim myId As Integer

        For i As Integer = 0 To (rasConnectionsAmount - 1)
            rasConnItem = rasConns(i)
            myId = RasGetConnectStatus(rasConnItem.hrasconn, rasConnStat)
            If myId <> 0 Then
                'error
                Throw New Win32Exception(myId)
            End If
            ' The first connection found in the connected state ends the search.
            If rasConnStat.rasconnstate = RAS_Connected Then
                Return True
            End If
        Next
        ' This is also reached when there are no connections at all.
        Return False
    End Function

#End Region

End Class
