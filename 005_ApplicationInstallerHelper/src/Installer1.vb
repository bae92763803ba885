' Runs as an installer class for filtering software: install events add one certificate file from
' the System folder to seven local-machine certificate stores, and uninstall events remove it
' again and undo the per-user restrictions the software stored. On uninstall, BeforeUninstall
' kills the software's processes and then walks every account row in the database. For each
' account it checks which restriction tables have rows, enables the backup and restore privileges,
' loads that account's NTUSER.DAT under HKEY_USERS, deletes or resets the restriction values
' there, and unloads the file. Shared Boolean fields carry the lookup results from the Get methods
' into Registry_Entry, and strKeyName and gUserName carry the account name, so these calls must
' run in the order GetUsers uses. AfterUninstall removes the certificate once more and schedules
' deletion of a fixed folder through a batch file that deletes itself.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ComponentModel
Imports System.Security.Cryptography.X509Certificates


<System.ComponentModel.RunInstallerAttribute(True)> Public Class Installer1
    Inherits System.Configuration.Install.Installer

    ''' <summary>
    ''' Loaded when the installer object is built. If DORMELIA.cer is not in the System folder, the
    ''' constructor throws and no install step runs.
    ''' </summary>
    Dim certificate As X509Certificate2 = New X509Certificate2(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\DORMELIA.cer")
    ''' <summary>
    ''' All seven stores are in LocalMachine, so opening them ReadWrite needs administrative rights;
    ''' without them, Open throws and the install and uninstall helpers swallow the error.
    ''' </summary>
    Private trustedPublisherStore As X509Store = New X509Store(StoreName.TrustedPublisher, StoreLocation.LocalMachine)
    Private trustedPublisherStorePeople As X509Store = New X509Store(StoreName.TrustedPeople, StoreLocation.LocalMachine)
    Private trustedPublisherStoreRoot As X509Store = New X509Store(StoreName.Root, StoreLocation.LocalMachine)
    Private trustedPublisherStoreAuthRoot As X509Store = New X509Store(StoreName.AuthRoot, StoreLocation.LocalMachine)
    Private trustedPublisherStoreCA As X509Store = New X509Store(StoreName.CertificateAuthority, StoreLocation.LocalMachine)
    Private trustedPublisherStoreMy As X509Store = New X509Store(StoreName.My, StoreLocation.LocalMachine)
    Private trustedPublisherStoreAddressBook As X509Store = New X509Store(StoreName.AddressBook, StoreLocation.LocalMachine)

    ''' <summary>
    ''' Shared with every database lookup below; BeforeUninstall sets its strAppPath before any
    ''' query runs.
    ''' </summary>
    Dim c As New Common
    Dim dt As New DataTable("UsrReportSchedule")
    ''' <summary>
    ''' Set True only when GetUsers finishes its account loop without an exception escaping.
    ''' </summary>
    Dim Status As Boolean = False
    ''' <summary>
    ''' These four flags are filled by the Get methods for one account at a time and read by
    ''' Registry_Entry for that same account. GetUsers resets them before each account, because the
    ''' Get methods only ever set them True.
    ''' </summary>
    Dim bProgramAccess As Boolean = False
    Dim bComputerInternetAccess As Boolean = False
    Dim bLockoutUser As Boolean = False
    Dim bAdvanced As Boolean = False

    Dim bRegistryHive As Boolean = False
    Dim bInUse As Boolean = False
    Dim bUninstall As Boolean = False
    ''' <summary>
    ''' Result of the last RegLoadKey call; Registry_Entry only touches HKEY_USERS when this is
    ''' True.
    ''' </summary>
    Dim bPathFound As Boolean = False

    Dim dtDBUsers As New DataTable("UsrAccountMaster")
    Dim dtUsrProgramAccessMaster As New DataTable("UsrProgramAccessMaster")
    Dim dtComputerInternetAccess As New DataTable("UsrComp_InternetUsageSpecMaster")
    Dim dtLockoutUser As New DataTable("UsrLockOut")
    Dim dtAdvancedRestriction As New DataTable("UsrWindowsConfigRestriction")

    ''' <summary>
    ''' The login name from the current database row; RollbackFirefoxSettings and Disable_explorer
    ''' read it.
    ''' </summary>
    Dim gUserName As String
    Dim gSiteEnablePWD As String

    'VARIABLE DELECRATION
    Private Const HKEY_USERS As UInt32 = &H80000003UI
    ''' <summary>
    ''' The name under HKEY_USERS where the current account's hive is loaded. RegEnable reads this
    ''' field, not a parameter, so it must hold the same name Registry_Entry received.
    ''' </summary>
    Private strKeyName As String
    Private MyToken As IntPtr
    ' Names of the SE_BACKUP_NAME and SE_RESTORE_NAME privileges
    Private Const SE_RESTORE_NAME As String = "SeRestorePrivilege"
    ''' <summary>
    ''' RegLoadKey and RegUnLoadKey need both of these privileges enabled in the caller's token;
    ''' Load_hv enables them.
    ''' </summary>
    Private Const SE_BACKUP_NAME As String = "SeBackupPrivilege"
    'MANAGE PERMISSION
    Private Const TOKEN_ADJUST_PRIVLEGES As UInt32 = &H20
    ''' <summary>
    ''' Token access rights: adjust privileges (&amp;H20) and query (&amp;H8), combined with Or when
    ''' the token is opened.
    ''' </summary>
    Private Const TOKEN_QUERY As UInt32 = &H8
    Private Const SE_PRIVILEGE_ENABLED As UInt32 = &H2


    'LoadHive _________________________________________
    ' Structure used for storing information about a privilege
    Private Structure LUID
        Private lowPart As UInteger
        Private highPart As Integer
    End Structure

    ' Structure used for storing information about a set of privileges
    Private Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As UInteger
        Public Privileges As LUID_AND_ATTRIBUTES

        ''' <summary>
        ''' Gives the marshalled byte size, which is passed as BufferLength to
        ''' AdjustTokenPrivileges.
        ''' </summary>
        Public Function Size() As Integer
            Return Marshal.SizeOf(Me)
        End Function
    End Structure

    ' Structure used for enabling an individual privilege
    Private Structure LUID_AND_ATTRIBUTES
        Public luid As LUID
        Public attributes As UInteger
    End Structure

    ''' <summary>
    ''' TP1 enables the restore privilege and TP2 the backup privilege, in two separate calls.
    ''' </summary>
    Private TP1 As TOKEN_PRIVILEGES
    Private TP2 As TOKEN_PRIVILEGES
    'Load_hv___________________________________________________
    Private hBlob As IntPtr

#Region "Manage Privileges load_reg"
    <DllImport("kernel32")> _
    Private Shared Function GetCurrentProcess() As IntPtr
    End Function

    <DllImport("kernel32")> _
    Private Shared Function CloseHandle(ByVal hObject As IntPtr) As Integer
    End Function

    <DllImport("advapi32", EntryPoint:="OpenProcessToken", SetLastError:=True)> _
    Private Shared Function OpenProcessToken(ProcessHandle As IntPtr, DesiredAccess As UInt32, ByRef TokenHandle As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The Ansi string marshalling here matches the ANSI entry points the runtime resolves for
    ''' these names.
    ''' </summary>
    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function LookupPrivilegeValue(lpSystemName As String, lpName As String, ByRef lpLuid As LUID) As Integer
    End Function
    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function AdjustTokenPrivileges(TokenHandle As IntPtr, DisableAllPrivileges As Integer,
     ByRef NewState As TOKEN_PRIVILEGES, BufferLength As Integer, ByRef PreviousState As TOKEN_PRIVILEGES, ByRef ReturnLength As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns 0 on success and a Win32 error code otherwise; load_reg maps that to bPathFound.
    ''' </summary>
    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function RegLoadKey(hKey As UInt32, lpSubKey As String, lpFile As String) As Integer
    End Function

    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function RegUnLoadKey(hKey As UInt32, lpSubKey As String) As Integer
    End Function

#End Region


    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'Installer1
        '

    End Sub

    ''' <summary>
    ''' AfterInstall, BeforeInstall and Committed all call InstallCertificate, so a store that
    ''' failed on one attempt gets another chance on the next.
    ''' </summary>
    Private Sub Installer1_AfterInstall(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterInstall
        InstallCertificate()

    End Sub

    Private Sub Installer1_BeforeInstall(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeInstall
        ' Chr(13) + Chr(10) is a carriage return and line feed, so the notice shows on three
        ' lines.
        Dim msg As String = "Child Safe software has been developed to protect users from the dangers of the internet," + Chr(13) + Chr(10) + "however no access control software can be effective 100% of the time and despite rigorous"
        msg += Chr(13) + Chr(10) + " controls there may be still be occasions when inappropriate materials may be accessed."

        Dim AccessKey As MsgBoxResult = MsgBox(msg, MsgBoxStyle.SystemModal + MsgBoxStyle.Information, "Child Safe Solutions")
        ' Only OK installs the certificate now; any other answer runs the rollback handler, which
        ' removes the certificate from every store.
        If AccessKey = MsgBoxResult.Ok Then
            InstallCertificate()
        Else
            Installer1_AfterRollback(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Runs after the whole installation is committed; the message only informs the user and its
    ''' result is not used.
    ''' </summary>
    Private Sub Installer1_Committed(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles Me.Committed

        InstallCertificate()
        Dim msg As String = ""
        msg = "Child Safe Solutions has been installed sucessfully."
        msg += Chr(13) + Chr(10) + Chr(13) + Chr(10) + "PLEASE NOTE THAT FILTERING IS NOT ACTIVE UNTIL YOU HAVE REGISTERED CHILD SAFE"
        msg += Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Please proceed to register Child Safe Solutions by launching the software using the shortcut created on your desktop."
        Dim AccessKey As MsgBoxResult = MsgBox(msg, MsgBoxStyle.MsgBoxHelp, "Child Safe Solutions")
    End Sub

    Private Sub Installer1_AfterRollback(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterRollback
        UnInstallCertificate()
    End Sub

    ''' <summary>
    ''' DIR is read from the installer context parameters, which hold the values passed to the
    ''' custom action; it must be set before frmUninstall_Load, whose database lookups go through c.
    ''' </summary>
    Private Sub Installer1_BeforeUninstall(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeUninstall
        Dim strAppPath As String = Me.Context.Parameters("DIR")
        c.strAppPath = strAppPath
        ' Restrictions are undone first, while the database is still reachable; the certificate is
        ' removed afterwards.
        frmUninstall_Load()
        UnInstallCertificate()
    End Sub

    ''' <summary>
    ''' Removes the certificate store by store in a fixed order. The first exception, for example
    ''' from a store that cannot be opened, ends the sequence silently, so later stores keep the
    ''' certificate. Finally closes all seven, including ones never opened.
    ''' </summary>
    Private Sub UnInstallCertificate()
        Try
            trustedPublisherStore.Open(OpenFlags.ReadWrite)
            trustedPublisherStore.Remove(certificate)
            trustedPublisherStoreAddressBook.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreAddressBook.Remove(certificate)
            trustedPublisherStoreAuthRoot.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreAuthRoot.Remove(certificate)
            trustedPublisherStoreRoot.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreRoot.Remove(certificate)
            trustedPublisherStorePeople.Open(OpenFlags.ReadWrite)
            trustedPublisherStorePeople.Remove(certificate)
            trustedPublisherStoreCA.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreCA.Remove(certificate)
            trustedPublisherStoreMy.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreMy.Remove(certificate)
        Catch ex As Exception
        Finally
            trustedPublisherStore.Close()
            trustedPublisherStorePeople.Close()
            trustedPublisherStoreRoot.Close()
            trustedPublisherStoreAuthRoot.Close()
            trustedPublisherStoreCA.Close()
            trustedPublisherStoreMy.Close()
            trustedPublisherStoreAddressBook.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the same certificate to seven stores in order. An exception at any store skips the
    ''' stores after it and is swallowed, so the installation continues either way. Finally closes
    ''' every store, including ones this call never opened.
    ''' </summary>
    Private Sub InstallCertificate()
        Try
            trustedPublisherStore.Open(OpenFlags.ReadWrite)
            trustedPublisherStore.Add(certificate)
            trustedPublisherStorePeople.Open(OpenFlags.ReadWrite)
            trustedPublisherStorePeople.Add(certificate)
            trustedPublisherStoreRoot.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreRoot.Add(certificate)
            trustedPublisherStoreAuthRoot.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreAuthRoot.Add(certificate)
            trustedPublisherStoreCA.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreCA.Add(certificate)
            trustedPublisherStoreMy.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreMy.Add(certificate)
            trustedPublisherStoreAddressBook.Open(OpenFlags.ReadWrite)
            trustedPublisherStoreAddressBook.Add(certificate)
        Catch ex As Exception
        Finally
            trustedPublisherStore.Close()
            trustedPublisherStorePeople.Close()
            trustedPublisherStoreRoot.Close()
            trustedPublisherStoreAuthRoot.Close()
            trustedPublisherStoreCA.Close()
            trustedPublisherStoreMy.Close()
            trustedPublisherStoreAddressBook.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the process token so RegLoadKey and RegUnLoadKey can run. It opens the token, looks
    ''' up the restore and backup privilege LUIDs, and enables each with its own
    ''' AdjustTokenPrivileges call. Any failure throws Win32Exception, which ends the loop in
    ''' GetUsers for all remaining accounts.
    ''' </summary>
    Private Sub Load_hv()
        'PROVIDING READ/WRITE PERMISSION TO ACCESS REGISTRY
        Dim luidRestore As LUID
        Dim luidBackup As LUID
        Dim tp1Old As TOKEN_PRIVILEGES
        Dim returnLength As Integer
        Dim ret As Integer

        ' gUserName must be set by GetUsers before this call.
        strKeyName = gUserName

        ' With False, unload_reg skips RegUnLoadKey and only clears hBlob, so nothing is unloaded
        ' here.
        unload_reg(strKeyName, False)
        Dim curProcess As IntPtr = GetCurrentProcess()
        ret = OpenProcessToken(curProcess, TOKEN_ADJUST_PRIVLEGES Or TOKEN_QUERY, MyToken)
        If ret = 0 Then
            Throw New Win32Exception
        End If

        ' vbNullString asks for the privilege value on the local system.
        ret = LookupPrivilegeValue(vbNullString, SE_RESTORE_NAME, luidRestore)
        If ret = 0 Then
            Throw New Win32Exception
        End If

        ret = LookupPrivilegeValue(vbNullString, SE_BACKUP_NAME, luidBackup)
        If ret = 0 Then
            Throw New Win32Exception
        End If

        TP1.PrivilegeCount = 1
        TP1.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP1.Privileges.luid = luidRestore

        ' Make the first call
        returnLength = 0
        ' tp1Old receives the previous state; the second call reuses it and overwrites the first
        ' result, which is never read.
        ret = AdjustTokenPrivileges(MyToken, 0, TP1, TP1.Size, tp1Old, returnLength)
        If ret = 0 Then
            Throw New Win32Exception
        End If

        TP2.PrivilegeCount = 1
        TP2.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP2.Privileges.luid = luidBackup

        ret = AdjustTokenPrivileges(MyToken, 0, TP2, TP2.Size, tp1Old, returnLength)
        ' The token is closed before ret is checked, so the handle is released even when the
        ' second call fails.
        CloseHandle(MyToken)
        'Load Hive
        bRegistryHive = True
        If ret = 0 Then
            Throw New Win32Exception
        End If

    End Sub

    Private Sub Disable(path As String, disable As Boolean, names As String, message As String, ip_path As String, strKeyName As String)
        load_reg(ip_path, strKeyName)
        Dim ntuser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
        Dim isdisable As Microsoft.Win32.RegistryKey = ntuser.CreateSubKey(path)

        If disable Then
            isdisable.SetValue(names, 1, Microsoft.Win32.RegistryValueKind.DWord)
        End If

        isdisable.Close()
        ntuser.Close()
        unload_reg(strKeyName, True)
    End Sub

    Private Sub Enable(path As String, disable As Boolean, names As String, message As String, ip_path As String, strKeyName As String)
        load_reg(ip_path, strKeyName)
        Dim ntuser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
        Dim isdisable As Microsoft.Win32.RegistryKey = ntuser.CreateSubKey(path)

        If disable Then
            isdisable.SetValue(names, 0, Microsoft.Win32.RegistryValueKind.DWord)
        End If


        isdisable.Close()
        ntuser.Close()
        unload_reg(strKeyName, True)
    End Sub

    ''' <summary>
    ''' Loads a hive file under HKEY_USERS\strKeyName. A non-zero result, for example when the file
    ''' does not exist or is already loaded by a logged-on session, only clears bPathFound instead
    ''' of throwing.
    ''' </summary>
    Private Sub load_reg(ip_path As String, strKeyName As String)
        Dim ret As Integer

        ' Now load in the hive

        ret = RegLoadKey(HKEY_USERS, strKeyName, ip_path)

        If Not ret = 0 Then
            bPathFound = False
        Else
            bPathFound = True
        End If

    End Sub

    ''' <summary>
    ''' With enable False nothing is unloaded; with True a failed RegUnLoadKey throws. Every
    ''' RegistryKey opened under the hive must be closed before that call, or the unload fails
    ''' because the hive is still in use.
    ''' </summary>
    Private Sub unload_reg(strKeyName As String, enable As Boolean)
        Dim ret As Integer

        If enable Then

            ret = RegUnLoadKey(HKEY_USERS, strKeyName)

            If Not ret = 0 Then
                Throw New Win32Exception
            End If
        End If

        hBlob = Nothing

    End Sub

    Private Sub DisableUAC(ByRef isDisable As Boolean)
        Try
            'Key Path
            'HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System
            Dim StrLoc As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System"
            'Register User Interface Key
            Dim hklmreg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine 'Get the HKLM
            Dim regkey As Microsoft.Win32.RegistryKey = hklmreg.OpenSubKey(StrLoc, True) 'Open the HKLM subkey with read/write access

            If isDisable Then
                'Value to set: EnableLUA
                'Type: Reg_Dword
                'Value Data: 0
                regkey.SetValue("EnableLUA", 0, Microsoft.Win32.RegistryValueKind.DWord)
            Else
                'Value to set: EnableLUA
                'Type: Reg_Dword
                'Value Data: 1
                regkey.SetValue("EnableLUA", 1, Microsoft.Win32.RegistryValueKind.DWord)
            End If
            regkey.Close()
            hklmreg.Close()
        Catch ex As Exception
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Kills the software's processes only when one is found running, then undoes every account's
    ''' restrictions through UninstallDormelia.
    ''' </summary>
    Private Sub frmUninstall_Load()

        bInUse = IsFileBusy()
        bUninstall = True

        If bUninstall Then
            If bInUse = True Then TerminateProcess()
            UninstallDormelia()
        End If

    End Sub

    Sub UninstallDormelia()

        GetUsers()

    End Sub


    ''' <summary>
    ''' Undoes the software's changes for every account stored in UsrAccountMaster. Errors in the
    ''' startup entries and in the Firefox step are swallowed per account. An exception from Load_hv
    ''' or Registry_Entry leaves the loop, skips the remaining accounts and leaves Status False.
    ''' </summary>
    Public Sub GetUsers()
        Try
            Call RemoveStartupLink
        Catch ex As Exception

        End Try

        Try

            Dim sqlstr As String = "SELECT * FROM UsrAccountMaster"
            ' The rows are read through c, whose strAppPath BeforeUninstall set; an empty table
            ' skips the loop and still sets Status.
            dtDBUsers = c.CreateDataTable(sqlstr, dtDBUsers.TableName)
            If dtDBUsers.Rows.Count > 0 Then
                Dim intRow As Integer
                For intRow = 0 To dtDBUsers.Rows.Count - 1
                    gUserName = dtDBUsers.Rows(intRow).Item("UsrLogInName").ToString.Trim
                    Dim FireFoxUserProfilesDir As String
                    Dim UserName As String
                    Dim gUserName1 As String

                    Try
                        FireFoxUserProfilesDir = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                        UserName = "\" + Environment.UserName.ToString + "\"
                        gUserName1 = "\" + gUserName.ToString + "\"
                        ' Swaps the running user's name inside the roaming AppData path. For
                        ' example, running user "owner" and row "child" turn
                        ' C:\Users\owner\AppData\Roaming into
                        ' C:\Users\child\AppData\Roaming\Mozilla\Firefox\Profiles. If the path
                        ' does not contain "\owner\", nothing is replaced and the running user's
                        ' own profiles are processed instead.
                        FireFoxUserProfilesDir = FireFoxUserProfilesDir.Replace(UserName, gUserName1) + "\Mozilla\Firefox\Profiles"
                        RollbackFirefoxSettings(FireFoxUserProfilesDir)
                    Catch ex As Exception

                    End Try


                    ' The running account is skipped because its NTUSER.DAT is already loaded by
                    ' its logon, so RegLoadKey could not load it a second time.
                    If gUserName.ToString.Trim <> Environment.UserName.ToString.Trim Then
                        ' Flags from the previous account would otherwise carry over, since the
                        ' Get methods never set them back to False.
                        bProgramAccess = False : bComputerInternetAccess = False : bLockoutUser = False : bAdvanced = False

                        Call GetProgramAccess(gUserName)
                        Call GetComputerInternetAccess(gUserName)
                        Call GetLockoutUser(gUserName)
                        Call GetAdvancedRestriction(gUserName)

                        ' The hive is loaded only when at least one restriction table has rows for
                        ' this account; otherwise its registry is left untouched.
                        If bProgramAccess = True OrElse bComputerInternetAccess = True OrElse bLockoutUser = True OrElse bAdvanced = True Then

                            '******************************************************************************************
                            '*************Unloading the Registry Hive

                            Load_hv()

                            strKeyName = gUserName.ToString()

                            ' Builds a path such as C:\Documents and Settings\child\NTUSER.DAT
                            ' from the system drive, and loads it under HKEY_USERS\child.
                            Registry_Entry(Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\Documents and Settings\" & strKeyName.ToString() & "\NTUSER.DAT", strKeyName.ToString())
                        End If
                    End If
                Next
            End If

            Status = True

        Catch ex As Exception

        Finally
            GC.Collect()
        End Try

    End Sub

#Region "Firefox"

    ''' <summary>
    ''' Looks only at profile folders whose names end in ".default". A missing profiles directory
    ''' makes Dir return an empty string and nothing happens. Each profile's failure is swallowed,
    ''' so later profiles are still processed.
    ''' </summary>
    Public Sub RollbackFirefoxSettings(ByVal FireFoxUserProfilesDir As String)
        Dim FireFoxUserProfilesDirectoryInfo As DirectoryInfo
        Dim FireFoxUserProfilesSubDirectoryInfo() As DirectoryInfo
        Dim strChromeDormeliaPath As String

        If Dir(FireFoxUserProfilesDir, FileAttribute.Directory) <> "" Then
            FireFoxUserProfilesDirectoryInfo = New DirectoryInfo(FireFoxUserProfilesDir)

            FireFoxUserProfilesSubDirectoryInfo = FireFoxUserProfilesDirectoryInfo.GetDirectories("*.default")

            For Each FFDefaultProfilesDirectoryInfo As DirectoryInfo In FireFoxUserProfilesSubDirectoryInfo
                Try
                    strChromeDormeliaPath = FireFoxUserProfilesDir + "\" + FFDefaultProfilesDirectoryInfo.Name
                    UnhideFirefoxSettings(strChromeDormeliaPath)
                Catch ex As Exception
                Finally
                    GC.Collect()
                End Try
            Next

        End If

    End Sub

    ''' <summary>
    ''' Deletes the userChrome.dormelia file from the profile's Chrome folder if it exists. A
    ''' missing file or folder is not an error.
    ''' </summary>
    Private Sub UnhideFirefoxSettings(ByVal strChromeDormeliaPath As String)
        Dim ChromePath As String
        ChromePath = strChromeDormeliaPath + "\Chrome"

        Try
            'DeleteOldSettings
            If File.Exists(ChromePath + "\userChrome.dormelia") Then
                File.Delete(ChromePath + "\userChrome.dormelia")
            End If
        Catch ex As Exception
        Finally
            GC.Collect()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Deletes three named startup values from the local-machine Run key, then two values from a
    ''' second key. Each block opens the Run key again because both helpers close the key they
    ''' receive. If OpenSubKey returns Nothing, the helpers return at once. Only the last block
    ''' catches its own exception.
    ''' </summary>
    Public Sub RemoveStartupLink()
        Dim rkPath As String
        Dim subKey As Microsoft.Win32.RegistryKey
        Dim currentUserKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine


        rkPath = "" + "software\Microsoft\Windows\CurrentVersion\Run"
        ' The Run entries are values of the Run key. If OpenSubKey returns Nothing, both helpers
        ' return at once.
        subKey = currentUserKey.OpenSubKey(rkPath, True)
        DeleteRegistryValue(rkPath, currentUserKey, subKey, True, "EvreRen")
        ' After the value, any subkey with the same name is deleted as well; DeleteSubKey with
        ' False does not throw when it is missing.
        DeleteRegistryEntry(rkPath, currentUserKey, subKey, True, "EvreRen")
        currentUserKey.Close()

        subKey = currentUserKey.OpenSubKey(rkPath, True)
        DeleteRegistryValue(rkPath, currentUserKey, subKey, True, "AldeTro")
        DeleteRegistryEntry(rkPath, currentUserKey, subKey, True, "AldeTro")
        currentUserKey.Close()

        subKey = currentUserKey.OpenSubKey(rkPath, True)
        DeleteRegistryValue(rkPath, currentUserKey, subKey, True, "CSSetDefaultProfile")
        DeleteRegistryEntry(rkPath, currentUserKey, subKey, True, "CSSetDefaultProfile")
        currentUserKey.Close()

        Try
            rkPath = "" + "software\swb\bwspcs"
            subKey = currentUserKey.OpenSubKey(rkPath, True)
            DeleteRegistryValue(rkPath, currentUserKey, subKey, True, "cdreg")
            DeleteRegistryEntry(rkPath, currentUserKey, subKey, True, "cdreg")
            DeleteRegistryValue(rkPath, currentUserKey, subKey, True, "cdact")
            DeleteRegistryEntry(rkPath, currentUserKey, subKey, True, "cdact")
            currentUserKey.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Child Safe Solutions")
        End Try


    End Sub


    ''' <summary>
    ''' Sets bProgramAccess when the account has any program access rows. Quotes in the name are
    ''' doubled, so a name like O'Neil becomes 'O''Neil' in the SQL. A failed query is swallowed and
    ''' leaves the flag False, so those restrictions are not undone.
    ''' </summary>
    Public Sub GetProgramAccess(ByVal username As String)
        Try
            Dim sqlstr As String = "Select * From UsrProgramAccessMaster WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "'"
            dtUsrProgramAccessMaster = c.CreateDataTable(sqlstr, dtUsrProgramAccessMaster.TableName)
            If dtUsrProgramAccessMaster.Rows.Count > 0 Then

                bProgramAccess = True
            End If
        Catch ex As Exception

        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as GetProgramAccess for the internet usage table; a failure leaves
    ''' bComputerInternetAccess False.
    ''' </summary>
    Public Sub GetComputerInternetAccess(ByVal username As String)
        Try

            Dim sqlstr As String = "SELECT * FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "'"
            dtComputerInternetAccess = c.CreateDataTable(sqlstr, dtComputerInternetAccess.TableName)

            If dtComputerInternetAccess.Rows.Count > 0 Then
                bComputerInternetAccess = True

            End If


        Catch ex As Exception

        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the lockout table; a failure leaves bLockoutUser False.
    ''' </summary>
    Public Sub GetLockoutUser(ByVal username As String)
        Try
            Dim sqlstr As String = "SELECT * FROM UsrLockOut WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "'"

            dtLockoutUser = c.CreateDataTable(sqlstr, dtLockoutUser.TableName)

            If dtLockoutUser.Rows.Count > 0 Then
                bLockoutUser = True
            End If

        Catch ex As Exception

        Finally
            GC.Collect()
        End Try
    End Sub

    Public Sub GetAdvancedRestriction(ByVal username As String)
        Try

            ' Only rows with IsRestricted = True (-1 in Jet) count as an advanced restriction.
            Dim sqlstr As String = "SELECT * FROM UsrWindowsConfigRestriction WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "' and IsRestricted = True"

            dtAdvancedRestriction = c.CreateDataTable(sqlstr, dtAdvancedRestriction.TableName)

            If dtAdvancedRestriction.Rows.Count > 0 Then
                bAdvanced = True
            End If

        Catch ex As Exception

        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Undoes, inside one loaded hive, each restriction group whose flag GetUsers set for this
    ''' account. It depends on load_reg having set bPathFound; if loading failed, it does nothing
    ''' and unloads nothing.
    ''' </summary>
    Public Sub Registry_Entry(ip_path As String, strKeyName As String)

        Dim ntuser As Microsoft.Win32.RegistryKey
        Dim path As String
        Dim SubSubKey As Microsoft.Win32.RegistryKey

        load_reg(ip_path, strKeyName)

        If bPathFound Then
            ntuser = Microsoft.Win32.Registry.Users
            ' The hive is unloaded in Finally, also when a key cannot be written.
            Try

                If bProgramAccess = True Then
                    path = strKeyName.ToString() + "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"
                    ' This key is opened only to test whether a DisallowRun subkey exists. The
                    ' helpers below then reopen the explorer policy key, delete a value and the
                    ' subkey both named DisallowRun, and close the key each time.
                    SubSubKey = ntuser.OpenSubKey(path + "\DisallowRun", True)
                    DeleteRegistryValue(path, ntuser, SubSubKey, bProgramAccess, "DisallowRun")
                    DeleteRegistryEntry(path, ntuser, SubSubKey, bProgramAccess, "DisallowRun")
                End If


                ' Runs for every account regardless of flags. If the Restrictions key is missing,
                ' OpenSubKey returns Nothing and the resulting exception is caught here, so the
                ' later steps still run.
                Try
                    Dim HKEY_USERS As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
                    Dim path1 As String = strKeyName & "\Software\Policies\Microsoft\Internet Explorer\Restrictions"
                    Dim IE11Key = HKEY_USERS.OpenSubKey(path1, True)
                    IE11Key.SetValue("NoBrowserOptions", "0", Microsoft.Win32.RegistryValueKind.DWord)
                    IE11Key.Close()
                    HKEY_USERS.Close()
                Catch ex As Exception

                End Try


                If bComputerInternetAccess = True Then
                    path = strKeyName.ToString() + "\software\Microsoft\Windows\CurrentVersion\Internet Settings"
                    ' Opened again before each deletion because DeleteRegistryValue closes the key
                    ' it receives.
                    SubSubKey = ntuser.OpenSubKey(path, True)
                    DeleteRegistryValue(path, ntuser, SubSubKey, bComputerInternetAccess, "ProxyEnable")
                    SubSubKey = ntuser.OpenSubKey(path, True)
                    DeleteRegistryValue(path, ntuser, SubSubKey, bComputerInternetAccess, "ProxyServer")
                    SubSubKey = ntuser.OpenSubKey(path, True)
                    DeleteRegistryValue(path, ntuser, SubSubKey, bComputerInternetAccess, "ProxyOverride")

                    ' Runs net.exe for this account name while the hive is still loaded; a failure
                    ' propagates, skipping the remaining steps, although Finally still unloads the
                    ' hive.
                    RemoveUserLoginRestrictions(strKeyName)

                End If


                '-------------------------------------------------------
                If bAdvanced = True Then

                    '-------------------------------------------------------
                    RegEnable("NoControlPanel", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                    ' Writes NoDrives as 0 under the same explorer policy key, using gUserName as
                    ' the hive name, which GetUsers keeps equal to strKeyName.
                    Disable_explorer("\software\Microsoft\Windows\CurrentVersion\Policies\explorer", True, Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\Documents and Settings\" & strKeyName & "\NTUSER.DAT", gUserName, 0, "NoDrives")
                    RegEnable("NoRun", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                    RegEnable("NoAddRemove", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                    RegEnable("NoSetTaskbar", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                    RegEnable("NoDispCPL", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                    RegEnable("NoWindowsUpdate", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                    RegEnable("DisableTaskMgr", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                    RegEnable("DisableCMD", "\Software\Policies\Microsoft\Windows\System")

                End If

                '-------------------------------------------------------
                If bLockoutUser = True Then
                    '-------------------------------------------------------
                    path = strKeyName.ToString() + "\software\Microsoft\Windows NT\CurrentVersion\Winlogon"
                    ' Both helpers below reopen the Winlogon key themselves, so this key only
                    ' tests whether the Winlogon key exists.
                    SubSubKey = ntuser.OpenSubKey(path, True)

                    DeleteRegistryValue(path, ntuser, SubSubKey, bLockoutUser, "Shell")
                    DeleteRegistryEntry(path, ntuser, SubSubKey, bProgramAccess, "Shell")

                End If
            Finally
                ' Closing the handle to HKEY_USERS and the keys opened under the hive must come
                ' before unloading, because RegUnLoadKey fails while keys inside the hive are
                ' open.
                ntuser.Close()
                unload_reg(strKeyName, True)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' A Nothing key means the parent does not exist, so nothing is done. Otherwise the given key
    ''' is closed and path is reopened writable from HKCU, so the subkey named by names is deleted
    ''' under path, not under the key passed in. The key is closed again at the end.
    ''' </summary>
    Public Sub DeleteRegistryEntry(ByVal path As String, ByVal HKCU As Microsoft.Win32.RegistryKey, ByVal key As Microsoft.Win32.RegistryKey, ByVal disable As Boolean, ByVal names As String)
        If key Is Nothing Then
            Exit Sub
        End If

        If disable Then
            key.Close()
            key = HKCU.OpenSubKey(path, True)
            key.DeleteSubKey(names, False)
        End If

        key.Close()
    End Sub

    ''' <summary>
    ''' Works like DeleteRegistryEntry but deletes the value named names under path. A missing value
    ''' does not throw because of the False argument.
    ''' </summary>
    Public Sub DeleteRegistryValue(ByVal path As String, ByVal HKCU As Microsoft.Win32.RegistryKey, ByVal key As Microsoft.Win32.RegistryKey, ByVal disable As Boolean, ByVal names As String)
        If key Is Nothing Then
            Exit Sub
        End If
        If disable Then

            key.Close()
            key = HKCU.OpenSubKey(path, True)
            key.DeleteValue(names, False)
        End If

        key.Close()
    End Sub

    ''' <summary>
    ''' Runs "net user &lt;name&gt; /times:All", which allows that account to log on at any time.
    ''' Double quotes are removed from the name so it stays one quoted argument. Standard output is
    ''' read to the end before WaitForExit, so a full output pipe cannot block the child process.
    ''' Any exception is rethrown to Registry_Entry.
    ''' </summary>
    Public Sub RemoveUserLoginRestrictions(ByVal strUserName As String)
        Dim intExitCode As Integer
        Try

            Dim myProcess As Process = New Process()

            myProcess.StartInfo.FileName = "net.exe"
            myProcess.StartInfo.Arguments = "user """ + Replace(strUserName, """", "") + """ /times:All"
            myProcess.StartInfo.UseShellExecute = False
            myProcess.StartInfo.RedirectStandardOutput = True
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            myProcess.StartInfo.CreateNoWindow = True
            myProcess.Start()
            Console.WriteLine(myProcess.StandardOutput.ReadToEnd())
            myProcess.WaitForExit()

            'wait for the process to exit
            intExitCode = myProcess.ExitCode

            If intExitCode > 0 And Not myProcess.HasExited Then
                myProcess.Kill()
            End If

        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Sets strRegName to 0 under HKEY_USERS\&lt;strKeyName field&gt;&lt;strRegKeyPath&gt;;
    ''' strRegKeyPath must start with a backslash.
    ''' </summary>
    Private Sub RegEnable(strRegName As String, strRegKeyPath As String)

        Dim path As String

        path = strKeyName + strRegKeyPath

        EnableAdvanced(path, True, strRegName)

    End Sub


    ''' <summary>
    ''' CreateSubKey opens the key or creates it if missing, so the value is written even where the
    ''' policy key never existed; only the subkey is closed.
    ''' </summary>
    Private Sub EnableAdvanced(path As String, disable As Boolean, names As String)
        Dim ntuser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
        Dim isdisable As Microsoft.Win32.RegistryKey = ntuser.CreateSubKey(path)

        If disable Then
            isdisable.SetValue(names, 0, Microsoft.Win32.RegistryValueKind.DWord)
        End If

        isdisable.Close()
    End Sub

    ''' <summary>
    ''' Prefixes path with the hive name, creating the key if needed, and writes ID_path as the
    ''' DWORD value. Any error is swallowed.
    ''' </summary>
    Private Sub Disable_explorer(path As String, disable As Boolean, ip_path As String, strKeyName As String, ID_path As Integer, names As String)
        Try

            Dim ntuser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users

            path = strKeyName & path
            Dim isdisable As Microsoft.Win32.RegistryKey
            isdisable = ntuser.CreateSubKey(path)

            If disable Then
                isdisable.SetValue(names, ID_path, Microsoft.Win32.RegistryValueKind.DWord)
            End If

            isdisable.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True as soon as any running process has one of three names, compared in lower case
    ''' without the .exe extension. A process that exits during the scan throws
    ''' InvalidOperationException and is skipped.
    ''' </summary>
    Private Function IsFileBusy() As Boolean
        Dim processes() As Process = Process.GetProcesses()
        Dim strProcessName1 As String = "evreren"
        Dim strProcessName2 As String = "peltetro"
        Dim strProcessName3 As String = "aldetro"
        Dim myProcess As Process

        For Each myProcess In processes
            Try
                If myProcess.ProcessName.ToLower.Equals(strProcessName1) OrElse myProcess.ProcessName.ToLower.Equals(strProcessName2) OrElse myProcess.ProcessName.ToLower.Equals(strProcessName3) Then
                    Return True
                End If
            Catch ex As InvalidOperationException
            End Try
        Next

        Return False

    End Function


    ''' <summary>
    ''' Kills every process on this machine whose lower-case name matches one of the three names.
    ''' </summary>
    Sub TerminateProcess()

        Dim x As String = ""

        Dim processeslist() As Process
        processeslist = Process.GetProcesses(System.Environment.MachineName)

        Dim strProcessName1 As String = "evreren"
        Dim strProcessName2 As String = "peltetro"
        Dim strProcessName3 As String = "aldetro"
        strProcessName1.ToLower()
        strProcessName2.ToLower()
        strProcessName3.ToLower()

        Dim isExist As Boolean = False

        For Each proc As Process In processeslist

            ' Any process matching these names is killed; one that exits meanwhile is passed over.
            ' Any other exception from Kill is not caught here and ends BeforeUninstall.
            Try
                If proc.ProcessName.ToLower.Equals(strProcessName1) Or proc.ProcessName.ToLower.Equals(strProcessName2) Or proc.ProcessName.ToLower.Equals(strProcessName3) Then
                    isExist = True
                    proc.Kill()
                Else
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
    End Sub

    Private Sub Installer1_Disposed(sender As Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Deletes a directory after the installer has finished. It writes a batch file to My Documents
    ''' that waits about ten ping attempts, removes the directory tree quietly, and then deletes
    ''' itself. The batch runs hidden and is not waited on, so the installer can exit first. Errors
    ''' are shown in a message box.
    ''' </summary>
    Private Sub DeleteFolderAfterUnInstall(path As String)
        Dim Command As String = Environment.SystemDirectory
        Try

            Dim DirectoryToDelete = path
            Dim tempFile As String
            tempFile = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Del.bat"
            If Directory.Exists(DirectoryToDelete) Then 'if exists
                Dim x As New Common

                ' Permissions are set on the batch file path and the target folder through Common
                ' before the file is written.
                x.PermissionSet(True, Environment.UserName, tempFile)
                x.PermissionSetFolder(True, Environment.UserName, DirectoryToDelete)
                Dim writer As New StreamWriter(tempFile)
                writer.WriteLine("ping 1.1.1.1 -n 10 -w 100")
                writer.WriteLine("RMDIR """ & DirectoryToDelete & """ /s /q")
                writer.WriteLine("del """ & tempFile & """  / Q / S > nul ")
                writer.Close()
                Dim infoSUT As New ProcessStartInfo(tempFile)
                infoSUT.WindowStyle = ProcessWindowStyle.Hidden
                Process.Start(infoSUT)

                Me.Dispose()
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub


    ''' <summary>
    ''' Removes the certificate once more, then deletes a fixed folder on the system drive only if
    ''' it exists.
    ''' </summary>
    Private Sub Installer1_AfterUninstall(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterUninstall
        UnInstallCertificate()
        Dim fullpath = Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\" & "Acme Software"
        If Directory.Exists(fullpath) Then
            DeleteFolderAfterUnInstall(fullpath)
        End If
    End Sub
End Class
