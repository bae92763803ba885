' Checks whether a given user name has a session on a server by calling the Windows Terminal
' Services API in wtsapi32 through P/Invoke. ListUsers opens a server handle and enumerates the
' sessions into a native array. It reads each record with PtrToStructure, queries that session's
' user name and compares it with the requested name. It then frees the array and closes the
' handle. OpenServer and CloseServer wrap the native open and close calls and must be used as a
' pair.
Imports System
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.DirectoryServices

Class USERSESSION
  ''' <summary>
  ''' The handle returned here must later be passed to CloseServer.
  ''' </summary>
  Public Shared Function OpenServer(ByVal Name As String) As IntPtr
    Dim ServerHandle As IntPtr = WTSOpenServer(Name)
    Return ServerHandle
  End Function

  Public Shared Sub CloseServer(ByVal ServerHandle As IntPtr)
    WTSCloseServer(ServerHandle)
  End Sub

  ''' <summary>
  ''' Members get implicit values counting up from 0, so their order decides which native state
  ''' number each one maps to.
  ''' </summary>
  Enum WTS_CONNECTSTATE_CLASS
    WTSActive
    WTSConnected
    WTSConnectQuery
    WTSShadow
    WTSDisconnected
    WTSIdle
    WTSListen
    WTSReset
    WTSDown
    WTSInit
  End Enum

  ''' <summary>
  ''' PtrToStructure reads this layout directly from native memory, and its marshaled size is the
  ''' stride used to walk the session array.
  ''' </summary>
  Private Structure WTS_SESSION_INFO
    Public SessionID As Integer

    <MarshalAs(UnmanagedType.LPStr)> _
    Public pWinStationName As String

    Public State As WTS_CONNECTSTATE_CLASS
  End Structure

  ''' <summary>
  ''' The value passed to the native query comes from position: WTSUserName is 5 and WTSDomainName
  ''' is 7.
  ''' </summary>
  Enum WTS_INFO_CLASS
    WTSInitialProgram
    WTSApplicationName
    WTSWorkingDirectory
    WTSOEMId
    WTSSessionId
    WTSUserName
    WTSWinStationName
    WTSDomainName
    WTSConnectState
    WTSClientBuildNumber
    WTSClientName
    WTSClientDirectory
    WTSClientProductId
    WTSClientHardwareId
    WTSClientAddress
    WTSClientDisplay
    WTSClientProtocolType
  End Enum


  <DllImport("wtsapi32.dll")> _
  Private Shared Function WTSOpenServer(<MarshalAs(UnmanagedType.LPStr)> ByVal pServerName As String) As IntPtr
  End Function

  <DllImport("wtsapi32.dll")> _
  Private Shared Sub WTSCloseServer(ByVal hServer As IntPtr)
  End Sub

  <DllImport("wtsapi32.dll")> _
  Private Shared Function WTSEnumerateSessions( _
    ByVal hServer As IntPtr, _
    <MarshalAs(UnmanagedType.U4)> ByVal Reserved As Integer, _
    <MarshalAs(UnmanagedType.U4)> ByVal Version As Integer, _
    ByRef ppSessionInfo As IntPtr, _
    <MarshalAs(UnmanagedType.U4)> ByRef pCount As Integer) As Integer
  End Function

  <DllImport("wtsapi32.dll")> _
  Private Shared Sub WTSFreeMemory(ByVal pMemory As IntPtr)
  End Sub

  <DllImport("Wtsapi32.dll")> _
  Private Shared Function WTSQuerySessionInformation(ByVal hServer As IntPtr, ByVal sessionId As Integer, ByVal wtsInfoClass As WTS_INFO_CLASS, ByRef ppBuffer As IntPtr, ByRef pBytesReturned As UInt32) As Boolean
  End Function

  ''' <summary>
  ''' Checks every session, even after a match, and returns True if any session's user name matches.
  ''' It stays False when enumeration fails or nothing matches.
  ''' </summary>
  Public Shared Function ListUsers(ByVal ServerName As String, ByRef UserNametoCheck As String) As Boolean

    Dim ServerHandle As IntPtr = IntPtr.Zero
    Dim UserNames As New List(Of String)()

    ' Open the servers default sessions list.
    ServerHandle = OpenServer(ServerName)

    ListUsers = False

    Try
      Dim ppSessionInfo As IntPtr = IntPtr.Zero
      Dim lpBuffer As IntPtr = IntPtr.Zero
      Dim ppDomainBuffer As IntPtr = IntPtr.Zero
      Dim pCount As Integer = 0
      ' A nonzero return means success, and pCount then holds the number of records.
      Dim intReturn As Integer = WTSEnumerateSessions(ServerHandle, 0, 1, ppSessionInfo, pCount)

      Dim dataSize As Integer = Marshal.SizeOf(GetType(WTS_SESSION_INFO))
      ' The pointer is held as a 64-bit integer so it can be advanced by dataSize. For example,
      ' record 2 starts at base + 2 × dataSize.
      Dim current As Int64 = ppSessionInfo.ToInt64()
      Dim bytes_returned As UInt32 = 0

      If intReturn <> 0 Then
        Dim i As Integer
        For i = 0 To pCount - 1
          Dim x As Object = Marshal.PtrToStructure(CType(current, IntPtr), GetType(WTS_SESSION_INFO))
          Dim str As WTS_SESSION_INFO = CType(x, WTS_SESSION_INFO)

          current += dataSize

          WTSQuerySessionInformation(ServerHandle, str.SessionID, WTS_INFO_CLASS.WTSUserName, lpBuffer, bytes_returned)
          WTSQuerySessionInformation(ServerHandle, str.SessionID, WTS_INFO_CLASS.WTSDomainName, ppDomainBuffer, bytes_returned)

          ' Lowercasing both sides makes the comparison case-insensitive, so "Admin" matches
          ' "admin".
          If UserNametoCheck.ToLower = Marshal.PtrToStringAnsi(lpBuffer).ToLower Then
            ListUsers = True
          End If
        Next i
        ' The enumeration array is freed only when enumeration reported success.
        WTSFreeMemory(ppSessionInfo)
      End If
    Finally
      ' Finally closes the handle even if marshaling throws partway through the loop.
      CloseServer(ServerHandle)
    End Try
  End Function
End Class
