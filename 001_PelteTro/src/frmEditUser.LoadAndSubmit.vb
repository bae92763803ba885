' Loads and saves the per-user restriction settings behind the user-management form. On load it
' reads the user's lock-out, suspension and default-profile rows. It sets button captions, plus
' the isLockedSaved and isSuspendSaved flags, from whether today falls inside each stored date
' range. On submit it validates the password, stores the chosen profile and search flags, and
' moves the Windows account between the Administrators and Users groups to match the profile. It
' then either resets every setting to the new profile's defaults or saves the edited settings and
' reapplies Windows policies. ProfileID and old_ProfileID, captured at load, decide which path the
' submit takes.
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.IO
Imports WindowsFirewall
Imports System.Threading
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.Security
Imports System.Security.AccessControl
Imports System.ComponentModel
Imports PelteTro.Common

Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
    'THe below variables uses to store the profileid when default app ic checked
#End Region

    ''' <summary>
    ''' Order matters here: ProfileID and old_ProfileID must be captured from gProfileID before the
    ''' submit handler compares them. strKeyName must also be set before SetLockoutUser builds its
    ''' SQL and registry path from it. Any exception is shown to the user, and the cursor is
    ''' restored in Finally whatever happens.
    ''' </summary>
    Private Sub frmEditUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Both flags are reset first so a form reopened for another user does not carry over
            ' the previous state; the queries below set them True only when today is inside a
            ' stored range.
            isLockedSaved = False
            isSuspendSaved = False
            Me.Text = "Manage Restrictions For User " & gDisplayName
            EntryTheme1.pbxClose.Location = New Point(550, 0)
            EntryTheme1.pbxMinimize.Location = New Point(508, 0)
            EntryTheme1.reg_close = True
            'To display tooltip of help text 
            PrepareHelpToolTip()

            ProfileID = gProfileID
            ' old_ProfileID keeps the profile as loaded; the submit handler treats any difference
            ' from ProfileID as a profile change and resets all settings to the new profile's
            ' defaults.
            old_ProfileID = gProfileID
            GetUserSearchPreference()
            tcRestrictionInternet.SelectedIndex = 0
            PrepareFlexGrid(c1flexClassicRestrictionComputer)
            PrepareFlexGrid(c1flexClassicRestrictionInternetUsage)
            PopulateTreeViewWebFilter()
            'ToChecked  Nodes From Treeview
            PopulateCheckNode()
            AdjustRestrictionButtons(False, False, False, "Computer")
            AdjustRestrictionButtons(False, False, False, "Internet")
            PopulateWindowsConfigCheckListBox()
            ' The literal name in the check box caption is replaced by the display name of the
            ' user being edited.
            ChkPreventReplacing.Text = ChkPreventReplacing.Text.Replace("Jordan", gDisplayName)

            AdjustTabs(False, False, False, False, False, False)
            '*Enable or Disable Default buttons based on the logged in user
            PopulateDataGrid()
            ' strKeyName is kept on the form because SetLockoutUser, called later from submit,
            ' reads it instead of taking a parameter.
            strKeyName = gUserName.ToString()
            Populate_bypasslist(gUserName)


            Dim reg_path As String
            reg_path = strKeyName.ToString() & "\software\Microsoft\Windows\CurrentVersion\Internet Settings"
            Dim dt_Query As New DataTable
            ' Quotes in the login name are doubled so the name stays inside the SQL string
            ' literal; only the first returned row is used below.
            dt_Query = common.CreateDataTable("SELECT * FROM UsrLockOut WHERE UsrAccountID_FK = '" & Replace(gUserName, "'", "''") & "'", dt_Query.TableName)
            If dt_Query.Rows.Count > 0 Then
                Dim fromD As New DateTime
                Dim toD As New DateTime
                ' Appending an empty string turns a DBNull field into a string, which
                ' DateTime.Parse rejects with an exception, so the outer Catch shows the error and
                ' the rest of loading is skipped.
                fromD = DateTime.Parse(dt_Query.Rows(0)("LockFromDate") & "")
                toD = DateTime.Parse(dt_Query.Rows(0)("LockEndDate") & "")
                ErrorLog("", Environment.MachineName, Me.Name, "frmEditUser_Load : User Lock out Check", "Today - " & DateTime.Today.ToString() & ",FromDate - " & fromD & ",ToDate - " & toD)
                ' Both ends are inclusive and today is taken at midnight: with a range of 1 March
                ' to 5 March the user counts as locked on both 1 and 5 March, and an end stored as
                ' 5 March 18:00 also still covers 5 March.
                If DateTime.Compare(DateTime.Today, fromD) >= 0 And DateTime.Compare(DateTime.Today, toD) <= 0 Then
                    btnLockoutUser.Text = "Unlock User..."
                    isLockedSaved = True

                Else
                    ' When the stored lock-out range is over, the lock-out script is rewritten
                    ' through a temporary frmLockOutUser; a failure is only logged so loading goes
                    ' on.
                    Try
                        Dim objlockout As New frmLockOutUser
                        objlockout.WriteToLockoutVBScript()
                        objlockout.Dispose()
                    Catch ex As Exception
                        ErrorLog("", Environment.MachineName, Me.Name, "frmEditUser_Load : Replace SetLockoutUser with above", ex.Message)
                    End Try

                    btnLockoutUser.Text = "Lock out User..."
                    isLockedSaved = False
                End If
            Else
                btnLockoutUser.Text = "Lock out User..."
                isLockedSaved = False
            End If

            Dim dt_Query1 As New DataTable
            dt_Query1 = common.CreateDataTable("SELECT * FROM UsrSuspendedRestriction WHERE UsrAccountID_FK = '" & Replace(gUserName, "'", "''") & "'", dt_Query1.TableName)
            If dt_Query1.Rows.Count > 0 Then
                Dim fromD As New DateTime
                Dim toD As New DateTime
                fromD = DateTime.Parse(dt_Query1.Rows(0)("RestrictionFromDate") & "")
                toD = DateTime.Parse(dt_Query1.Rows(0)("RestrictionEndDate") & "")
                ' Same inclusive date rule as the lock-out check, applied to the suspension range.
                If DateTime.Compare(DateTime.Today, fromD) >= 0 And DateTime.Compare(DateTime.Today, toD) <= 0 Then
                    btnSuspendRestrictions.Text = "Reinitiate Restrictions.."
                    isSuspendSaved = True

                Else

                    ' An out-of-range suspension is processed through DoSuspension and the
                    ' suspended program access is saved with False, and the button goes back to
                    ' offering a new suspension.
                    DoSuspension()
                    SaveSuspendedProgramAccess(gUserName, False)
                    btnSuspendRestrictions.Text = "Suspend Restrictions.."
                    isSuspendSaved = False
                End If
            Else
                btnSuspendRestrictions.Text = "Suspend Restrictions.."
                isSuspendSaved = False
            End If

            GrbWindowsPassword.Text = "Create or change windows login password for user " & gUserName

            Dim dt_Query2 As New DataTable
            dt_Query2 = common.CreateDataTable("SELECT DefaultApplied From UsrAccountMaster Where UsrLogInName ='" & Replace(gUserName, "'", "''") & "'", dt_Query2.TableName)
            If dt_Query2.Rows.Count > 0 Then
                ' Only the exact value Y sets userDefaultApplied; nothing here sets it to False,
                ' so for any other value it keeps what it held before load.
                If dt_Query2.Rows(0)("DefaultApplied") & "" = "Y" Then
                    userDefaultApplied = True
                End If
            End If
            dt_Query2.Clear()
            dt_Query2.Dispose()
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Reapplies the lock-out shell for strKeyName whenever that user has any row in UsrLockOut;
    ''' the row's dates are not checked here. Errors are logged, not shown.
    ''' </summary>
    Public Sub SetLockoutUser()
        Dim dt_Query As New DataTable("UsrLockOut")
        Dim strSQL As String = "Select * from UsrLockOut Where UsrAccountID_FK = '" & Replace(strKeyName, "'", "''") & "'"
        Try
            dt_Query = common.CreateDataTable(strSQL, dt_Query.TableName)
            If dt_Query.Rows.Count > 0 Then
                Dim reg_path As String = ""
                ' The path is opened under HKEY_USERS, so its first segment must be the same key
                ' name that is passed on for loading the hive.
                reg_path = strKeyName.ToString() & "\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon"

                ' The hive file is looked up under the system drive's Documents and Settings
                ' folder, using the login name as the profile folder name.
                RegistryEntryForLockoutUser(reg_path, Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\Documents and Settings\" & strKeyName.ToString() & "\NTUSER.DAT", strKeyName.ToString())
            End If

        Catch ex As Exception
            ErrorLog("", Environment.MachineName, Me.Name, "SetLockoutUser", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the user's hive file under strKeyName, writes the Winlogon Shell value so that logon
    ''' starts LockoutUser.vbs through wscript.exe from the application folder, then unloads the
    ''' hive. The strKeyName parameter shadows the form field of the same name.
    ''' </summary>
    Public Sub RegistryEntryForLockoutUser(ByVal path As String, ByVal ip_path As String, ByVal strKeyName As String)
        Try
            load_reg(ip_path, strKeyName)
            ErrorLog("", Environment.MachineName, Me.Name, "RegistryEntryForLockoutUser", "Start")
            Dim OpenReg As RegistryKey = Registry.Users
            Dim key As RegistryKey = Nothing
            ' The hive is unloaded in Finally, also when the key cannot be written.
            Try
                ' The key is opened writable first; when it is absent it is created, otherwise it
                ' is closed and opened writable again before the value is set.
                key = OpenReg.OpenSubKey(path, True)
                If key Is Nothing Then
                    key = OpenReg.CreateSubKey(path)
                Else
                    key.Close()
                    key = OpenReg.OpenSubKey(path, True)
                End If

                ' The script path is wrapped in Chr(34) quotes so that an application folder
                ' containing spaces is still passed to wscript.exe as a single argument.
                key.SetValue("Shell", Environment.GetFolderPath(System.Environment.SpecialFolder.System) + "\wscript.exe " & Chr(34) & Application.StartupPath() & "\LockoutUser.vbs" & Chr(34), RegistryValueKind.String)
            Finally
                ' Handles into the hive are closed before unload_reg, since a registry hive
                ' generally cannot be unloaded while keys inside it remain open.
                If key IsNot Nothing Then key.Close()
                OpenReg.Close()
                unload_reg(strKeyName, True)
            End Try
            ErrorLog("", Environment.MachineName, Me.Name, "RegistryEntryForLockoutUser", "End")
        Catch ex As Exception
            ErrorLog("", Environment.MachineName, Me.Name, "RegistryEntryForLockoutUser", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Submits the form. After validation it stores the profile and search options and fixes the
    ''' Windows group. If the profile changed, every usage, login, web, Windows and program setting
    ''' is reset to the new profile's defaults and DefaultApplied becomes Y. Otherwise the edited
    ''' settings are saved and DefaultApplied becomes N. Suspension is then applied or cleared and
    ''' the form closes.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim blnFlag As Boolean = True
        Dim sSQL As String
        Dim bWindowsLoginPolicy As Boolean = False
        Dim bWindowsLoginPolicy_Account As Boolean = False
        Dim Administrator_Account_Changed As Boolean = True
        Dim bAccountUpdated As Boolean = False
        Try
            ' Password checks run only when something other than spaces was typed, and both fields
            ' are trimmed first, so ' abc ' matches 'abc'; an empty password leaves the Windows
            ' password as it is.
            If txtPwd.Text.Trim <> "" Then
                If txtPwd.Text.Trim <> txtConfirmPwd.Text.Trim Then

                    common.MessageShow_Error("This Password does not match with Confirm Password! Please provide the correct one.")
                    Exit Sub
                End If

                ' For example 'ab' has length 2 and is rejected, while 'abc' passes.
                If Len(txtPwd.Text.Trim) > 0 And Len(txtPwd.Text.Trim) < 3 Then
                    common.MessageShow_Error("Password should be of atleast 3 characters.")
                    Exit Sub
                End If

            End If

            If blnFlag = True Then

                If Administrator_Account_Changed = True Then
                    ' Confirmation is asked only when the profile differs from the one loaded;
                    ' answering No returns before anything is written to the database or to
                    ' Windows.
                    If ProfileID <> old_ProfileID Then
                        If MessageBox.Show("You are about to change the User Profile configuration settings, please confirm this change by clicking on " & Chr(34) & "Yes" & Chr(34) & " to proceed." _
                                            , "Child Safe Solutions - Manage User", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If

                    Cursor.Current = Cursors.WaitCursor
                    ' The Windows password is set only for at least 3 characters, the same minimum
                    ' enforced above.
                    If Len(txtPwd.Text.Trim) >= 3 Then
                        SetUserLoginRestrictions(gUserName, txtPwd.Text.Trim)
                    End If
                    gProfileID = ProfileID
                    sSQL = "Update UsrAccountMaster Set UsrProfileID_FK=" & ProfileID & _
                                    ",BlockWebSearch = '" & IIf(chkBlockWebSearch.Checked = True, "Y", "N") & _
                                    "', EnableSafeSearch = '" & IIf(chkEnableSafeSearch.Checked = True, "Y", "N") & _
                                    "' Where UsrLogInName='" & Replace(gUserName, "'", "''") & "'"


                    common.ExecuteDML(sSQL)

                    ' Group membership follows the profile: an account now in Administrators with
                    ' profile 1, 2, 3, 4 or 6 is moved to Users, and a Users account with profile
                    ' 5 or 7 is moved to Administrators. Val reads the profile as a number, so
                    ' '05' counts as 5.
                    If (gUserType.Trim = "Administrators" And (Val(ProfileID) = 1 Or Val(ProfileID) = 2 Or Val(ProfileID) = 3 Or Val(ProfileID) = 4 Or Val(ProfileID) = 6)) Then
                        SetUserAccount_type_delete_account(gUserName, "Administrators", "Users")
                    ElseIf (gUserType.Trim = "Users" And (Val(ProfileID) = 5 Or Val(ProfileID) = 7)) Then
                        SetUserAccount_type_delete_account(gUserName, "Users", "Administrators")
                        ' On Windows XP the newly promoted account also has PermissionSet applied
                        ' to the database file and its lock file.
                        If OSInfo.OSInfo.GetOSName.ToUpper = "WINDOWS XP" Then
                            common.PermissionSet(True, gUserName, Application.StartupPath() & "\Database\PCS.mdb")
                            common.PermissionSet(True, gUserName, Application.StartupPath() & "\Database\PCS.ldb")
                        End If
                    End If

                    'added for admin
                    If Val(ProfileID) = 5 Or Val(ProfileID) = 7 Then
                        ' For profiles 5 and 7 an unchanged profile only applies login policy,
                        ' without saving usage or program settings. For 1 to 4, and for any other
                        ' value, an unchanged profile saves usage, programs and Windows policy. A
                        ' changed profile always sets bWindowsLoginPolicy_Account so the reset
                        ' path runs instead.
                        bWindowsLoginPolicy = True
                        If Val(old_ProfileID) <> Val(ProfileID) Then
                            bWindowsLoginPolicy_Account = True
                            bWindowsLoginPolicy = False
                        End If
                    ElseIf Val(ProfileID) = 1 Or Val(ProfileID) = 2 Or Val(ProfileID) = 3 Or Val(ProfileID) = 4 Then
                        If Val(old_ProfileID) <> Val(ProfileID) Then
                            bWindowsLoginPolicy_Account = True
                            bWindowsLoginPolicy = False
                        Else
                            SaveComputerAndInternetUsage()
                            SaveProgramAccess()
                            ' bWindowsLoginPolicy takes the return value, so login restrictions,
                            ' Windows policy and the lock-out shell below are reapplied only when
                            ' it is True.
                            bWindowsLoginPolicy = SetUserWindowsPolicyRestrictions()
                        End If
                    Else
                        If Val(old_ProfileID) <> Val(ProfileID) Then
                            bWindowsLoginPolicy_Account = True
                            bWindowsLoginPolicy = False
                            ' When the loaded profile was blank, programs and Windows policy are
                            ' saved before the reset; the return value is not kept, so
                            ' bWindowsLoginPolicy stays False.
                            If Trim(old_ProfileID) = "" Then
                                SaveProgramAccess()
                                SetUserWindowsPolicyRestrictions()
                            End If
                        Else
                            SaveComputerAndInternetUsage()
                            SaveProgramAccess()
                            bWindowsLoginPolicy = SetUserWindowsPolicyRestrictions()
                        End If

                    End If


                    ' Reset order: usage rows are rebuilt first, then login restrictions without a
                    ' password, then web filtering, Windows settings and programs for the new
                    ' profile; DefaultApplied Y records that profile defaults are in force.
                    If bWindowsLoginPolicy_Account = True Then
                        ResetComputerUsage(gUserName)
                        SetUserLoginRestrictions(gUserName)
                        ResetWebFilteringSettingsByProfile(gUserName, ProfileID)
                        ResetWindowsAdvancedSettingsByProfile(gUserName, ProfileID)
                        ResetProgramSettingsByProfile(gUserName, ProfileID)

                        sSQL = "Update UsrAccountMaster Set DefaultApplied='Y' Where UsrLogInName='" & Replace(gUserName, "'", "''") & "'"
                        common.ExecuteDML(sSQL)
                    Else
                        ' On this path the edited web categories are always saved, while
                        ' DefaultApplied N records that the settings no longer simply follow the
                        ' profile defaults.
                        SaveWebFilterCategory()
                        If bWindowsLoginPolicy = True Then
                            SetUserLoginRestrictions(gUserName)
                            SetWindowsPolicyForRespectiveUsers(gUserName)
                            SetLockoutUser()
                        End If

                        sSQL = "Update UsrAccountMaster Set DefaultApplied='N' Where UsrLogInName='" & Replace(gUserName, "'", "''") & "'"
                        common.ExecuteDML(sSQL)
                    End If

                    ' isSuspendSaved, set at load when today falls inside the stored suspension
                    ' range, chooses between re-running the suspension and saving suspended
                    ' program access with False.
                    If isSuspendSaved = True Then
                        DoSuspension()
                    Else
                        SaveSuspendedProgramAccess(gUserName, False)
                    End If
                    ' bAccountUpdated is set before the message and Close, so Finally clears both
                    ' saved flags only after a completed update; an earlier exception leaves them
                    ' as they were.
                    bAccountUpdated = True
                    MessageBox.Show("Account has been updated successfully!", "Manage User", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                    Me.Close()

                    Exit Sub
                Else
                    common.MessageShow_Error("This Password does not match! Please provide the correct one.")
                    txtPwd.Text = ""
                    txtPwd.Focus()
                End If
            End If
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
            If bAccountUpdated = True Then
                isLockedSaved = False
                isSuspendSaved = False
            End If
            Cursor.Current = Cursors.Arrow
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the user's web filter rows with the profile's set. Profile 3 or lower, including a
    ''' non-numeric value that Val reads as 0, gets every category, and profile 4 gets category 1
    ''' and its children. Any other profile falls back to SaveWebFilterCategory after the existing
    ''' rows have already been deleted. Profile 1 then forces both search flags to Y; otherwise safe
    ''' search follows the check box and web search blocking is cleared.
    ''' </summary>
    Private Sub SetWebFilteringSettingsByProfile(ByRef username As String, ByRef ProfileID As String)
        Dim ds As New DataSet
        Dim stSQL As String
        Dim strWebRestriction As String = ""
        Try
            stSQL = "Delete from TrnWebFilterCategory where UserID_FK='" & Replace(username.Trim, "'", "''") & "'"
            common.ExecuteDML(stSQL)
            'To Load Web Filter Based on Profile
            Dim xCtr As Integer

            If Val(ProfileID) <= 3 Then
                strWebRestriction = "SELECT * FROM MstWebFilterCategory"
            ElseIf Val(ProfileID) = 4 Then
                strWebRestriction = "SELECT * FROM MstWebFilterCategory WHERE PARENTID = 1 OR CATEGORYID = 1"
            End If

            If strWebRestriction <> "" Then
                ds = common.CreateDataSetSQL(strWebRestriction)
                For xCtr = 0 To ds.Tables(0).Rows.Count - 1
                    ' One insert per category; CategoryID is written without quotes, so the column
                    ' is written as a number.
                    stSQL = "Insert Into TrnWebFilterCategory(UserID_FK,CategoryID_FK) values('" & Replace(username.Trim, "'", "''") & "'," & ds.Tables(0).Rows(xCtr).Item("CategoryID") & ")"
                    common.ExecuteDML(stSQL)
                Next

                ' BlockIMs runs only when a profile category list was applied, not on the fallback
                ' path.
                BlockIMs()

            Else
                SaveWebFilterCategory()
            End If

            ' Comparing the profile with the number 1 lets VB convert the value, so a string such
            ' as '1' matches here.
            If ProfileID = 1 Then
                stSQL = "UPDATE UsrAccountMaster SET BlockWebSearch='Y' , EnableSafeSearch='Y' where UsrLogInName='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(stSQL)
            ElseIf chkEnableSafeSearch.Checked Then
                stSQL = "UPDATE UsrAccountMaster SET BlockWebSearch='' , EnableSafeSearch='Y' where UsrLogInName='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(stSQL)
            Else
                stSQL = "UPDATE UsrAccountMaster SET BlockWebSearch='' , EnableSafeSearch='' where UsrLogInName='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(stSQL)
            End If

        Catch ex As Exception
            common.MessageShow_Error(ex.ToString)
        Finally
            GC.Collect()

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the user's seven daily usage rows from the form's ProfileID field rather than a
    ''' parameter, so ProfileID must already hold the new profile. Each profile sets per-day
    ''' computer and internet hours in the shared gProfileComputerHours and gProfileInternetHours,
    ''' plus a start and end hour. For example, profile 2 gives 4 hours each between 7 and 20. A
    ''' profile outside 1 to 7 leaves the hour strings unassigned and the shared hours unchanged.
    ''' </summary>
    Private Sub ResetComputerUsage(ByRef username As String)
        Dim ComputerToHours As String
        Dim InternetFromHours As String = "1"
        Dim ComputerFromHours As String
        Dim At_Style As String = "48"
        Try
            Dim strSql As String
            strSql = "Select * from UsrComp_InternetUsageSpecMaster where UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
            ' ds is the form-level DataSet; the delete runs whenever the query returns a table,
            ' whether or not that table has rows.
            ds = common.CreateDataSet(strSql)
            If (ds.Tables.Count > 0) Then
                strSql = "Delete from UsrComp_InternetUsageSpecMaster where UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(strSql)
            End If

            ' Every branch checks both per-day radio buttons, which makes each App_StyleID written
            ' below 1 and also changes what the form displays.
            If ProfileID = 1 Then
                rbtnComputerPerDay.Checked = True
                rbtnInternetPerDay.Checked = True
                gProfileComputerHours = 2
                gProfileInternetHours = 2
                ComputerToHours = "7"
                ComputerFromHours = "18"
            ElseIf ProfileID = 2 Then
                rbtnComputerPerDay.Checked = True
                rbtnInternetPerDay.Checked = True
                gProfileComputerHours = 4
                gProfileInternetHours = 4
                ComputerToHours = "7"
                ComputerFromHours = "20"
            ElseIf ProfileID = 3 Then
                rbtnComputerPerDay.Checked = True
                rbtnInternetPerDay.Checked = True
                gProfileComputerHours = 6
                gProfileInternetHours = 6
                ComputerToHours = "7"
                ComputerFromHours = "22"
            ElseIf ProfileID = 4 Then
                rbtnComputerPerDay.Checked = True
                rbtnInternetPerDay.Checked = True
                gProfileComputerHours = 8
                gProfileInternetHours = 8
                ComputerToHours = "7"
                ComputerFromHours = "23"
            ElseIf ProfileID = 5 Or ProfileID = 7 Then
                rbtnComputerPerDay.Checked = True
                rbtnInternetPerDay.Checked = True
                gProfileComputerHours = 24
                gProfileInternetHours = 24
                ComputerToHours = "0"
                ComputerFromHours = "24"
            ElseIf ProfileID = 6 Then
                rbtnComputerPerDay.Checked = True
                rbtnInternetPerDay.Checked = True
                gProfileComputerHours = 24
                gProfileInternetHours = 5
                ComputerToHours = "0"
                ComputerFromHours = "24"
            End If
            Dim strQuery As String
            ' intDayCt runs from 1 to 7 and GetWeekdayName turns each value into a day name,
            ' giving one row per weekday with identical hours; both dates use the dd-MMM-yyyy
            ' format, and the internet time columns get fixed values.
            For intDayCt = 1 To 7
                strQuery = "Insert into UsrComp_InternetUsageSpecMaster(UsrAccountID_FK,ProfileID_FK,ComputerHour,Computer_App_StyleID_FK,InternetHour,Internet_App_StyleID_FK,CreatedDate,UpdatedDate,DayName,Computer_FromTime,Computer_EndTime,Internet_FromTime,Internet_EndTime)values('" & _
                Replace(username, "'", "''") & "'," & _
                ProfileID & "," & _
                gProfileComputerHours & "," & _
                IIf(rbtnComputerPerDay.Checked = True, 1, 2) & "," & _
                gProfileInternetHours & "," & _
                IIf(rbtnInternetPerDay.Checked = True, 1, 2) & ",'" & _
                Now.ToString("dd-MMM-yyyy") & "','" & Now.ToString("dd-MMM-yyyy") & "','" & _
                    GetWeekdayName(intDayCt) & "','" & _
                    ComputerToHours & "','" & _
                    ComputerFromHours & "','" & _
                    InternetFromHours & "','" & _
                    At_Style & "')"

                common.ExecuteDML(strQuery)

            Next

        Catch ex As Exception
            common.MessageShow_Error(ex.ToString)
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the user's web filter categories and site restriction list and blanks both search
    ''' flags. Like ResetComputerUsage, it reuses the form-level ds and deletes whenever a table
    ''' comes back. Errors are shown with the full exception text.
    ''' </summary>
    Private Sub ResetWebFilterUsage(ByRef username As String)
        Try
            Dim strSql As String
            strSql = "Select * from TrnWebFilterCategory where UserID_FK='" & Replace(username, "'", "''") & "'"
            ds = common.CreateDataSet(strSql)
            If (ds.Tables.Count > 0) Then
                strSql = "Delete from TrnWebFilterCategory where UserID_FK='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(strSql)
            End If
            strSql = "Select * from UsrSiteRestrictionList where UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
            ds = common.CreateDataSet(strSql)
            If (ds.Tables.Count > 0) Then
                strSql = "Delete from UsrSiteRestrictionList where UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
                common.ExecuteDML(strSql)
            End If

            strSql = "UPDATE  UsrAccountMaster  SET BlockWebSearch='' , EnableSafeSearch='' where UsrLogInName='" & Replace(username, "'", "''") & "'"
            common.ExecuteDML(strSql)
        Catch ex As Exception
            common.MessageShow_Error(ex.ToString)
        Finally
            GC.Collect()

        End Try
    End Sub
    ''' <summary>
    ''' bCancelClick is set before Close so anything checking it after the form closes sees the
    ''' cancel. CancelAsync only requests that the worker stop; it does not wait for it.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        bCancelClick = True
        BackgroundWorker1.CancelAsync()
        GC.Collect()
        Close()
    End Sub
    ''' <summary>
    ''' The picture boxes act as the visible buttons; the button handlers they call have no Handles
    ''' clause, so these two are their entry points.
    ''' </summary>
    Private Sub pbxCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxCancel.Click
        btnCancel_Click(sender, e)
    End Sub
    Private Sub pbxOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxOK.Click
        btnOk_Click(sender, e)
    End Sub
    'Help
    Private Sub PrepareHelpToolTip()
        ' The numbered steps become the tooltip text of the theme control, under its own title.
        Dim strHelpMsg As String = "1. Select a User Profile in the grid; its restrictions apply to the account."
        strHelpMsg &= vbNewLine & "2. Computer and Internet tabs: click cells, rows or columns and Allow or Restrict the hours."
        strHelpMsg &= vbNewLine & "3. Programs tab: click a program to allow or block it."
        strHelpMsg &= vbNewLine & "4. Web Filtering tab: check the categories to block; use Trusted and Restricted Sites for single sites."
        strHelpMsg &= vbNewLine & "5. Advanced tab: check the Windows settings to restrict, then click Submit."
        EntryTheme1.ToolTipText = strHelpMsg
        EntryTheme1.ToolTipTitle = "Manage User Guide"
    End Sub
End Class
