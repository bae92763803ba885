' Runs the uninstall from a small form: on load it looks for three named processes, offers to kill
' them, asks for confirmation and then starts the cleanup. The cleanup reads each account from the
' database. For the current Windows user it deletes browser proxy and profile files. For any other
' user with restriction rows, it enables the backup and restore privileges, mounts that user's
' NTUSER.DAT under HKEY_USERS, deletes the values the rows call for, and unmounts the hive. Four
' Boolean flags carry query results from the Get methods to Registry_Entry, and strKeyName names
' the mounted hive. A timer animates the progress bar until Status turns True; the Finish button
' then removes an admin account, starts the MSI uninstall through a batch file and ends the
' process.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.SqlClient
Imports System.ComponentModel

Public Class frmUninstall

#Region "Global variable declaration"
    ''' <summary>
    ''' Windows account name that pbxOK_Click passes to c.RemoveSystemUser before starting the MSI
    ''' uninstall.
    ''' </summary>
    Public Shared gDORMELIAAdmin As String = "DORMELIAAdmin"
    ''' <summary>
    ''' Shared helper for the database queries, error messages, the connection closed in WndProc and
    ''' the account removal.
    ''' </summary>
    Dim c As New Common
    Dim dt As New DataTable("UsrReportSchedule")
    ''' <summary>
    ''' Set True by GetUsers once every account has been processed; tmrUninstaller_Tick reads it to
    ''' stop cycling the bar and fill it.
    ''' </summary>
    Dim Status As Boolean = False
    ''' <summary>
    ''' The four restriction flags are reset per user in GetUsers, set only to True by the matching
    ''' Get method, and read by Registry_Entry to choose which values to delete.
    ''' </summary>
    Dim bProgramAccess As Boolean = False
    Dim bComputerInternetAccess As Boolean = False
    Dim bLockoutUser As Boolean = False
    Dim bAdvanced As Boolean = False
    Dim bRegistryHive As Boolean = False
    ''' <summary>
    ''' Result of IsFileBusy at load; only decides whether the kill prompt is shown.
    ''' </summary>
    Dim bInUse As Boolean = False
    ''' <summary>
    ''' True when uninstall may go on: either nothing was running or the user agreed to kill the
    ''' running processes.
    ''' </summary>
    Dim bUninstall As Boolean = False
    ''' <summary>
    ''' Set by load_reg: True only when RegLoadKey returned 0, so Registry_Entry touches the hive
    ''' only after a successful mount.
    ''' </summary>
    Dim bPathFound As Boolean = False
    ''' <summary>
    ''' Each of these tables is replaced by the result of c.CreateDataTable, which is passed the
    ''' TableName set here.
    ''' </summary>
    Dim dtDBUsers As New DataTable("UsrAccountMaster")
    Dim dtUsrProgramAccessMaster As New DataTable("UsrProgramAccessMaster")
    Dim dtComputerInternetAccess As New DataTable("UsrComp_InternetUsageSpecMaster")
    Dim dtLockoutUser As New DataTable("UsrLockOut")
    Dim dtAdvancedRestriction As New DataTable("UsrWindowsConfigRestriction")
#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, because the rounding helpers work on the form and
        ' controls it creates.
        Common.MakeRoundedForm(Me)
        Common.MakeRoundedControls(Me, True)
    End Sub
#End Region

#Region "Method(s)"
    Private Sub PrepareHelpToolTip()
        Dim strMessage As String = ""
        strMessage = "1. Click OK to proceed with Application Uninstall."
        ' The single help line is shown as the tooltip of EntryTheme1, with the title set below.
        EntryTheme1.ToolTipText = strMessage
        EntryTheme1.ToolTipTitle = "Application Uninstall Guide"

    End Sub

    ''' <summary>
    ''' Enables SeRestorePrivilege and SeBackupPrivilege on this process's token, which RegLoadKey
    ''' and RegUnLoadKey need to mount and unmount another user's hive. The unload_reg call passes
    ''' False, so it unloads nothing and only clears hBlob. Each failed API step raises a
    ''' Win32Exception from the last Win32 error.
    ''' </summary>
    Private Sub Load_hv()

        strKeyName = Common.gUserName
        unload_reg(strKeyName, False)
        Dim tp As TOKEN_PRIVILEGES
        Dim nNeeded As Integer
        Dim luid1, luid2 As LUID
        Dim ProcessHandle As IntPtr
        Dim lReturn As Integer
        ProcessHandle = GetCurrentProcess()
        ' The token must allow both adjusting privileges and querying; MyToken receives the handle
        ' used by both AdjustTokenPrivileges calls.
        lReturn = OpenProcessToken(ProcessHandle, (TOKEN_ADJUST_PRIVLEGES Or TOKEN_QUERY), MyToken)
        If lReturn = 0 Then
            Throw New Win32Exception
        End If
        lReturn = LookupPrivilegeValue(vbNullString, SE_RESTORE_NAME, luid1)
        If lReturn = 0 Then
            Throw New Win32Exception
        End If
        lReturn = LookupPrivilegeValue(vbNullString, SE_BACKUP_NAME, luid2)
        If lReturn = 0 Then
            Throw New Win32Exception
        End If

        ' Each privilege goes through its own AdjustTokenPrivileges call, because TOKEN_PRIVILEGES
        ' here holds exactly one LUID_AND_ATTRIBUTES entry, matching PrivilegeCount = 1.
        TP1.PrivilegeCount = 1
        TP1.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP1.Privileges.luid = luid1
        nNeeded = Nothing
        ' tp receives the previous state; TP1.Size gives the marshalled struct size used as the
        ' buffer length.
        lReturn = AdjustTokenPrivileges(MyToken, 0, TP1, TP1.Size, tp, nNeeded)
        If lReturn = 0 Then
            Throw New Win32Exception
        End If

        TP2.PrivilegeCount = 1
        TP2.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP2.Privileges.luid = luid2
        lReturn = AdjustTokenPrivileges(MyToken, 0, TP2, TP2.Size, tp, nNeeded)
        ' The token handle is closed before the result of the second adjustment is checked, so a
        ' failure there still releases the handle.
        CloseHandle(MyToken)
        bRegistryHive = True
        If lReturn = 0 Then
            Throw New Win32Exception
        End If
    End Sub

    ''' <summary>
    ''' Mounts the hive at ip_path as HKEY_USERS\strKeyName, creates or opens path under HKEY_USERS
    ''' and, when disable is True, writes DWORD 1 to the value names. path must already start with
    ''' strKeyName to land inside the mounted hive.
    ''' </summary>
    Private Sub Disable(ByVal path As String, ByVal disable As Boolean, ByVal names As String, ByVal message As String, ByVal ip_path As String, ByVal strKeyName As String)

        load_reg(ip_path, strKeyName)
        ' The hive is unloaded in Finally, also when the key cannot be written.
        Dim key As RegistryKey = Nothing
        With Registry.Users
            Try
                key = .CreateSubKey(path)
                If disable Then
                    key.SetValue(names, 1, RegistryValueKind.DWord)
                End If
            Finally
                If key IsNot Nothing Then key.Close()
                .Close()
                unload_reg(strKeyName, True)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Mirror of Disable that writes DWORD 0 instead of 1 under the same load, write and unload
    ''' sequence.
    ''' </summary>
    Private Sub Enable(ByVal path As String, ByVal disable As Boolean, ByVal names As String, ByVal message As String, ByVal ip_path As String, ByVal strKeyName As String)

        load_reg(ip_path, strKeyName)
        ' The hive is unloaded in Finally, also when the key cannot be written.
        Dim key As RegistryKey = Nothing
        With Registry.Users
            Try
                key = .CreateSubKey(path)
                If disable Then
                    key.SetValue(names, 0, RegistryValueKind.DWord)
                End If
            Finally
                If key IsNot Nothing Then key.Close()
                .Close()
                unload_reg(strKeyName, True)
            End Try
        End With
    End Sub

    Private Sub load_reg(ByVal ip_path As String, ByVal strKeyName As String)

        Dim nReload As Integer
        ' RegLoadKey returns an error code rather than setting a flag; 0 means the file was
        ' mounted, and any other code, such as for a missing file, leaves bPathFound False.
        nReload = RegLoadKey(HKEY_USERS, strKeyName, ip_path)
        If nReload <> 0 Then
            bPathFound = False
        Else
            bPathFound = True
        End If
    End Sub

    ''' <summary>
    ''' Unloads HKEY_USERS\strKeyName only when enable is True and throws on any nonzero return.
    ''' With False it only clears hBlob, which is how Load_hv calls it.
    ''' </summary>
    Private Sub unload_reg(ByVal strKeyName As String, ByVal enable As Boolean)
        Dim nReload As Integer
        If enable = True Then
            nReload = RegUnLoadKey(HKEY_USERS, strKeyName)
            If nReload <> 0 Then
                Throw New Win32Exception
            End If
        End If
        hBlob = Nothing
    End Sub

    Private Sub frmUninstall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrepareHelpToolTip()
        EntryTheme1.pbxClose.Location = New Point(284, -1)
        EntryTheme1.pbxMinimize.Location = New Point(242, -1)
        EntryTheme1.reg_close = True
        ' When any of the three processes is running, the user chooses between killing them and
        ' quitting; declining either dialog reaches End, which stops the application at once.
        bInUse = IsFileBusy()
        If bInUse Then
            Dim dialogResult As DialogResult = MessageBox.Show("Child Safe Solutions is in use. Do you want to proceed?", "Uninstall Child Safe Solutions", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If dialogResult = Windows.Forms.DialogResult.Yes Then
                TerminateProcess()
                bUninstall = True
            Else
                bUninstall = False
            End If
        Else
            bUninstall = True
        End If
        If bUninstall Then
            Dim dialogResult1 As DialogResult = MessageBox.Show("Are you sure to uninstall Child Safe Solutions from your system?", "Uninstall Child Safe Solutions", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If dialogResult1 = Windows.Forms.DialogResult.Yes Then
                ' UninstallDormelia runs the whole cleanup before this Load handler returns.
                UninstallDormelia()
            Else
                End
            End If
        Else
            End
        End If

    End Sub

    ''' <summary>
    ''' Deletes the marker file userChrome.dormelia from the Chrome folder of every *.default
    ''' profile of another user. The path is derived from the current user's AppData. Example: with
    ''' current user A and strUserName B, ...\A\AppData\Roaming becomes
    ''' ...\B\AppData\Roaming\Mozilla\Firefox\Profiles.
    ''' </summary>
    Private Sub DeleteFirefoxSettingsForDORMELIA(ByVal strUserName As String)
        Dim strFirefoxPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        strFirefoxPath = strFirefoxPath.Replace("\" & System.Environment.UserName & "\", "\" & strUserName & "\")
        strFirefoxPath = strFirefoxPath & "\Mozilla\Firefox\Profiles"
        Dim strFireFoxProfileName As String = ""
        ' Dir with the Directory attribute returns an empty string when the profiles folder does
        ' not exist, so users without one are skipped.
        If Dir(strFirefoxPath, FileAttribute.Directory) <> "" Then
            Dim folder As New IO.DirectoryInfo(strFirefoxPath)
            Dim subfolders() As IO.DirectoryInfo = folder.GetDirectories("*.default")
            If subfolders.Length > 0 Then
                For Each subfolder As IO.DirectoryInfo In subfolders
                    strFireFoxProfileName = strFirefoxPath & "\" & subfolder.Name
                    Dim strBrowserName As String = strFireFoxProfileName & "\Chrome\userChrome.dormelia"
                    ' A failure on one profile is swallowed so the remaining profiles are still
                    ' processed.
                    Try
                        If IO.File.Exists(strBrowserName) = True Then
                            IO.File.Delete(strBrowserName)
                        End If
                    Catch ex As Exception
                    Finally
                        GC.Collect()
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The bar and timer are shown before GetUsers runs on this same thread, so the timer only
    ''' ticks once the message loop runs again, such as while GetUsers' final message box is open.
    ''' </summary>
    Public Sub UninstallDormelia()
        lblStatus.Visible = True
        pbUninstaller.Visible = True
        tmrUninstaller.Enabled = True
        GetUsers()
    End Sub

    ''' <summary>
    ''' While Status is False the bar steps and wraps to Minimum at Maximum, giving an endless
    ''' progress loop. Once Status is True it is pinned at Maximum and disabled.
    ''' </summary>
    Private Sub tmrUninstaller_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUninstaller.Tick

        If Status Then
            pbUninstaller.Value = pbUninstaller.Maximum
            pbUninstaller.Enabled = False
        Else
            If pbUninstaller.Value = pbUninstaller.Maximum Then
                pbUninstaller.Value = pbUninstaller.Minimum
            End If
            pbUninstaller.PerformStep()
        End If

    End Sub

    ''' <summary>
    ''' Cleans the current user only: deletes userChrome.dormelia in each *.default profile, plus
    ''' BrowserPAC.js in the Mozilla profiles folder and in the Internet Explorer AppData folder.
    ''' Any exception, such as from a missing profiles folder, skips the rest of the method
    ''' silently.
    ''' </summary>
    Private Sub DeleteBrowserPACFile()

        Try
            Dim strFireFoxPath As String = ""
            Dim strFireFoxProfile As String = ""
            Dim strIntExplorerPath As String = ""
            Dim strIntExProfile As String = ""
            Dim FFPACPath As String = ""
            Dim IEPACPath As String = ""
            strFireFoxPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Mozilla\Firefox\Profiles"
            FFPACPath = strFireFoxPath & "\BrowserPAC.js"
            Dim folder As New IO.DirectoryInfo(strFireFoxPath)
            Dim subfolderss() As IO.DirectoryInfo = folder.GetDirectories("*.default")
            Dim strBrowser As String = ""
            For Each subfolders As IO.DirectoryInfo In subfolderss
                strBrowser = strFireFoxPath & "\\" & subfolders.Name & "\\Chrome"
                strBrowser = strBrowser + "\userChrome.dormelia"
                DeleteFileIfExists(strBrowser)
            Next
            strIntExplorerPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Internet Explorer"
            IEPACPath = strIntExplorerPath & "\BrowserPAC.js"
            DeleteFileIfExists(FFPACPath)
            DeleteFileIfExists(IEPACPath)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the file when present; errors such as a locked file or denied access are swallowed,
    ''' so callers never see a failure.
    ''' </summary>
    Private Sub DeleteFileIfExists(ByVal strFilePath As String)
        Try
            If IO.File.Exists(strFilePath) = True Then
                IO.File.Delete(strFilePath)
            End If
        Catch ex As Exception
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' For each account row, the current Windows user is cleaned through its live profile. Any
    ''' other user has its hive mounted only when at least one of the four lookups found rows.
    ''' </summary>
    Public Sub GetUsers()
        Dim strSqlQuery As String = "SELECT * FROM UsrAccountMaster"
        ' One row per managed account; UsrLogInName is both the Windows user name compared below
        ' and the key passed to the four restriction queries.
        dtDBUsers = c.CreateDataTable(strSqlQuery, dtDBUsers.TableName)
        If dtDBUsers.Rows.Count > 0 Then
            For iCount As Integer = 0 To dtDBUsers.Rows.Count - 1
                Dim strUsername As String = dtDBUsers.Rows(iCount).Item("UsrLogInName").ToString().Trim()
                lblStatus.Text = "Removing restriction of user " & strUsername & " (If Any)..."
                ' The current user's hive is already loaded as their live profile and cannot be
                ' mounted again, so only file cleanup runs for them.
                If (strUsername.ToString().Trim() <> System.Environment.UserName.ToString().Trim()) Then
                    ' Reset so one user's flags never carry over to the next user's registry
                    ' cleanup.
                    bProgramAccess = False : bComputerInternetAccess = False : bLockoutUser = False : bAdvanced = False
                    GetProgramAccess(strUsername)
                    GetComputerInternetAccess(strUsername)
                    GetLockoutUser(strUsername)
                    GetAdvancedRestriction(strUsername)
                    If bProgramAccess = True OrElse bComputerInternetAccess = True OrElse bLockoutUser = True OrElse bAdvanced = True Then
                        ' Load_hv runs before strKeyName is reassigned; its unload_reg call uses
                        ' False, so the previous value is never unloaded here.
                        Load_hv()
                        strKeyName = strUsername.ToString()
                        ' The hive file is taken from %SystemDrive%\Documents and
                        ' Settings\<user>\NTUSER.DAT; when that file is absent, load_reg leaves
                        ' bPathFound False and Registry_Entry does nothing.
                        Registry_Entry(System.Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\Documents and Settings\" & strKeyName.ToString() & "\NTUSER.DAT", strKeyName.ToString())
                    End If
                Else
                    DeleteBrowserPACFile()
                End If
            Next
        End If
        ' Reached even when there are no rows, so the bar fills and Finish becomes clickable in
        ' every case that does not throw.
        Status = True
        pbxOK.Enabled = True
        MessageBox.Show("Please click on Finish for complete removal of Child Safe Solutions from your system.", "Uninstall Child Safe Solutions", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Sets bProgramAccess when the user has any program access rows. Single quotes in the name are
    ''' doubled for the SQL literal: a'b becomes a''b. Query errors are shown through
    ''' c.MessageShow_Error and leave the flag False.
    ''' </summary>
    Public Sub GetProgramAccess(ByVal username As String)

        Try
            dtUsrProgramAccessMaster = c.CreateDataTable("Select * From UsrProgramAccessMaster WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "'", dtUsrProgramAccessMaster.TableName)
            If dtUsrProgramAccessMaster.Rows.Count > 0 Then
                bProgramAccess = True
            End If
        Catch ex As Exception
            c.MessageShow_Error("GetProgramAccess:" & ex.Message)
        Finally
            GC.Collect()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the internet usage table; a True result later makes Registry_Entry delete
    ''' the proxy values and reset logon hours.
    ''' </summary>
    Public Sub GetComputerInternetAccess(ByVal username As String)

        Try
            dtComputerInternetAccess = c.CreateDataTable("SELECT * FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "'", dtComputerInternetAccess.TableName)
            If dtComputerInternetAccess.Rows.Count > 0 Then
                bComputerInternetAccess = True
            End If
        Catch ex As Exception
            c.MessageShow_Error("GetComputerInternetAccess:" & ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other three lookups, a query error here is swallowed without any message, leaving
    ''' bLockoutUser False.
    ''' </summary>
    Public Sub GetLockoutUser(ByVal username As String)
        Try
            dtLockoutUser = c.CreateDataTable("SELECT * FROM UsrLockOut WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "'", dtLockoutUser.TableName)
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
            dtAdvancedRestriction = c.CreateDataTable("SELECT * FROM UsrWindowsConfigRestriction WHERE UsrAccountID_FK = '" & Replace(username, "'", "''") & "' and IsRestricted = True", dtAdvancedRestriction.TableName)
            If dtAdvancedRestriction.Rows.Count > 0 Then
                bAdvanced = True
            End If
        Catch ex As Exception
            c.MessageShow_Error("GetAdvancedRestriction:" & ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Mounts ip_path as HKEY_USERS\strKeyName and deletes only the value groups whose flags are
    ''' set. Each helper call closes the key it is given, so the key is reopened before every call.
    ''' The key passed in only signals that the location exists; the helpers reopen path themselves.
    ''' </summary>
    Public Sub Registry_Entry(ByVal ip_path As String, ByVal strKeyName As String)
        Dim path As String = ""
        Dim key As RegistryKey
        load_reg(ip_path, strKeyName)
        If bPathFound Then
            ' The hive is unloaded in Finally, also when a key cannot be written.
            Try
                With Registry.Users
                    If bProgramAccess = True Then
                        path = strKeyName.ToString() & "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"
                        ' Opening the DisallowRun subkey tests that it exists; a Nothing key makes
                        ' both helpers return without doing anything.
                        key = .OpenSubKey(path & "\DisallowRun", True)
                        DeleteRegistryValue(path, Registry.Users, key, bProgramAccess, "DisallowRun")
                        ' After the value of the same name is removed from the explorer key, the
                        ' DisallowRun subkey itself is deleted; DeleteSubKey fails if that subkey
                        ' still has subkeys of its own.
                        DeleteRegistryEntry(path, Registry.Users, key, bProgramAccess, "DisallowRun")


                    End If
                    ' NoBrowserOptions is set to 0 for every processed user regardless of flags. A
                    ' missing Restrictions key leaves key1 as Nothing, and the resulting exception
                    ' ends in the empty Catch.
                    Try

                        With Registry.Users
                            Dim keyPath As String = strKeyName & "\Software\Policies\Microsoft\Internet Explorer\Restrictions"
                            Dim key1 As RegistryKey = .OpenSubKey(keyPath, True)
                            ' With RegistryValueKind.DWord the string "0" is converted and stored
                            ' as the number 0.
                            key1.SetValue("NoBrowserOptions", "0", Microsoft.Win32.RegistryValueKind.DWord)
                            key1.Close()
                            .Close()
                        End With
                    Catch ex As Exception
                    End Try

                    If bComputerInternetAccess = True Then
                        'delete proxy
                        path = strKeyName.ToString() & "\software\Microsoft\Windows\CurrentVersion\Internet Settings"
                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bComputerInternetAccess, "ProxyEnable")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bComputerInternetAccess, "ProxyServer")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bComputerInternetAccess, "ProxyOverride")
                        ' Logon hours are reset only for users with internet usage rows, as part
                        ' of the same block as the proxy values.
                        RemoveUserLoginRestrictions(strKeyName)
                    End If
                    ' Runs for every mounted user, whatever the flags say.
                    DeleteFirefoxSettingsForDORMELIA(strKeyName)

                    If bAdvanced = True Then
                        path = strKeyName.ToString() & "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "NoControlPanel")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "NoDrives")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "NoRun")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "NoAddRemove")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "NoSetTaskbar")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "NoWindowsUpdate")

                        ' The last three values live in two other policy keys, so path is rebuilt
                        ' before each group.
                        path = strKeyName.ToString() & "\software\Microsoft\Windows\CurrentVersion\Policies\system"
                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "NoDispCPL")

                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "DisableTaskMgr")

                        path = strKeyName.ToString() & "\Software\Policies\Microsoft\Windows\System"
                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bAdvanced, "DisableCMD")

                    End If

                    If bLockoutUser = True Then
                        path = strKeyName.ToString() & "\software\Microsoft\Windows NT\CurrentVersion\Winlogon"
                        key = .OpenSubKey(path, True)
                        DeleteRegistryValue(path, Registry.Users, key, bLockoutUser, "Shell")
                        ' The Shell value is always removed for locked-out users; the Shell subkey
                        ' step runs only when bProgramAccess is also True.
                        DeleteRegistryEntry(path, Registry.Users, key, bProgramAccess, "Shell")
                    End If
                    .Close()
                End With
            Finally
                ' Runs after any exception inside the Try, so the hive is unmounted before the
                ' exception leaves this method.
                unload_reg(strKeyName, True)
            End Try
        End If

    End Sub

    Public Sub RemoveInternetOptionsofIE(ByVal strUserName As String)

    End Sub

    ''' <summary>
    ''' Deletes the subkey names under path when disable is True, without error if it is absent. The
    ''' passed key is only tested for Nothing and closed; path is reopened writable from HKCU, which
    ''' here is always Registry.Users.
    ''' </summary>
    Public Sub DeleteRegistryEntry(ByVal path As String, ByVal HKCU As Microsoft.Win32.RegistryKey, ByVal key As Microsoft.Win32.RegistryKey, ByVal disable As Boolean, ByVal names As String)
        If (key Is Nothing) Then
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
    ''' Same as DeleteRegistryEntry but deletes the value names from path. A missing value is
    ''' ignored because throwOnMissingValue is False.
    ''' </summary>
    Public Sub DeleteRegistryValue(ByVal path As String, ByVal HKCU As Microsoft.Win32.RegistryKey, ByVal key As Microsoft.Win32.RegistryKey, ByVal disable As Boolean, ByVal names As String)
        If (key Is Nothing) Then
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
    ''' Runs net user "&lt;name&gt;" /times:All to allow logon at all hours. Double quotes are
    ''' removed from the name so it stays one argument: a"b becomes "ab". A nonzero exit code shows
    ''' an error box; other exceptions are rethrown to the caller.
    ''' </summary>
    Public Sub RemoveUserLoginRestrictions(ByVal strUserName As String)
        Try

            Dim intFileExist As Integer
            Const strBatchFileName As String = "NetUser.bat"
            Dim strBatchFilePath = Application.StartupPath & "\" & strBatchFileName

            Dim batchProcess As New Process()
            batchProcess.StartInfo.FileName = "net.exe"
            batchProcess.StartInfo.Arguments = "user " & """" & Replace(strUserName, """", "") & """" & " /times:All"
            batchProcess.StartInfo.UseShellExecute = False
            batchProcess.StartInfo.RedirectStandardOutput = True
            batchProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            batchProcess.StartInfo.CreateNoWindow = True
            batchProcess.Start()
            ' Standard output is read to the end before WaitForExit, so a full redirected pipe
            ' cannot block net.exe while this thread waits.
            Console.WriteLine(batchProcess.StandardOutput.ReadToEnd())
            batchProcess.WaitForExit()
            Dim iExitCode As Integer = batchProcess.ExitCode

            If iExitCode > 0 Then
                intFileExist = 1
                If Not batchProcess.HasExited Then batchProcess.Kill()
                MessageBox.Show("Failed to update the login hours for the user:" & strUserName & "...", strUserName & "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                intFileExist = 0

            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Prefixes the current strKeyName to a key path and writes DWORD 0 to strRegName there;
    ''' strRegKeyPath must begin with a backslash.
    ''' </summary>
    Private Sub RegEnable(ByVal strRegName As String, ByVal strRegKeyPath As String)
        Dim path As String = strKeyName & strRegKeyPath
        EnableAdvanced(path, True, strRegName)
    End Sub

    ''' <summary>
    ''' Creates the key when it is missing and writes 0 only when disable is True; unlike Enable it
    ''' neither loads nor unloads a hive.
    ''' </summary>
    Private Sub EnableAdvanced(ByVal path As String, ByVal disable As Boolean, ByVal names As String)
        With Registry.Users
            Dim key As RegistryKey = .CreateSubKey(path)
            If disable Then
                key.SetValue(names, 0, RegistryValueKind.DWord)
            End If
            key.Close()
        End With
    End Sub

    ''' <summary>
    ''' Writes ID_path as a DWORD to names under HKEY_USERS\strKeyName &amp; path; any error is
    ''' shown in a message box rather than thrown.
    ''' </summary>
    Private Sub Disable_explorer(ByVal path As String, ByVal disable As Boolean, ByVal ip_path As String, ByVal strKeyName As String, ByVal ID_path As Integer, ByVal names As String)
        Try
            With Registry.Users
                path = strKeyName & path
                Dim key As RegistryKey = .CreateSubKey(path)
                If disable Then
                    key.SetValue(names, ID_path, RegistryValueKind.DWord)
                End If
                key.Close()
            End With
        Catch ex As Exception
            MessageBox.Show("Disable_explorer:" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at the first process whose lowercased name equals one of the three names. A
    ''' process that exits during the scan throws InvalidOperationException and is skipped.
    ''' </summary>
    Private Function IsFileBusy() As Boolean

        Dim processList() As Process = Process.GetProcesses()
        Dim strDORMELIAClient = "evreren", strCSSSPVName = "peltetro", strAldetro = "aldetro"
        For Each p As Process In processList
            Try
                If p.ProcessName.ToLower().Equals(strDORMELIAClient) OrElse p.ProcessName.ToLower().Equals(strCSSSPVName) OrElse p.ProcessName.ToLower().Equals(strAldetro) Then
                    Return True
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
        Return False

    End Function
    ''' <summary>
    ''' Kill returns before the process has exited, and it throws if access is denied. Such an
    ''' exception propagates into the Load handler; a process that has already gone is passed over.
    ''' </summary>
    Public Sub TerminateProcess()

        Dim str As String = ""
        Dim objmc As Process() = Process.GetProcesses(Environment.MachineName)

        Dim strDORMELIAClient = "evreren", strCSSSPVName = "peltetro", strDORMELIAWebFilter = "aldetro"

        strDORMELIAClient.ToLower()
        strCSSSPVName.ToLower()
        strDORMELIAWebFilter.ToLower()
        Dim isRunning As Boolean = False

        For Each p As Process In objmc

            Try
                ' Every matching process is killed, not just the first, so all three names are
                ' cleared before uninstall goes on.
                If p.ProcessName.ToLower().Equals(strDORMELIAClient) Or p.ProcessName.ToLower().Equals(strCSSSPVName) Or p.ProcessName.ToLower().Equals(strDORMELIAWebFilter) Then
                    isRunning = True
                    p.Kill()
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Removes the gDORMELIAAdmin Windows account first; a failure is only logged, and removal
    ''' continues.
    ''' </summary>
    Private Sub pbxOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.Click

        lblStatus.Text = "Removing Child Safe Solutions from your system..."

        Try
            Call c.RemoveSystemUser(gDORMELIAAdmin)
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Name, "btnOk_Click", ex.Message)
        End Try

        ' The MSI command is written into Uninstall.bat only when that file already exists next to
        ' the executable; its previous contents are overwritten.
        Const UninstallStr As String = "MsiExec.exe /I{A78B609F-D300-48EB-B2FC-D3DA6FB6CFC3}"
        Dim strUnistallRegWord As String = ""
        Dim strWinSystemPath As String = System.Environment.ExpandEnvironmentVariables("%windir%\system32")
        strUnistallRegWord = strWinSystemPath & "\" & UninstallStr
        Dim strUninstallBatFile = Application.StartupPath & "\Uninstall.bat"
        Dim flFileInfo As New IO.FileInfo(strUninstallBatFile)
        If flFileInfo.Exists Then
            Dim myf As New IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "\Uninstall.bat")
            myf.Write(strUnistallRegWord)
            myf.Close()
            ' Shell starts the batch hidden and does not wait, so the installer keeps running
            ' after End stops this process.
            Shell(System.Windows.Forms.Application.StartupPath & "\Uninstall.bat", AppWinStyle.Hide)
            myf.Dispose()
        End If
        ' The message boxes are owned by the main form, the hidden frmValidatePWD: disposed first, it
        ' lets them go, so that their finalizers do not lay it out after End.
        frmValidatePWD.Dispose()
        End
    End Sub
    Private Sub pbxOK_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxOK.Paint
        ' The button image carries no caption, so "Finish" is drawn in white bold at offset (40,
        ' 8) on every paint.
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Finish", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxOK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseLeave
        ' Leave and Enter swap between the normal and highlighted images from the resources.
        Me.pbxOK.Image = My.Resources.options
    End Sub

    Private Sub pbxOK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseEnter
        Me.pbxOK.Image = My.Resources.options_h
    End Sub

    Private Sub frmUninstall_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Chr(Keys.Enter) is the carriage return character, so pressing Enter runs the Finish
        ' action directly, whatever pbxOK.Enabled is.
        If e.KeyChar = Chr(Keys.Enter) Then
            Call pbxOK_Click(sender, e)
        End If
    End Sub

#End Region

#Region "Terminate SQL Connection if Windows is Shutting down by not closing the SQL Connection, using WndProc method"
    ''' <summary>
    ''' 0x11 is the Windows WM_QUERYENDSESSION message, sent when the session is about to end.
    ''' </summary>
    Shared WM_QUERYENDSESSION As Integer = &H11

    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Private Structure TOKEN_PRIVILEGES ' Used for user privleges
        Dim PrivilegeCount As UInteger
        Dim Privileges As LUID_AND_ATTRIBUTES
        Public Function Size() As Integer
            Return Marshal.SizeOf(Me)
        End Function
    End Structure

    <StructLayoutAttribute(LayoutKind.Sequential)> _
        Private Structure LUID
        Private lowPart As UInteger
        Private highPart As Integer

    End Structure

    <StructLayoutAttribute(LayoutKind.Sequential)> _
        Private Structure LUID_AND_ATTRIBUTES
        Dim luid As LUID
        Dim attributes As UInteger
    End Structure

    Private Const TOKEN_ADJUST_PRIVLEGES As UInteger = &H20
    Private Const TOKEN_QUERY As UInteger = &H8
    Private Const SE_PRIVILEGE_ENABLED As UInteger = &H2
    ''' <summary>
    ''' HKEY_USERS predefined handle, passed as an unsigned value to RegLoadKey and RegUnLoadKey.
    ''' </summary>
    Private Const HKEY_USERS As UInteger = &H80000003UI
    Private Const SE_RESTORE_NAME As String = "SeRestorePrivilege"
    Private Const SE_BACKUP_NAME As String = "SeBackupPrivilege"
    ' -- API Calls --
    <DllImport("kernel32")> _
    Private Shared Function GetCurrentProcess() As IntPtr
    End Function

    <DllImport("kernel32")> _
    Private Shared Function CloseHandle(ByVal hObject As IntPtr) As Integer
    End Function

    <DllImport("advapi32", SetLastError:=True)> _
    Private Shared Function OpenProcessToken(ByVal ProcessHandle As IntPtr, ByVal DesiredAccess As UInteger, ByRef TokenHandle As IntPtr) As Integer
    End Function

    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function LookupPrivilegeValue(ByVal lpSystemName As String, ByVal lpName As String, ByRef lpLuid As LUID) As Integer
    End Function

    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function AdjustTokenPrivileges(ByVal TokenHandle As IntPtr, ByVal DisableAllPrivileges As Integer, ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Integer, ByRef PreviousState As TOKEN_PRIVILEGES, ByRef ReturnLength As Integer) As Integer
    End Function

    ''' <summary>
    ''' With CharSet.Ansi this binds to the ANSI entry point, so the hive name and file path are
    ''' passed as ANSI strings.
    ''' </summary>
    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function RegLoadKey(ByVal hKey As UInteger, ByVal lpSubKey As String, ByVal lpFile As String) As Integer
    End Function

    <DllImport("advapi32", SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Private Shared Function RegUnLoadKey(ByVal hKey As UInteger, ByVal lpSubKey As String) As Integer
    End Function

    ''' <summary>
    ''' Name of the hive mounted under HKEY_USERS, shared by GetUsers, Registry_Entry, unload_reg,
    ''' RegEnable and the write helpers.
    ''' </summary>
    Dim strKeyName As String
    Dim MyToken As IntPtr
    ''' <summary>
    ''' TP1 carries the restore privilege and TP2 the backup privilege for the two
    ''' AdjustTokenPrivileges calls.
    ''' </summary>
    Dim TP1, TP2 As TOKEN_PRIVILEGES
    Dim hBlob As IntPtr
    ''' <summary>
    ''' On session end the database connection held by c is closed before the message reaches the
    ''' base handler, which sends the default reply.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_QUERYENDSESSION Then
            If (c.conn IsNot Nothing) Then
                c.CloseConnection()
                GC.Collect()
            End If
        End If
        MyBase.WndProc(m)
    End Sub
#End Region

End Class
