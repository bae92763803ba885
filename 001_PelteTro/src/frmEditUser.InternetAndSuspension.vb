#Region "Imports"

Imports System.Management
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.Diagnostics
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports System.Net.Sockets

#End Region

Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form


    Public Sub RegistryEntryForInternet(ByVal path As String, ByVal ip_path As String, ByVal strKeyName As String)

        Dim strbypassKeywordslist As String
        Dim dsurlkeywords As DataSet
        Dim sqlurlkeywords As String
        Dim i, j, k As Integer
        Dim bypass_Keywords As String
        Dim strKeywords() As String
        Try
            ' dsBypass must already be filled. With no rows, nothing is written. If it is Nothing,
            ' the exception is caught and logged below.
            If dsBypass.Tables(0).Rows.Count > 0 Then
                strbypassKeywordslist = ""
                sqlurlkeywords = "sELECT C.Keywords as CategoryDescription from TrnWebFilterCategory B,MstKeywordsURLs C "
                ' Doubling single quotes keeps the user name inside the SQL literal. For example,
                ' a'b becomes a''b.
                sqlurlkeywords = sqlurlkeywords & "where  C.CategoryDescriptionID_FK = B.CategoryID_FK and B.UserID_FK='" & Replace(strKeyName, "'", "''") & "' and C.CategoryID_FK=2"
                dsurlkeywords = common.CreateDataSet(sqlurlkeywords)
                For i = 0 To dsBypass.Tables(0).Rows.Count - 1
                    ' The stripped form is used only for matching. The raw entry plus ";" is what
                    ' goes into ProxyOverride.
                    bypass_Keywords = dsBypass.Tables(0).Rows(i)("bypass_Keywords").ToString().ToLower().Trim().Replace("http://", "").Replace("www", "").Replace("/", "").Replace("*", "").Replace(".", "")
                    strbypassKeywordslist = strbypassKeywordslist & dsBypass.Tables(0).Rows(i)("bypass_Keywords").ToString() & ";"
                    For j = 0 To dsurlkeywords.Tables(0).Rows.Count - 1
                        strKeywords = dsurlkeywords.Tables(0).Rows(j)("CategoryDescription").ToString().ToLower().Trim().Replace("http://", "").Replace("www", "").Replace("/", "").Split("."c)
                        For k = 0 To UBound(strKeywords)
                            If bypass_Keywords = strKeywords(k) OrElse bypass_Keywords = String.Join("", strKeywords) Then
                                Dim strURL As String = dsBypass.Tables(0).Rows(i)("bypass_Keywords").ToString() & ";"
                                strbypassKeywordslist = strbypassKeywordslist.Replace(strURL, "")
                            End If
                        Next
                    Next
                Next
                ' If every entry was filtered out, the hive is never loaded and the existing proxy
                ' settings are left alone.
                If Not strbypassKeywordslist.Trim = "" Then
                    '########### Sets the Registry value ##########################
                    load_reg(ip_path, strKeyName)
                    Dim systemroot As RegistryKey
                    Dim usersystemroot As RegistryKey
                    Dim _subkey As RegistryKey = Nothing
                    Dim Regsubkey As RegistryKey = Nothing
                    systemroot = Registry.Users
                    usersystemroot = Registry.Users
                    ' The hive is unloaded in Finally, also when a key cannot be written.
                    Try
                        _subkey = systemroot.OpenSubKey(path, True)
                        Dim subKeyControlPanel As String = strKeyName & "\Software\Policies\Microsoft\Internet Explorer\"
                        Dim subKeyProgramControl As String = strKeyName & "\Software\Policies\Microsoft\Internet Explorer\Restrictions"
                        Try
                            Regsubkey = usersystemroot.OpenSubKey(subKeyControlPanel, True)
                            If Regsubkey Is Nothing Then
                                Regsubkey = usersystemroot.CreateSubKey(subKeyControlPanel)
                            End If
                            Regsubkey.Close()
                            Regsubkey = usersystemroot.OpenSubKey(subKeyProgramControl, True)
                            If Regsubkey Is Nothing Then
                                Regsubkey = usersystemroot.CreateSubKey(subKeyProgramControl)
                            Else
                                Regsubkey.Close()
                                Regsubkey = usersystemroot.OpenSubKey(subKeyProgramControl, True)
                            End If
                            Regsubkey.SetValue("NoBrowserOptions", "1", RegistryValueKind.DWord)
                            Regsubkey.Close()
                            usersystemroot.Close()
                        Catch ex As Exception
                            Common.ErrorLog("", Environment.MachineName, Me.Name, "RegistryEntryForInternet-NoBrowserOptions", ex.Message)
                        End Try
                        If _subkey Is Nothing Then
                            _subkey = systemroot.CreateSubKey(path)
                        Else
                            _subkey.Close()
                            _subkey = systemroot.OpenSubKey(path, True)
                        End If
                        _subkey.SetValue("ProxyEnable", 1, RegistryValueKind.DWord)
                        ' Writing the value first means it always exists, so DeleteValue with
                        ' throwOnMissing = True does not throw when the key never had a User Agent.
                        _subkey.SetValue("User Agent", "", RegistryValueKind.String)
                        _subkey.DeleteValue("User Agent", True)
                        ' All three protocols go to the local proxy on port 8080. ProxyOverride holds
                        ' the semicolon-separated hosts that skip it.
                        _subkey.SetValue("ProxyServer", "http=127.0.0.1:8080;https=127.0.0.1:8080;ftp=127.0.0.1:8080", RegistryValueKind.String)
                        _subkey.SetValue("ProxyOverride", strbypassKeywordslist, RegistryValueKind.String)
                        _subkey.SetValue("NoBrowserOptions", "1", RegistryValueKind.DWord)
                    Finally
                        If Regsubkey IsNot Nothing Then Regsubkey.Close()
                        If _subkey IsNot Nothing Then _subkey.Close()
                        systemroot.Close()
                        ' This runs only after every key opened under the loaded hive has been
                        ' closed, because Windows will not unload a hive while handles into it are
                        ' open.
                        unload_reg(strKeyName, True)
                    End Try
                    '#############################################################
                End If
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "RegistryEntryForInternet", ex.Message)
        End Try
    End Sub
    Private Sub chkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged
        Dim i As Integer
        For i = 0 To chklstWindowsPolicy.Items.Count - 1 Step 1
            ' Every item follows the box, so unchecking it clears all items, including ones
            ' checked by hand.
            chklstWindowsPolicy.SetItemChecked(i, chkSelectAll.Checked)
        Next
    End Sub
    Private Sub dgvRestrictionLevel_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvRestrictionLevel.CellFormatting

        ' Only column 1 of data rows is coloured. The header row has RowIndex -1.
        If (e.RowIndex > -1 And (e.ColumnIndex = 1)) Then
            With e.CellStyle()
                ' The tests run in order and Contains is case-sensitive. A value holding two
                ' profile words takes the colour of the first match, with Administrator and Adult
                ' first.
                If (e.Value.ToString().Contains(("Administrator")) Or (e.Value.ToString().Contains("Adult"))) Then
                    .SelectionForeColor = Color.BlueViolet
                    .ForeColor = Color.BlueViolet
                ElseIf (e.Value.ToString().Contains("Child")) Then
                    .SelectionForeColor = Color.Chocolate
                    .ForeColor = Color.Chocolate
                ElseIf (e.Value.ToString().Contains("Young")) Then
                    .SelectionForeColor = Color.DarkSalmon
                    .ForeColor = Color.DarkSalmon
                ElseIf (e.Value.ToString().Contains("Teen")) Then
                    .SelectionForeColor = Color.DarkGreen
                    .ForeColor = Color.DarkGreen

                ElseIf (e.Value.ToString().Contains("Adolescent")) Then
                    .SelectionForeColor = Color.Purple
                    .ForeColor = Color.Purple

                ElseIf (e.Value.ToString().Contains("Custom")) Then
                    .SelectionForeColor = Color.Black
                    .ForeColor = Color.Black

                End If
            End With
        End If

    End Sub

    Private Sub IMBlocking()
        Dim strPath As String
        strPath = strKeyName.ToString() + "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"
        Dim strSkypeFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Skype\Phone\Skype.exe"
        ' Each messenger path is built under Program Files. Empty hive arguments are passed, so no
        ' NTUSER.DAT is named for these calls.
        Disable_Program(strSkypeFilePath, True, "", "", "")

        Dim strgoogletalkFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Google\Google Talk\googletalk.exe"
        Disable_Program(strgoogletalkFilePath, True, "", "", "")

        Dim straimFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Skype\AIM\aim.exe"
        Disable_Program(straimFilePath, True, "", "", "")

        Dim strmsnFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Windows Live\Messenger\msnmsgr.exe"
        Disable_Program(strmsnFilePath, True, "", "", "")

        Dim strPaltalkFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Paltalk Messenger\paltalk.exe"
        Disable_Program(strPaltalkFilePath, True, "", "", "")

        Dim strICQFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\ICQ7.2\ICQ.exe"
        Disable_Program(strICQFilePath, True, "", "", "")

        Dim strYahooFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Yahoo!\Messenger\YahooMessenger.exe"
        Disable_Program(strYahooFilePath, True, "", "", "")

    End Sub

#Region "suspend user"

    Private Function IsSuspendUser(ByRef dsSuspend As DataSet) As Boolean
        IsSuspendUser = False
        Dim FromDate As String
        Dim ToDate As String
        Try

            If dsSuspend.Tables(0).Rows.Count > 0 Then
                FromDate = dsSuspend.Tables(0).Rows(0)("RestrictionFromDate").ToString()
                ToDate = dsSuspend.Tables(0).Rows(0)("RestrictionEndDate").ToString()
                ' Both bounds are inclusive and compared by date, so a range that starts and ends
                ' today counts as suspended today. Only the first row is read.
                If (CDate(FromDate) <= Date.Today) And (CDate(ToDate) >= Date.Today) Then
                    IsSuspendUser = True
                Else
                    IsSuspendUser = False
                End If

            Else
                IsSuspendUser = False
            End If
        Catch ex As Exception
            IsSuspendUser = False

        End Try

    End Function


    Private Function SaveSuspendedProgramAccess(ByVal gUserName As String, ByRef isSuspended As Boolean) As Boolean
        Try
            SaveSuspendedProgramAccess = True
            Load_hv()
            strKeyName = gUserName.ToString()
            Dim strPath As String
            strPath = strKeyName.ToString() + "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"
            '*********Delete  registry values in runtime(avoid conflicts)**********
            DeleteSubKeyChilds(strPath, Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" & strKeyName.ToString() & "\NTUSER.DAT", strKeyName.ToString())
            '******************************************************************
            Dim ds As DataSet
            Dim SQL As String
            SQL = "SELECT * FROM UsrProgramBlocked WHERE UsrAccountID_FK = '" & Replace(strKeyName, "'", "''") & "' ORDER BY UsrProgramUsageID"
            ds = common.CreateDataSet(SQL)

            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' The rows are kept in gDTRestrictedProgramList before the table rows are
                    ' deleted, so the blocked list is still in memory after UsrProgramBlocked is
                    ' emptied. With no rows, the previous table stays in place.
                    gDTRestrictedProgramList = ds.Tables(0)
                    ' The stored rows are deleted and the programs are blocked again only when the
                    ' user is not suspended. A suspended user keeps the table untouched.
                    If Not isSuspended Then
                        SQL = "Delete from UsrProgramBlocked where UsrAccountID_FK='" & Replace(strKeyName, "'", "''") & "'"
                        common.ExecuteDML(SQL)
                        Disable_Program(strPath, True, "DisallowRun", Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" & strKeyName.ToString() & "\NTUSER.DAT", strKeyName.ToString())
                        '###################IMBlocking ########################################
                        BlockIMs()
                        '#####################################################################
                    End If
                End If
            End If
            ' ds is only cleared and disposed on the normal path. A thrown error leaves it for the
            ' collector in Finally.
            ds.Clear()
            ds.Dispose()

            Exit Function
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "SaveProgramAccess", ex.Message)
            ' The error is logged and then rethrown, so callers must handle it. The function
            ' returns True only when no exception occurs.
            Throw ex
        Finally
            GC.Collect()
        End Try

    End Function


    Private Sub SetSuspendWindowsPolicyForRespectiveUsers(ByVal strUserName As String, ByRef isSuspended As Boolean)
        Dim restrictedList As DataSet
        Dim countWindowsPolicy As Integer
        Dim strWindowsQuery As String = ""
        restrictedList = New DataSet
        Try
            Load_hv()
            ' Each row picks its policy by WindowsPolicyID_FK (1 NoControlPanel ... 9 DisableCMD).
            ' A policy without a row is left untouched. Policies 10 and 11 change nothing.
            strWindowsQuery = "SELECT * FROM UsrWindowsConfigRestriction WHERE UsrAccountID_FK = '" & Replace(strUserName, "'", "''") & "' ORDER BY WindowsPolicyID_FK"
            restrictedList = common.CreateDataSet(strWindowsQuery)
            If restrictedList.Tables.Count > 0 Then
                If isSuspended = True Then
                    For countWindowsPolicy = 0 To restrictedList.Tables(0).Rows.Count - 1
                        Dim intPolicyID As Integer = CInt(restrictedList.Tables(0).Rows(countWindowsPolicy)("WindowsPolicyID_FK"))
                        If intPolicyID = 1 Then
                            ' Suspension passes each restricted flag to RegEnable. The branch
                            ' below passes the same flags to RegDisable.
                            Dim flagNoControlPanel As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoControlPanel Then
                                RegEnable("NoControlPanel", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 2 Then
                            Dim flagNoDrives As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoDrives Then
                                ' The hive path is built from the strKeyName field, not from
                                ' strUserName, so strKeyName must already hold this user's name
                                ' before the call.
                                Disable_explorer("\software\Microsoft\Windows\CurrentVersion\Policies\explorer", True, Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" & strKeyName & "\NTUSER.DAT", Common.gUserName, 0, "NoDrives")
                            End If
                        ElseIf intPolicyID = 3 Then
                            Dim flagNoRun As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoRun Then
                                RegEnable("NoRun", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 4 Then
                            Dim flagNoAddRemove As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoAddRemove Then
                                RegEnable("NoAddRemove", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 5 Then
                            Dim flagNoSetTaskbar As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoSetTaskbar Then
                                RegEnable("NoSetTaskbar", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 6 Then
                            Dim flagNoDispCPL As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoDispCPL Then
                                RegEnable("NoDispCPL", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                            End If

                        ElseIf intPolicyID = 7 Then
                            Dim flagNoWindowsUpdate As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoWindowsUpdate Then
                                RegEnable("NoWindowsUpdate", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 8 Then
                            Dim flagDisableTaskMgr As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagDisableTaskMgr Then
                                RegEnable("DisableTaskMgr", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                            End If

                        ElseIf intPolicyID = 9 Then
                            Dim flagDisableCMD As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagDisableCMD Then
                                RegEnable("DisableCMD", "\Software\Policies\Microsoft\Windows\System")
                            End If
                        ElseIf intPolicyID = 10 Then
                            ' Run Start-Up
                        ElseIf intPolicyID = 11 Then
                            ' Run Once

                        End If
                    Next
                Else
                    For countWindowsPolicy = 0 To restrictedList.Tables(0).Rows.Count - 1
                        Dim intPolicyID As Integer = CInt(restrictedList.Tables(0).Rows(countWindowsPolicy)("WindowsPolicyID_FK"))
                        If intPolicyID = 1 Then
                            Dim flagNoControlPanel As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoControlPanel Then
                                RegDisable("NoControlPanel", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If

                        ElseIf intPolicyID = 2 Then
                            Dim flagNoDrives As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoDrives Then
                                ' 67108863 is 2^26 − 1. NoDrives reads each of the low 26 bits as
                                ' one drive letter, A to Z, so every bit is set. The suspended
                                ' branch passes 0 instead.
                                Disable_explorer("\software\Microsoft\Windows\CurrentVersion\Policies\explorer", True, Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" & strKeyName & "\NTUSER.DAT", Common.gUserName, 67108863, "NoDrives")
                            End If

                        ElseIf intPolicyID = 3 Then
                            Dim flagNoRun As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoRun Then
                                RegDisable("NoRun", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 4 Then
                            Dim flagNoAddRemove As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoAddRemove Then
                                RegDisable("NoAddRemove", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 5 Then
                            Dim flagNoSetTaskbar As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoSetTaskbar Then
                                RegDisable("NoSetTaskbar", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If
                        ElseIf intPolicyID = 6 Then
                            Dim flagNoDispCPL As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoDispCPL Then
                                RegDisable("NoDispCPL", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                            End If
                        ElseIf intPolicyID = 7 Then
                            Dim flagNoWindowsUpdate As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagNoWindowsUpdate Then
                                RegDisable("NoWindowsUpdate", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                            End If

                        ElseIf intPolicyID = 8 Then
                            Dim flagDisableTaskMgr As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagDisableTaskMgr Then
                                RegDisable("DisableTaskMgr", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                            End If

                        ElseIf intPolicyID = 9 Then
                            Dim flagDisableCMD As Boolean = Convert.ToBoolean(restrictedList.Tables(0).Rows(countWindowsPolicy)("IsRestricted"))
                            If flagDisableCMD Then
                                RegDisable("DisableCMD", "\Software\Policies\Microsoft\Windows\System")
                            End If

                        ElseIf intPolicyID = 10 Then
                            ' Run Start-Up

                        ElseIf intPolicyID = 11 Then
                            ' Run Once

                        End If
                    Next
                End If

            End If
            Exit Sub
        Catch ex As Exception

            Throw ex

        Finally
            GC.Collect()
        End Try
    End Sub


    Private Sub SetSuspendedUserLoginRestrictions(ByVal strUserName As String)

        Try
            Dim batFilePath As String
            Dim RestrictionSetStatus As Integer
            batFilePath = Application.StartupPath & "\NetUser.bat"
            Dim objProcess As New Process()
            objProcess.StartInfo.FileName = "cmd.exe"
            ' /times:ALL lets the account log on at any hour. The quotes keep names that contain
            ' spaces as one argument.
            objProcess.StartInfo.Arguments = "/c net user " & Chr(34) & strUserName & Chr(34) & " /times:ALL"
            objProcess.StartInfo.UseShellExecute = False
            objProcess.StartInfo.RedirectStandardOutput = True
            objProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            objProcess.StartInfo.CreateNoWindow = True
            objProcess.Start()
            ' Standard output is read to the end before WaitForExit. If the redirected buffer
            ' filled up, the child could block while this thread waited for it to exit.
            Console.WriteLine(objProcess.StandardOutput.ReadToEnd())
            objProcess.WaitForExit()
            Dim ExitCode As Integer = objProcess.ExitCode

            ' Any positive exit code from net user counts as a failure. The .bat file is still
            ' deleted either way.
            If ExitCode > 0 Then
                RestrictionSetStatus = 1
                If objProcess.HasExited = False Then
                    objProcess.Kill()
                End If
                MessageBox.Show("Failed to update the login hours for the user:" & strUserName & "...", strUserName & "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                RestrictionSetStatus = 0
            End If
            objProcess.Dispose()
            If System.IO.File.Exists(batFilePath) Then
                System.IO.File.Delete(batFilePath)
            End If
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

#End Region



    Private Sub ChkRestricted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRestricted.CheckedChanged

    End Sub

    Public Sub ResetWebFilteringSettingsByProfile(ByRef username As String, ByRef ProfileID As String)
        Dim dsDefaultCategories As New DataSet
        Dim i As Integer
        Dim strDeleteQuery As String
        Dim strQuery As String
        Dim strSelectQuery As String = ""
        Try
            strDeleteQuery = "Delete from TrnWebFilterCategory where UserID_FK='" & Replace(username.Trim(), "'", "''") & "'"
            common.ExecuteDML(strDeleteQuery)
            Load_hv()
            ' Profiles 1 to 4 map to the Child, Young, Adolescent and Teen columns. Any other
            ' value inserts no categories, and because the delete above has already run, the user
            ' is left with none.
            If Val(ProfileID) = 1 Then
                strSelectQuery = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForChild='Y'"
            ElseIf Val(ProfileID) = 2 Then
                strSelectQuery = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForYoung='Y'"
            ElseIf Val(ProfileID) = 3 Then
                strSelectQuery = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForAdolescent='Y'"
            ElseIf Val(ProfileID) = 4 Then
                strSelectQuery = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForTeen='Y'"
            End If
            If Not strSelectQuery = "" Then
                dsDefaultCategories = common.CreateDataSet(strSelectQuery)
                For i = 0 To dsDefaultCategories.Tables(0).Rows.Count - 1
                    ' The category ID is concatenated without quotes, so the column is taken to be
                    ' numeric.
                    strQuery = "Insert Into TrnWebFilterCategory(UserID_FK,CategoryID_FK) values('" & Replace(username.Trim(), "'", "''") & "'," & dsDefaultCategories.Tables(0).Rows(i)("CategoryID_FK") & ")"
                    common.ExecuteDML(strQuery)
                Next
                BlockIMs()
            Else
                chkEnableSafeSearch.Checked = False
            End If
            ' CDbl throws on text that Val would read as 0, such as an empty ProfileID. The catch
            ' below then fires after the category rows are already gone.
            If CDbl(ProfileID) = 1 Then
                ' Profile 1 always forces both web-search blocking and SafeSearch on, whatever the
                ' checkbox shows. The other profiles follow the checkbox.
                strQuery = "UPDATE UsrAccountMaster SET BlockWebSearch='Y' , EnableSafeSearch='Y' where UsrLogInName='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(strQuery)
            Else
                If chkEnableSafeSearch.Checked Then
                    strQuery = "UPDATE UsrAccountMaster SET BlockWebSearch='' , EnableSafeSearch='Y' where UsrLogInName='" & Replace(username, "'", "''") & "'"
                Else
                    strQuery = "UPDATE UsrAccountMaster SET BlockWebSearch='' , EnableSafeSearch='' where UsrLogInName='" & Replace(username, "'", "''") & "'"
                End If
                common.ExecuteDML(strQuery)
            End If
            strKeyName = username.ToString()
            Dim strPath As String
            strPath = strKeyName.ToString() + "\software\Microsoft\Windows\CurrentVersion\Internet Settings"
            RegistryEntryForInternet(strPath, Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" & strKeyName.ToString() & "\NTUSER.DAT", strKeyName.ToString())
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "ResetWebFilteringSettingsByProfile", ex.Message)
            common.MessageShow_Error(ex.ToString())
        Finally
            GC.Collect()
        End Try
    End Sub

    Public Sub ResetWindowsAdvancedSettingsByProfile(ByRef username As String, ByRef ProfileID As String)
        Dim dsDefaultPolicies As New DataSet
        Dim i As Integer
        Dim strDeleteQuery As String
        Dim strQuery As String
        Dim strSelectQuery As String = ""
        Try
            strDeleteQuery = "Delete from UsrWindowsConfigRestriction where UsrAccountID_FK='" & Replace(username.Trim(), "'", "''") & "'"
            common.ExecuteDML(strDeleteQuery)
            If Val(ProfileID) = 1 Then
                strSelectQuery = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForChild='Y'"
            ElseIf Val(ProfileID) = 2 Then
                strSelectQuery = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForYoung='Y'"
            ElseIf Val(ProfileID) = 3 Then
                strSelectQuery = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForAdolescent='Y'"
            ElseIf Val(ProfileID) = 4 Then
                strSelectQuery = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForTeen='Y'"
            End If
            If Not strSelectQuery = "" Then
                dsDefaultPolicies = common.CreateDataSet(strSelectQuery)
                For i = 0 To dsDefaultPolicies.Tables(0).Rows.Count - 1
                    ' Every default policy for the profile is inserted as restricted. No row is
                    ' written for a policy that is off.
                    strQuery = "Insert Into UsrWindowsConfigRestriction(UsrAccountID_FK,WindowsPolicyID_FK,IsRestricted) values('" & Replace(username.Trim(), "'", "''") & "'," & dsDefaultPolicies.Tables(0).Rows(i)("PolicyID_FK") & "," & Boolean.TrueString.ToString() & ")"
                    common.ExecuteDML(strQuery)
                Next
            End If
            ' This runs even when no profile matched. The table is then empty and the policies are
            ' reapplied from that empty state.
            SetWindowsPolicyForRespectiveUsers(username.Trim())
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "ResetWindowsAdvancedSettingsByProfile", ex.Message)
            common.MessageShow_Error(ex.ToString())
        Finally
            GC.Collect()
        End Try
    End Sub


End Class
