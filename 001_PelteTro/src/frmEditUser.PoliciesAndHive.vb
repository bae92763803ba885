' Applies per-user restrictions by loading a user's NTUSER.DAT hive under HKEY_USERS, writing
' Explorer and System policy values and DisallowRun program lists into it, and unloading it again.
' It also records blocked programs in the UsrProgramBlocked table and shows stored restrictions as
' images in the trvProgramList tree. Load_hv must run first: it sets the shared strKeyName to the
' current user name and enables the backup and restore privileges on the process token kept in
' MyToken. Each hive write goes through load_reg, the key write and unload_reg in a Finally, so
' the hive stays loaded for only one write. The Enable* helpers and Disable_cmd instead write to
' the running account's own HKEY_CURRENT_USER without any hive.
Imports System.ComponentModel

Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

#Region "Program Access Management"
    ''' <summary>
    ''' Writes the rows of gDTRestrictedProgramList into path\DisallowRun of the loaded hive and
    ''' records each entry in UsrProgramBlocked for Common.gUserName. path is relative to
    ''' HKEY_USERS, so it must start with the name the hive is loaded under. load_reg runs before
    ''' the Try, so when the hive file cannot be loaded the exception leaves at once and no unload
    ''' is attempted.
    ''' </summary>
    Public Sub Disable_Program(ByVal path As String, ByVal disable As Boolean, ByVal names As String, ByVal ip_path As String, ByVal strKeyName As String)

        Dim sSQLQuery As String
        load_reg(ip_path, strKeyName)

        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.Users

        ' One handle per key: skey is the DisallowRun subkey (Nothing when absent) and receives the
        ' program list; rkey is the parent policy key. CreateSubKey opens the key if it already
        ' exists, so this works whether or not the parent policy key is present.
        Dim skey As Microsoft.Win32.RegistryKey = Nothing
        Dim rkey As Microsoft.Win32.RegistryKey = Nothing
        ' The hive is unloaded in Finally, also when a key cannot be opened or written, so that
        ' later loads of it work.
        Try
            ' OpenSubKey returns Nothing rather than throwing when DisallowRun does not exist yet;
            ' the branches below rely on that to choose between creating the key and clearing it.
            skey = key.OpenSubKey(path & "\" & "DisallowRun", True)
            rkey = key.CreateSubKey(path)

            If disable Then
                ' The flag is set to DWORD 1 only when disable is True; a False call never writes
                ' 0, so this method cannot switch the flag off.
                rkey.SetValue(names, 1, Microsoft.Win32.RegistryValueKind.DWord)


                If skey Is Nothing Then
                    skey = key.CreateSubKey(path & "\" & "DisallowRun")
                Else
                    Dim ValName() As String = skey.GetValueNames


                    ' With disable True and an existing DisallowRun key, every current value is
                    ' deleted first, so afterwards the key holds exactly the rows of this call.
                    If (ValName.Length > 0) Then
                        For i As Integer = 0 To ValName.Length - 1
                            skey.DeleteValue(ValName(i).ToString)
                        Next
                    End If
                End If

            End If
            ' Without disable the flag is left as it is, and the list still goes to DisallowRun.
            If skey Is Nothing Then skey = key.CreateSubKey(path & "\" & "DisallowRun")

            ' Value naming depends on whether the table has an ExeName column, as built by
            ' PrepareDataTable_ProgramAccess. With it, a row ("Game", "game.exe") gives the value
            ' Game = game.exe and a database row holding game.exe. Without it, values are named by
            ' position: the first row gives "0" = its ProgramName, and the database row holds
            ' ProgramName.
            For iProgramCount As Integer = 0 To gDTRestrictedProgramList.Rows.Count - 1
                If gDTRestrictedProgramList.Columns("ExeName") Is Nothing Then
                    skey.SetValue(iProgramCount.ToString, gDTRestrictedProgramList.Rows(iProgramCount)("ProgramName").ToString, Microsoft.Win32.RegistryValueKind.String)

                    ' Single quotes are doubled so a name stays inside the SQL literal, e.g.
                    ' O'Neil becomes O''Neil. Each call inserts one row per list entry and nothing
                    ' is deleted from UsrProgramBlocked here, so repeated calls add the rows
                    ' again.
                    sSQLQuery = "Insert into UsrProgramBlocked(UsrAccountID_FK,ProgramName)" & _
                                "values('" & Replace(Common.gUserName, "'", "''") & "','" & gDTRestrictedProgramList.Rows(iProgramCount)("ProgramName").ToString().Replace("'", "''") & "')"
                    common.ExecuteDML(sSQLQuery)
                Else
                    skey.SetValue(gDTRestrictedProgramList.Rows(iProgramCount)("ProgramName").ToString, gDTRestrictedProgramList.Rows(iProgramCount)("ExeName").ToString, Microsoft.Win32.RegistryValueKind.String)
                    sSQLQuery = "Insert into UsrProgramBlocked(UsrAccountID_FK,ProgramName)" & _
                                "values('" & Replace(Common.gUserName, "'", "''") & "','" & gDTRestrictedProgramList.Rows(iProgramCount)("ExeName").ToString().Replace("'", "''") & "')"
                    common.ExecuteDML(sSQLQuery)
                End If
            Next
        Finally
            ' Both keys are closed before unload_reg so that no handle into the hive is still open
            ' when it is unloaded.
            If rkey IsNot Nothing Then rkey.Close()
            If skey IsNot Nothing Then skey.Close()
            key.Close()
            unload_reg(strKeyName, True)
        End Try
    End Sub


    ''' <summary>
    ''' Same flow as the overload above, but the list comes from every row of MstInstantMessenger,
    ''' with IMName as value name and IMEXEName as data. Existing DisallowRun values are not
    ''' cleared, so messenger entries are added beside what is already there and replace only values
    ''' of the same name. Errors are rethrown to the caller.
    ''' </summary>
    Public Sub Disable_Program(ByVal ProgramName As String, ByVal ProgramPath As String, ByVal path As String, ByVal disable As Boolean, ByVal names As String, ByVal ip_path As String, ByVal strKeyName As String)
        Try
            Dim sSQLQuery As String
            load_reg(ip_path, strKeyName)

            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.Users

            ' path is used as given, so the caller must prefix it with the hive name under
            ' HKEY_USERS. One handle per key, as in the overload above.
            Dim skey As Microsoft.Win32.RegistryKey = Nothing
            Dim rkey As Microsoft.Win32.RegistryKey = Nothing
            ' The hive is unloaded in Finally, also when a key cannot be opened or written.
            Try
                skey = key.OpenSubKey(path & "\" & "DisallowRun", True)
                rkey = key.CreateSubKey(path)

                If disable Then
                    rkey.SetValue(names, 1, Microsoft.Win32.RegistryValueKind.DWord)

                    If skey Is Nothing Then
                        skey = key.CreateSubKey(path & "\" & "DisallowRun")
                    Else

                    End If
                End If
                ' Without disable the flag is left as it is, and the messengers still go to DisallowRun.
                If skey Is Nothing Then skey = key.CreateSubKey(path & "\" & "DisallowRun")
                Dim dsIM As New DataSet
                ' When the table has no rows, nothing is written beyond the flag and the
                ' DisallowRun key itself.
                dsIM = common.CreateDataSet("Select * From MstInstantMessenger")
                If dsIM.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dsIM.Tables(0).Rows
                        skey.SetValue(dr("IMName").ToString, dr("IMEXEName").ToString, Microsoft.Win32.RegistryValueKind.String)
                        sSQLQuery = "Insert into UsrProgramBlocked(UsrAccountID_FK,ProgramName)" & _
                                    "values('" & Replace(Common.gUserName, "'", "''") & "','" & dr("IMEXEName").ToString().Replace("'", "''") & "')"
                        common.ExecuteDML(sSQLQuery)
                    Next
                End If
            Finally
                If rkey IsNot Nothing Then rkey.Close()
                If skey IsNot Nothing Then skey.Close()
                key.Close()
                unload_reg(strKeyName, True)
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The table passed in is discarded and a new one returned; its ExeName column is what sends
    ''' Disable_Program down its name-to-exe branch.
    ''' </summary>
    Public Function PrepareDataTable_ProgramAccess(ByVal dt As DataTable) As DataTable
        dt = New DataTable
        dt.Columns.Add("ProgramName")
        dt.Columns.Add("ExeName")
        Return dt
    End Function

    ''' <summary>
    ''' Reloads the user's stored restrictions into one of two form-level tables, chosen by
    ''' userDefaultApplied, for ChangeProgramAccessStatus to look up. bProgramGetAccess is only ever
    ''' set to True here, so a user with no rows keeps its earlier value. The current table's
    ''' TableName is reused, so the field must already hold a table; any error is shown in a message
    ''' box, not thrown.
    ''' </summary>
    Public Sub GetAccessStatus()
        Try
            If userDefaultApplied Then
                dtUsrProgramAccessMasterByBlocked = common.CreateDataTable("Select * From UsrProgramBlocked WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'", dtUsrProgramAccessMasterByBlocked.TableName)
                If dtUsrProgramAccessMasterByBlocked.Rows.Count > 0 Then
                    bProgramGetAccess = True
                End If
            Else
                dtUsrProgramAccessMaster = common.CreateDataTable("Select * From UsrProgramAccessMaster WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'", dtUsrProgramAccessMaster.TableName)
                If dtUsrProgramAccessMaster.Rows.Count > 0 Then
                    bProgramGetAccess = True
                End If
            End If

        Catch ex As Exception
            common.MessageShow_Error("GetAccessStatus :" & ex.Message)
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Sets a tree node's image from the loaded tables. In default mode only nodes whose tooltip
    ''' contains ".exe" are handled: the file name after the last backslash, e.g. "game.exe" from
    ''' "C:\Games\game.exe", is looked up in the blocked list, giving image 2 if found and 1
    ''' otherwise; ChangeAccess then gets "Parent" for nodes with descendants and "Child" for
    ''' leaves. Otherwise the node text is matched in UsrProgramAccessMaster and the image becomes
    ''' its ProgramRestrictionStyleID_FK. Errors are logged, not thrown.
    ''' </summary>
    Public Sub ChangeProgramAccessStatus(ByVal nod As TreeNode)
        Try
            If userDefaultApplied Then
                If nod.ToolTipText.Contains(".exe") Then
                    Dim strProgramName As String = nod.ToolTipText.Replace("/", "\").Substring(nod.ToolTipText.LastIndexOf("\") + 1)
                    Dim drProgram() As DataRow = dtUsrProgramAccessMasterByBlocked.Select("ProgramName= '" + strProgramName.Trim().ToString().Replace("'", "''") + "'")
                    If drProgram.Length > 0 Then
                        ' DataTable.Select ignores case by default, so under the Visual Basic
                        ' default binary comparison this = check decides; a row differing only in
                        ' case changes neither image.
                        If strProgramName = CStr(drProgram(0).Item("ProgramName")) Then
                            nod.ImageIndex = 2
                            nod.SelectedImageIndex = 2
                        End If
                    Else
                        nod.ImageIndex = 1
                        nod.SelectedImageIndex = 1
                    End If
                    If nod.GetNodeCount(True) > 0 Then
                        ChangeAccess(nod, "Parent")
                    Else
                        ChangeAccess(nod, "Child")
                    End If
                End If
            Else
                ' Here the match uses the node's visible Text, not its tooltip, and a node without
                ' a row keeps its current image.
                Dim drProgram() As DataRow = dtUsrProgramAccessMaster.Select("ProgramName= '" + nod.Text.Trim().ToString().Replace("'", "''") + "'")
                If drProgram.Length > 0 Then
                    nod.ImageIndex = CInt(drProgram(0).Item("ProgramRestrictionStyleID_FK"))
                    nod.SelectedImageIndex = CInt(drProgram(0).Item("ProgramRestrictionStyleID_FK"))
                End If
            End If

        Catch ex As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "ChangeProgramAccessStatus", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the nodes for the row at pos with that row's ProgramRestrictionStyleID_FK image.
    ''' Nodes.Find matches node Name (key) at every level; each match becomes SelectedNode in turn,
    ''' so the last one stays selected. Only when no key matches does it fall back to comparing Text
    ''' below the first root node, which must then exist.
    ''' </summary>
    Private Sub FindByText(ByVal dt As DataTable, ByVal pos As Integer)
        Dim dataNodes() As TreeNode = trvProgramList.Nodes.Find(dt.Rows(pos).Item("ProgramName").ToString(), True)
        For i As Integer = 0 To dataNodes.Length - 1
            trvProgramList.SelectedNode = dataNodes(i)
            trvProgramList.SelectedNode.ImageIndex = CInt(dt.Rows(pos).Item("ProgramRestrictionStyleID_FK"))
            trvProgramList.SelectedNode.SelectedImageIndex = CInt(dt.Rows(pos).Item("ProgramRestrictionStyleID_FK"))
        Next

        If dataNodes.Length = 0 Then
            ' FindRecursive compares only the children of the node it gets, so the first-level
            ' nodes in nds are not themselves compared by Text.
            Dim nds As TreeNodeCollection = trvProgramList.Nodes(0).Nodes
            For Each subNode As TreeNode In nds
                FindRecursive(subNode, dt, pos)
            Next subNode
        End If
    End Sub

    ''' <summary>
    ''' Depth-first walk over all descendants of treeNode; every node whose Text equals the row's
    ''' ProgramName is updated, and the walk does not stop at the first match.
    ''' </summary>
    Private Sub FindRecursive(ByVal treeNode As TreeNode, ByVal dt As DataTable, ByVal pos As Integer)
        For Each tn As TreeNode In treeNode.Nodes
            If tn.Text = dt.Rows(pos).Item("ProgramName").ToString() Then
                tn.ImageIndex = CInt(dt.Rows(pos).Item("ProgramRestrictionStyleID_FK"))
                tn.SelectedImageIndex = CInt(dt.Rows(pos).Item("ProgramRestrictionStyleID_FK"))
            End If
            FindRecursive(tn, dt, pos)
        Next
    End Sub

    ''' <summary>
    ''' Applies the user's rows from UsrWindowsConfigRestriction to the hive one policy at a time.
    ''' Load_hv sets strKeyName to Common.gUserName; rows are selected by strUserName, but the hive
    ''' file and key paths come from strKeyName. Each RegDisable or RegEnable loads and unloads the
    ''' hive itself, so n rows load it up to n times. Errors, including a null IsRestricted that
    ''' Convert.ToBoolean cannot convert, are rethrown.
    ''' </summary>
    Private Sub SetWindowsPolicyForRespectiveUsers(ByVal strUserName As String)
        Dim strQuery As String = ""
        Dim ds As New DataSet
        Try
            Load_hv()
            strQuery = "SELECT * FROM UsrWindowsConfigRestriction WHERE UsrAccountID_FK = '" & Replace(strUserName, "'", "''") & "' ORDER BY WindowsPolicyID_FK"
            ds = common.CreateDataSet(strQuery)

            If ds.Tables.Count > 0 Then

                ' Each row picks its policy by WindowsPolicyID_FK (1 NoControlPanel ... 9
                ' DisableCMD). A policy without a row is left untouched. Policies 10 and 11 change
                ' nothing.
                For intCRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    ' ORDER BY fixes the write order, so with two rows for the same id the later
                    ' one is what stays in the hive.
                    Dim intPolicyID As Integer = CInt(ds.Tables(0).Rows(intCRow).Item("WindowsPolicyID_FK"))

                    ' RegDisable writes 1 and RegEnable writes 0 under strKeyName plus the given
                    ' path; ids 6 and 8 use Policies\system and id 9
                    ' Software\Policies\Microsoft\Windows\System instead of Policies\explorer.
                    If intPolicyID = 1 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("NoControlPanel", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        Else
                            RegEnable("NoControlPanel", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        End If
                    ElseIf intPolicyID = 2 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            ' NoDrives takes a number rather than a 0/1 flag: 67108863 when
                            ' restricted and 0 otherwise. disable is True in both calls because
                            ' Disable_explorer writes only when it is set.
                            Disable_explorer("\software\Microsoft\Windows\CurrentVersion\Policies\explorer", True, Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" + strKeyName + "\NTUSER.DAT", Common.gUserName, 67108863, "NoDrives")
                        Else
                            Disable_explorer("\software\Microsoft\Windows\CurrentVersion\Policies\explorer", True, Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" + strKeyName + "\NTUSER.DAT", Common.gUserName, 0, "NoDrives")
                        End If
                    ElseIf intPolicyID = 3 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("NoRun", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        Else
                            RegEnable("NoRun", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        End If
                    ElseIf intPolicyID = 4 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("NoAddRemove", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        Else
                            RegEnable("NoAddRemove", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        End If
                    ElseIf intPolicyID = 5 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("NoSetTaskbar", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        Else
                            RegEnable("NoSetTaskbar", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        End If
                    ElseIf intPolicyID = 6 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("NoDispCPL", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                        Else
                            RegEnable("NoDispCPL", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                        End If
                    ElseIf intPolicyID = 7 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("NoWindowsUpdate", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        Else
                            RegEnable("NoWindowsUpdate", "\software\Microsoft\Windows\CurrentVersion\Policies\explorer")
                        End If
                    ElseIf intPolicyID = 8 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("DisableTaskMgr", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                        Else
                            RegEnable("DisableTaskMgr", "\software\Microsoft\Windows\CurrentVersion\Policies\system")
                        End If
                    ElseIf intPolicyID = 9 Then
                        If (Convert.ToBoolean(ds.Tables(0).Rows(intCRow).Item("IsRestricted")) = True) Then
                            RegDisable("DisableCMD", "\Software\Policies\Microsoft\Windows\System")
                        Else
                            RegEnable("DisableCMD", "\Software\Policies\Microsoft\Windows\System")
                        End If
                    ElseIf intPolicyID = 10 Then
                    ElseIf intPolicyID = 11 Then
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Writes NoControlPanel to HKEY_CURRENT_USER, the account running this program, not to a
    ''' loaded hive: enable True writes 1 and False writes 0. CreateSubKey makes the Explorer policy
    ''' key when it is missing.
    ''' </summary>
    Private Sub EnableControlPanelAndSetting(ByVal enable As Boolean)
        Dim objSubKey As Microsoft.Win32.RegistryKey
        Dim objRegistryKey As Microsoft.Win32.RegistryKey
        objRegistryKey = Microsoft.Win32.Registry.CurrentUser
        objSubKey = objRegistryKey.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
        If enable = False Then
            objSubKey.SetValue("NoControlPanel", 0, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            objSubKey.SetValue("NoControlPanel", 1, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as EnableControlPanelAndSetting for NoAddRemove: True writes 1, False writes 0,
    ''' in the running account's keys.
    ''' </summary>
    Private Sub EnableAddRemovePrograms(ByVal enable As Boolean)
        Dim objSubKey As Microsoft.Win32.RegistryKey
        Dim objRegistryKey As Microsoft.Win32.RegistryKey
        objRegistryKey = Microsoft.Win32.Registry.CurrentUser
        objSubKey = objRegistryKey.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
        If enable = False Then
            objSubKey.SetValue("NoAddRemove", 0, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            objSubKey.SetValue("NoAddRemove", 1, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub

    ''' <summary>
    ''' Writes ID_path as the DWORD named names under strKeyName + path in the hive loaded from
    ''' ip_path; the key name is prefixed here, so path must not already include it. With disable
    ''' False the hive is loaded and unloaded without a write. Failures go to a message box and are
    ''' not passed on, so SetWindowsPolicyForRespectiveUsers carries on with its next row.
    ''' </summary>
    Private Sub Disable_explorer(ByVal path As String, ByVal disable As Boolean, ByVal ip_path As String, ByVal strKeyName As String, ByVal ID_path As Integer, ByVal names As String)
        Try
            load_reg(ip_path, strKeyName)

            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.Users

            path = strKeyName + path

            Dim rkey As Microsoft.Win32.RegistryKey = Nothing
            ' The hive is unloaded in Finally, also when the key cannot be written.
            Try
                rkey = key.CreateSubKey(path)
                If disable Then
                    rkey.SetValue(names, ID_path, Microsoft.Win32.RegistryValueKind.DWord)

                End If
            Finally
                If rkey IsNot Nothing Then rkey.Close()
                key.Close()
                unload_reg(strKeyName, True)
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for NoRun in the running account's Explorer policy key: True writes 1, False
    ''' writes 0.
    ''' </summary>
    Private Sub EnableRunFromStart(ByVal enable As Boolean)
        Dim objSubKey As Microsoft.Win32.RegistryKey
        Dim objRegistryKey As Microsoft.Win32.RegistryKey
        objRegistryKey = Microsoft.Win32.Registry.CurrentUser
        objSubKey = objRegistryKey.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
        If enable = False Then
            objSubKey.SetValue("NoRun", 0, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            objSubKey.SetValue("NoRun", 1, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for NoSetTaskbar: True writes 1, False writes 0.
    ''' </summary>
    Private Sub EnableTaskBar(ByVal enable As Boolean)
        Dim objSubKey As Microsoft.Win32.RegistryKey
        Dim objRegistryKey As Microsoft.Win32.RegistryKey
        objRegistryKey = Microsoft.Win32.Registry.CurrentUser
        objSubKey = objRegistryKey.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer")
        If enable = False Then
            objSubKey.SetValue("NoSetTaskbar", 0, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            objSubKey.SetValue("NoSetTaskbar", 1, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for DisableTaskMgr, but under Policies\System instead of Policies\Explorer.
    ''' </summary>
    Private Sub EnableTaskManager(ByVal enable As Boolean)
        Dim objSubKey As Microsoft.Win32.RegistryKey
        Dim objRegistryKey As Microsoft.Win32.RegistryKey
        objRegistryKey = Microsoft.Win32.Registry.CurrentUser
        objSubKey = objRegistryKey.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System")
        If enable = False Then
            objSubKey.SetValue("DisableTaskMgr", 0, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            objSubKey.SetValue("DisableTaskMgr", 1, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for NoDispCPL under Policies\System: True writes 1, False writes 0.
    ''' </summary>
    Private Sub EnableDisplayProp(ByVal enable As Boolean)
        Dim objSubKey As Microsoft.Win32.RegistryKey
        Dim objRegistryKey As Microsoft.Win32.RegistryKey
        objRegistryKey = Microsoft.Win32.Registry.CurrentUser
        objSubKey = objRegistryKey.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\System")
        If enable = False Then
            objSubKey.SetValue("NoDispCPL", 0, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            objSubKey.SetValue("NoDispCPL", 1, Microsoft.Win32.RegistryValueKind.DWord)
        End If
    End Sub

    ''' <summary>
    ''' Writes the value named names under the running account's
    ''' Software\Policies\Microsoft\Windows\System: enable True writes 1, False writes 0. Errors go
    ''' to a message box.
    ''' </summary>
    Private Sub Disable_cmd(ByVal enable As Boolean, ByVal names As String)
        Try
            Dim objSubKey As Microsoft.Win32.RegistryKey
            Dim objRegistryKey As Microsoft.Win32.RegistryKey
            objRegistryKey = Microsoft.Win32.Registry.CurrentUser
            objSubKey = objRegistryKey.CreateSubKey("Software\Policies\Microsoft\Windows\System")
            If enable Then
                objSubKey.SetValue(names, 1, Microsoft.Win32.RegistryValueKind.DWord)
            Else
                objSubKey.SetValue(names, 0, Microsoft.Win32.RegistryValueKind.DWord)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

#Region "HIVE"



#End Region
#End Region
#Region "Load Enable and Disable the Hives"
    ''' <summary>
    ''' Prepares the process for hive loading. It sets strKeyName, calls common.PermissionSet for
    ''' the user's NTUSER.DAT on Windows XP, and enables the restore and backup privileges that
    ''' RegLoadKey and RegUnLoadKey require on the process token. A failing Win32 call throws
    ''' Win32Exception with the last error.
    ''' </summary>
    Private Sub Load_hv()
        strKeyName = Common.gUserName
        'privilege token
        Dim TP3 As LUID
        Dim hProcess As IntPtr
        Dim TokenPrivilegesBefore As TOKEN_PRIVILEGES
        Dim status As Integer
        Dim Tempo As Integer
        If OSInfo.OSInfo.GetOSName().ToUpper = "WINDOWS XP" Then
            common.PermissionSet(True, strKeyName, Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" + strKeyName + "\NTUSER.DAT")
        End If
        ' With False, unload_reg unloads nothing; it only clears hBlob.
        unload_reg(strKeyName, False)

        'get a handle to the current process
        hProcess = GetCurrentProcess()

        'get the process token (adjust privileges and query); the one from an earlier call is closed
        If MyToken <> IntPtr.Zero Then CloseHandle(MyToken)
        ' The token handle stays in MyToken after this method and is closed only by the next
        ' Load_hv call.
        status = OpenProcessToken(hProcess, TOKEN_ADJUST_PRIVLEGES Or TOKEN_QUERY, MyToken)
        If status = 0 Then Throw New Win32Exception()
        '******************************************************************
        'get the LUID value for the "Restore files and directories" privilege
        status = LookupPrivilegeValue(Nothing, SE_RESTORE_NAME, TP3)
        If status = 0 Then Throw New Win32Exception()
        '******************************************************************
        'get the LUID value for the "Backup files and directories" privilege
        Dim TP4 As LUID
        status = LookupPrivilegeValue(Nothing, SE_BACKUP_NAME, TP4)
        If status = 0 Then Throw New Win32Exception()
        '******************************************************************
        'enable the "Restore files and directories" privilege
        TP1.PrivilegeCount = 1
        ' Each privilege is enabled by its own AdjustTokenPrivileges call with a one-entry
        ' TOKEN_PRIVILEGES, TP1 for restore and TP2 for backup; TokenPrivilegesBefore receives the
        ' prior state and Tempo the length reported back.
        TP1.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP1.Privileges.luid = TP3
        Tempo = 0
        status = AdjustTokenPrivileges(MyToken, 0, TP1, TP1.Size, TokenPrivilegesBefore, Tempo)
        If status = 0 Then Throw New Win32Exception()
        '*****************************************************************
        'enable the "Backup files and directories" privilege
        TP2.PrivilegeCount = 1
        TP2.Privileges.attributes = SE_PRIVILEGE_ENABLED
        TP2.Privileges.luid = TP4
        status = AdjustTokenPrivileges(MyToken, 0, TP2, TP2.Size, TokenPrivilegesBefore, Tempo)
        bRegistryHive = True
        If status = 0 Then Throw New Win32Exception()
        '***************************************************************
    End Sub

    ''' <summary>
    ''' Writes DWORD 1 as names under path in the hive loaded from ip_path as strKeyName, only when
    ''' disable is True. Errors from loading, writing or unloading reach the caller, after the
    ''' Finally has tried to unload.
    ''' </summary>
    Private Sub Disable(ByVal path As String, ByVal disable As Boolean, ByVal names As String, ByVal message As String, ByVal ip_path As String, ByVal strKeyName As String)
        load_reg(ip_path, strKeyName)
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.Users

        ' CreateSubKey creates any missing policy keys along the path inside the loaded hive.
        ' The hive is unloaded in Finally, also when the key cannot be written.
        Dim rkey As Microsoft.Win32.RegistryKey = Nothing
        Try
            rkey = key.CreateSubKey(path)

            If (disable) Then

                rkey.SetValue(names, 1, Microsoft.Win32.RegistryValueKind.DWord)


            End If
        Finally
            If rkey IsNot Nothing Then rkey.Close()
            key.Close()
            unload_reg(strKeyName, True)
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of Disable that writes DWORD 0 instead of 1; the parameter named disable still
    ''' has to be True for any write, and RegEnable always passes True.
    ''' </summary>
    Private Sub Enable(ByVal path As String, ByVal disable As Boolean, ByVal names As String, ByVal message As String, ByVal ip_path As String, ByVal strKeyName As String)
        load_reg(ip_path, strKeyName)
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.Users

        Dim rkey As Microsoft.Win32.RegistryKey = Nothing
        Try
            rkey = key.CreateSubKey(path)

            If (disable) Then
                rkey.SetValue(names, 0, Microsoft.Win32.RegistryValueKind.DWord)
            End If
        Finally
            ' As in Disable, the hive is unloaded also when the key cannot be written.
            If rkey IsNot Nothing Then rkey.Close()
            key.Close()
            unload_reg(strKeyName, True)
        End Try
    End Sub

    ''' <summary>
    ''' RegLoadKey returns 0 on success; any other code is True in the If and is thrown as a
    ''' Win32Exception carrying that code. The hive then appears as HKEY_USERS\strKeyName until
    ''' unloaded.
    ''' </summary>
    Private Sub load_reg(ByVal ip_path As String, ByVal strKeyName As String)
        Dim status As Integer = RegLoadKey(HKEY_USERS, strKeyName, ip_path)
        If (status) Then Throw New Win32Exception(status)
    End Sub

#End Region

    ''' <summary>
    ''' With enable True, unloads HKEY_USERS\strKeyName and throws when RegUnLoadKey returns
    ''' nonzero; with False only hBlob is cleared, which is how Load_hv uses it.
    ''' </summary>
    Private Sub unload_reg(ByVal strKeyName As String, ByVal enable As Boolean)
        If enable Then
            Dim status As Integer = RegUnLoadKey(HKEY_USERS, strKeyName)
            If Not (status = 0) Then Throw New Win32Exception()
        End If
        hBlob = Nothing
    End Sub

    Private Sub RegDisable(ByVal strRegName As String, ByVal strRegKeyPath As String)
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.Users
        Dim path As String = strKeyName + strRegKeyPath
        Disable(path, True, strRegName, "Windows update Disabled successfully", Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" + strKeyName + "\NTUSER.DAT", strKeyName)


    End Sub

    ''' <summary>
    ''' Builds the path and hive file as RegDisable does, but goes through Enable, which writes 0.
    ''' </summary>
    Private Sub RegEnable(ByVal strRegName As String, ByVal strRegKeyPath As String)
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.Users
        Dim path As String = strKeyName + strRegKeyPath
        Enable(path, True, strRegName, "Windows update Enabled successfully", Environment.ExpandEnvironmentVariables("%SystemDrive%") + "\Documents and Settings\" + strKeyName + "\NTUSER.DAT", strKeyName)

    End Sub

    ''' <summary>
    ''' Reads the current user's BlockWebSearch and EnableSafeSearch from UsrAccountMaster into
    ''' Common globals, using the first row when the login name matches more than one. Appending ""
    ''' turns a null column into an empty string before Trim. With no matching row the globals keep
    ''' their earlier values; errors are logged, not thrown.
    ''' </summary>
    Private Sub GetUserSearchPreference()
        Dim strSQL As String = ""
        Try
            Dim dt As DataTable
            strSQL = "Select * From UsrAccountMaster Where UsrLogInName = '" & Replace(Common.gUserName, "'", "''") & "'"
            dt = New DataTable("UsrAccountMaster")
            dt = common.CreateDataTable(strSQL, dt.TableName)
            If dt.Rows.Count > 0 Then
                Common.gBlockWebSearch = Trim(dt.Rows(0).Item("BlockWebSearch") & "")
                Common.gEnableSafeSearch = Trim(dt.Rows(0).Item("EnableSafeSearch") & "")
            End If
        Catch ex As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "GetUserSearchPreference", ex.ToString())
        End Try
    End Sub

End Class
