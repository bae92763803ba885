Partial Public Class Common
    Public Shared gBlockWebSearch As String = ""
    Public Shared gEnableSafeSearch As String = ""
    Public Shared gSiteEnablePWD As String = ""
    Public Shared strCCP_URL As String = "http://www.filtering.example/"

    ''' <summary>
    ''' Unlike the Shared globals above, these fields belong to each Common instance and start empty
    ''' in every new instance.
    ''' </summary>
    Public gComputerAppStyleID As String = ""
    Public gInternetAppStyleID As String = ""
    Public gDayName As String = ""
    Public gComputerFromTime As String = ""
    Public gInternetFromTime As String = ""
    Public gComputerToTime As String = ""
    Public gInternetToTime As String = ""
    Public Shared gComputerWarningCount As Integer = 0
    Public Shared gInternetWarningCount As Integer = 0
    Public Shared gCloseBrowserCount As Integer = 0

    ''' <summary>
    ''' A password as it is stored in [setup] and UsrAccountMaster: a random salt and the PBKDF2
    ''' (SHA-256) hash of the password with it, both Base64, as "salt:hash".
    ''' </summary>
    Public Shared Function HashPassword(ByVal password As String) As String
        Dim salt(15) As Byte
        Using rng As New Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(salt)
        End Using
        Return Convert.ToBase64String(salt) & ":" & PasswordHash(password, salt)
    End Function

    ''' <summary>True when password gives the stored "salt:hash" of HashPassword.</summary>
    Public Shared Function VerifyPassword(ByVal password As String, ByVal stored As String) As Boolean
        Dim parts() As String = (stored & "").Split(":"c)
        If parts.Length <> 2 Then Return False
        Return PasswordHash(password, Convert.FromBase64String(parts(0))) = parts(1)
    End Function

    Private Shared Function PasswordHash(ByVal password As String, ByVal salt() As Byte) As String
        Using kdf As New Security.Cryptography.Rfc2898DeriveBytes(password, salt, 10000, Security.Cryptography.HashAlgorithmName.SHA256)
            Return Convert.ToBase64String(kdf.GetBytes(32))
        End Using
    End Function

    Public Function CreateDataSetMultiple(ByVal query As String) As DataSet
        Dim multiQueries() As String
        Dim ds = New DataSet()

        Dim da As OleDbDataAdapter
        Try
            ' Every ";" splits the text, including one inside a quoted literal. A trailing ";"
            ' leaves an empty last query.
            multiQueries = query.Split(";")
            For i As Integer = 0 To UBound(multiQueries)
                ' The Integer becomes the table name, so tables are named "0", "1", ... and table
                ' i holds the result of query i.
                ds.Tables.Add(i)
                da = CreateAdapter(multiQueries(i))
                da.Fill(ds.Tables(i))
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Return ds
    End Function

    Public Sub InternetBrowsingLog(ByVal strURL As String, ByVal strUserName As String, ByVal strMaxUsrTransID As String)
        Try
            Dim LogPath As String = Application.StartupPath
            'If it doesn't exist, create the file
            If (Not (File.Exists(LogPath + "\BrowsingLog.txt"))) Then
                File.CreateText(LogPath + "\BrowsingLog.txt").Close()
            End If

            System.GC.Collect()
            Dim objWriter As TextWriter
            objWriter = New StreamWriter(LogPath + "\BrowsingLog.txt", True)
            ' URLs longer than 255 characters keep only their first 255.
            If strURL.Length > 255 Then strURL = strURL.Substring(0, 255)
            ' Each line has the form TransID|URL|UserName|dd MMM yyyy HH:mm:ss, with the fields
            ' separated by pipes.
            objWriter.WriteLine(strMaxUsrTransID & "|" & strURL & "|" & strUserName & "|" & DateTime.Now.ToString("dd MMM yyyy HH:mm:ss"))
            objWriter.Close()
            objWriter.Dispose()

        Catch ex As Exception
            ErrorLog(String.Empty, Environment.MachineName + "-" + Environment.UserName, "Webproxy : Common", "InternetBrowsingLog", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    Public Function IsSuspendUser(ByRef Username As String) As Boolean
        IsSuspendUser = False
        Try
            ' The Username argument is matched against UsrAccountID_FK.
            Dim dsSuspend As DataSet = CreateDataSet("Select * from UsrSuspendedRestriction where UsrAccountID_FK='" & (Username & "").Replace("'", "''") & "'")
            ' Only the first matching row is checked.
            If dsSuspend.Tables(0).Rows.Count > 0 Then
                Dim fromDate As String = dsSuspend.Tables(0).Rows(0)("RestrictionFromDate").ToString()
                Dim endDate As String = dsSuspend.Tables(0).Rows(0)("RestrictionEndDate").ToString()

                ' The range is inclusive on both ends. For example, a restriction that starts and
                ' ends today returns True.
                If CDate(fromDate) <= Date.Today And CDate(endDate) >= Date.Today Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any failure, such as a bad date or a database error, is treated as not suspended.
            IsSuspendUser = False
        End Try
    End Function

    Public Shared Function GetUserSID(ByVal user As String) As String
        Dim userSID As String = ""
        ' WQL string literals need backslash and single quote escaped. For example, a\b'c
        ' becomes a\\b\'c inside the quotes.
        Dim sq As New SelectQuery("SELECT * FROM Win32_UserAccount where Name='" & user.Replace("\", "\\").Replace("'", "\'") & "'")
        Try
            Using searcher As New ManagementObjectSearcher(sq)
                For Each userSIDObj As ManagementObject In searcher.Get
                    ' When several accounts match, the last one's SID wins. No match leaves
                    ' "".
                    userSID = userSIDObj("SID").ToString()
                Next
            End Using
        Catch ex As Exception
            ErrorLog("", Environment.MachineName, "frmUser.vb", "GetUsers : Get the SID of a user", ex.Message)
        End Try
        Return userSID
    End Function

    Public Shared Function GetUserStatus(ByVal sid As String) As Boolean
        Dim status As Boolean = False
        Try
            ' An empty SID, which GetUserSID returns on no match or error, always reads as not
            ' loaded. Registry errors below also end as False.
            If sid = "" Then
                Return False
            End If

            Dim regUsers As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
            Dim subKeys() As String = regUsers.GetSubKeyNames()
            Dim subKey As String
            For Each subKey In subKeys
                ' HKEY_USERS holds a subkey named by SID for each loaded profile, plus a
                ' "_Classes" companion. Contains matches either one, so any loaded profile for
                ' the SID returns True.
                If subKey.Trim.Contains(sid) Then
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return status
    End Function

    '''=============================================================================
    ''' <summary>
    ''' Change the rights of the user.
    ''' </summary>
    ''' <param name="username">User name whom right shold be assigned.</param>
    ''' <param name="path">Path of the file.</param>
    ''' <param name="allow">True to allow rights, false means cannot access.</param>
    Public Sub PermissionSet(ByVal allow As Boolean, ByVal username As String, ByVal path As String)
        Try
            If IO.File.Exists(path) Then
                Dim file As New IO.FileInfo(path)
                Dim security As System.Security.AccessControl.FileSecurity = file.GetAccessControl()

                ' The rule is added for the account in the current user's domain. For a local
                ' machine that is the computer name.
                Dim Account As String = Environment.UserDomainName & "\" & username
                If allow Then 'Set rights to the account/user.
                    security.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Account, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow))
                Else  'Remove rights of the account/user.
                    ' RemoveAccessRule drops only a FullControl Allow rule matching this
                    ' account. Deny rules and other grants stay.
                    security.RemoveAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Account, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow))
                End If

                file.SetAccessControl(security)
            End If

            ' The "Disallowed Successfully!" entry is written whenever allow is False, even
            ' when the file did not exist and nothing changed.
            If allow Then
            Else
                ErrorLog("", Environment.MachineName, "COMMON", "PermissionSet: " & username, "Disallowed Successfully!")
            End If

        Catch ex As Exception
            ErrorLog("", Environment.MachineName, "COMMON", "PermissionSet: " & username, ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    Public Sub UserLog()
        Try
            GC.Collect()
            If File.Exists(Application.StartupPath & "\LoggedUser.txt") Then
                GC.Collect()
                ' The file is deleted and recreated so it holds only the current user name. It
                ' never accumulates earlier names.
                File.Delete(Application.StartupPath & "\LoggedUser.txt")
                GC.Collect()
            End If
            File.CreateText(Application.StartupPath & "\LoggedUser.txt").Close()
            GC.Collect()
            Dim UserInfo As IO.TextWriter = New IO.StreamWriter(Application.StartupPath & "\LoggedUser.txt", True)
            UserInfo.WriteLine(Environment.UserName)
            UserInfo.Flush()
            UserInfo.Close()
            UserInfo.Dispose()

        Catch ex As Exception
            ErrorLog("", Environment.MachineName, "EvreRen:Common", "UserLog", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    Public Function CheckProcess(ByVal strProcessName As String) As Boolean
        Dim clsProcess() As Process = Process.GetProcesses()
        Dim strCheck As String
        Dim blnCheck As Boolean = False
        strCheck = strProcessName

        For Each p As Process In clsProcess
            ' Uses the same name rule as KillProcess: lowercase, no extension.
            If p.ProcessName.ToLower.Equals(strCheck) Then
                blnCheck = True
                Exit For
            End If
        Next

        Return blnCheck
    End Function

    Public Shared Function IsFileLocked(ByVal file As FileInfo) As Boolean
        Dim stream As FileStream = Nothing
        Try
            ' FileShare.None fails with IOException while any other handle is open, which
            ' counts as locked. Other exceptions, such as denied access, propagate to the
            ' caller.
            stream = file.Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        Catch ex As IOException
            Return True
        Finally
            If stream IsNot Nothing Then stream.Close()
        End Try

        'file is not locked
        Return False
    End Function

    '==========================
    'Get Connection String
    '==========================
    Public Sub SetconnectionSQL()
        Try
            Dim ds As DataSet
            Dim constrSQL As String = ""
            Dim database As String = ""
            Dim password As String = ""
            Dim userId As String = ""
            Dim dataSource As String = ""

            If strServerName <> "" Then
                ' The server that the pings of GetconnectionString chose.
                dataSource = strServerName
                userId = strUID
                password = strPassword
                database = strdb
            Else
                ' Before any ping, the first row flagged IsPrimary. With no such row, connSQL is left
                ' as it was, possibly Nothing, and no message is shown.
                ds = CreateDataSet("SELECT * FROM MstServerList WHERE IsPrimary = True")
                If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Exit Try
                dataSource = Trim(ds.Tables(0).Rows(0)("SQLDataSource"))
                userId = Trim(ds.Tables(0).Rows(0)("SQLUserID"))
                password = Trim(ds.Tables(0).Rows(0)("SQLPassword"))
                database = Trim(ds.Tables(0).Rows(0)("SQLDatabaseName"))
            End If

            constrSQL = "Persist Security Info=false;User ID=" & userId & ";password=" & password & ";Initial Catalog=" & database & ";Data Source=" & dataSource
            connSQL = New SqlConnection(constrSQL)

            If connSQL.State = ConnectionState.Closed Then connSQL.Open()

        Catch ex As Exception
            ' Connection failures are reported only by message box. connSQL may stay unopened
            ' and callers continue.
            MessageShow_Error("Child Safe Solutions cannot currently check for new updates." & Chr(13) & Chr(10) _
            & "Please make sure you are connected to the internet and try again at a later time.")
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the connection from the UpdateServer setting and the fixed values below instead of
    ''' MstServerList.
    ''' </summary>
    Public Sub SetconnectionSQL(ByVal bOldFunction As Boolean)
        Try
            Dim constrSQL As String = ""
            Dim database As String = ""
            Dim password As String = ""
            Dim userId As String = ""
            Dim dataSource As String = ""

            dataSource = My.Settings.UpdateServer
            userId = "<sql-user>"
            password = "<sql-password>"
            database = "<sql-database>"
            constrSQL = "Persist Security Info=false;User ID=" & userId & ";password=" & password & ";Initial Catalog=" & database & ";Data Source=" & dataSource
            connSQL = New SqlConnection(constrSQL)

            If connSQL.State = ConnectionState.Closed Then connSQL.Open()

        Catch ex As Exception
            MessageShow_Error("Child Safe Solutions cannot currently check for new updates." & Chr(13) & Chr(10) _
            & "Please make sure you are connected to the internet and try again at a later time.")
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' The install folder, set by the installer; the database is found under it when set.
    ''' </summary>
    Public strAppPath As String = ""

    Public Shared isLockedSaved As Boolean = False
    Public Shared isSuspendSaved As Boolean = False
    Public Shared gDisplayName As String = ""

    ''' <summary>
    ''' True when no Windows account has this name, so it is free to create.
    ''' </summary>
    Public Function CheckUser(ByVal UserName As String) As Boolean
        Return GetUserSID(UserName) = ""
    End Function

    ''' <summary>
    ''' Creates the Windows account with net.exe and puts it in Administrators for the
    ''' administrator profiles (5 and 7), else in Users. True when both commands succeed.
    ''' </summary>
    Public Function CreateUser(ByVal UserName As String, ByVal Password As String, ByVal ProfileID As String) As Boolean
        Dim strGroup As String = IIf(Val(ProfileID) = 5 Or Val(ProfileID) = 7, "Administrators", "Users")
        If RunNet("user """ & UserName & """ """ & Password & """ /add") <> 0 Then Return False
        Return RunNet("localgroup " & strGroup & " """ & UserName & """ /add") = 0
    End Function

    Public Sub RemoveSystemUser(ByVal UserName As String)
        RunNet("user """ & UserName & """ /delete")
    End Sub

    Private Function RunNet(ByVal strArguments As String) As Integer
        Dim oProcess As New Process
        oProcess.StartInfo.FileName = "net.exe"
        oProcess.StartInfo.Arguments = strArguments
        oProcess.StartInfo.UseShellExecute = False
        oProcess.StartInfo.CreateNoWindow = True
        oProcess.Start()
        oProcess.WaitForExit()
        Return oProcess.ExitCode
    End Function

    ''' <summary>
    ''' A form shown inside the main window: its theme closes it and it fills the main window.
    ''' </summary>
    Public Sub InitialiseUserControlForms(ByVal theme As Skinner.Theme)
        theme.reg_close = True
        theme.pbxMinimize.Visible = False
        theme.FindForm().WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Numbers the rows in the row header.
    ''' </summary>
    Public Shared Sub dgv_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
        Dim dgv As DataGridView = CType(sender, DataGridView)
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), dgv.RowHeadersDefaultCellStyle.Font, _
            New Rectangle(e.RowBounds.Left, e.RowBounds.Top, dgv.RowHeadersWidth, e.RowBounds.Height), _
            dgv.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
    End Sub

    ''' <summary>
    ''' Paints the column headers in the header style's colours.
    ''' </summary>
    Public Shared Sub dgv_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        If e.RowIndex = -1 And e.ColumnIndex >= 0 Then
            Dim dgv As DataGridView = CType(sender, DataGridView)
            Using brush As New SolidBrush(dgv.ColumnHeadersDefaultCellStyle.BackColor)
                e.Graphics.FillRectangle(brush, e.CellBounds)
            End Using
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.Background)
            e.Handled = True
        End If
    End Sub

    Public Sub PermissionSetFileEveryone(ByVal allow As Boolean, ByVal path As String)
        SetRights(allow, New System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing), path)
    End Sub

    Public Sub PermissionSetFolderEveryone(ByVal allow As Boolean, ByVal path As String)
        SetRights(allow, New System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing), path)
    End Sub

    Public Sub PermissionSetFolder(ByVal allow As Boolean, ByVal username As String, ByVal path As String)
        SetRights(allow, New System.Security.Principal.NTAccount(Environment.UserDomainName & "\" & username), path)
    End Sub

    ''' <summary>
    ''' Grants (or removes) full control of a file, or of a folder and what it holds.
    ''' </summary>
    Private Sub SetRights(ByVal allow As Boolean, ByVal account As System.Security.Principal.IdentityReference, ByVal path As String)
        Try
            If Directory.Exists(path) Then
                Dim security As System.Security.AccessControl.DirectorySecurity = Directory.GetAccessControl(path)
                Dim rule As New System.Security.AccessControl.FileSystemAccessRule(account, System.Security.AccessControl.FileSystemRights.FullControl, _
                    System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit, _
                    System.Security.AccessControl.PropagationFlags.None, System.Security.AccessControl.AccessControlType.Allow)
                If allow Then security.AddAccessRule(rule) Else security.RemoveAccessRule(rule)
                Directory.SetAccessControl(path, security)
            ElseIf File.Exists(path) Then
                Dim security As System.Security.AccessControl.FileSecurity = File.GetAccessControl(path)
                Dim rule As New System.Security.AccessControl.FileSystemAccessRule(account, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow)
                If allow Then security.AddAccessRule(rule) Else security.RemoveAccessRule(rule)
                File.SetAccessControl(path, security)
            End If
        Catch ex As Exception
            ErrorLog("", Environment.MachineName, "COMMON", "SetRights: " & path, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns off add-on installs in each Firefox profile under the Profiles folder (user.js).
    ''' </summary>
    Public Sub DisableFirefoxAddons(ByVal ProfilesFolder As String)
        Try
            If Not Directory.Exists(ProfilesFolder) Then Exit Sub
            Dim strPref As String = "user_pref(""xpinstall.enabled"", false);"
            For Each strProfile As String In Directory.GetDirectories(ProfilesFolder)
                Dim strUserJs As String = strProfile & "\user.js"
                If Not File.Exists(strUserJs) OrElse Not File.ReadAllText(strUserJs).Contains(strPref) Then
                    File.AppendAllText(strUserJs, strPref & vbCrLf)
                End If
            Next
        Catch ex As Exception
            ErrorLog("", Environment.MachineName, "Common", "DisableFirefoxAddons", ex.Message)
        End Try
    End Sub

End Class
