Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.DirectoryServices.ActiveDirectory
Imports System.DirectoryServices
Imports System.Management
Imports WindowsFirewall

Public Class frmUserCreate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared helper instance used for account checks, creation, database reads and writes,
    ''' permissions and message boxes throughout this form.
    ''' </summary>
    Dim objCommon As New Common
    ''' <summary>
    ''' Profile ID of the current selection, kept as text and set only by the grid click handlers;
    ''' it holds Nothing until a row is clicked, and btnOk_Click passes it on to CreateUser,
    ''' PrepareDataTable and the three Reset methods.
    ''' </summary>
    Dim strProfileID_FK As String
    ''' <summary>
    ''' Account type derived from the profile ID: "1" when the profile is 5 or 7, otherwise "2";
    ''' PrepareDataTable stores it and uses it to decide the safe search flag.
    ''' </summary>
    Dim strAccountTypeID_FK As String

    ''' <summary>
    ''' Its TableName is handed to CreateDataTable, and PopulateGrids then replaces it with the
    ''' returned table; dgvRestrictionLevel_CellClick indexes its rows by grid row number.
    ''' </summary>
    Dim dtRestrictionLevel As New DataTable("MstPredefinedProfile")
    ''' <summary>
    ''' Account name that PopulateGrids removes from the existing-accounts grid after the group
    ''' members are read.
    ''' </summary>
    Public Shared gDORMELIAAdmin As String = "DORMELIAAdmin"
    ''' <summary>
    ''' Set by PrepareDataTable and read, and possibly cleared, by
    ''' ResetWebFilteringSettingsByProfile, so PrepareDataTable must run before that method for the
    ''' flag to reflect the new account.
    ''' </summary>
    Dim safeSearchEnabled As Boolean = False

    Private bPaint As Boolean = True 'Variable to indicate whether the form needs to be repainted from scratch.

    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.Enter, txtPwd.Enter, txtConfirmPwd.Enter
        CType(sender, TextBox).BackColor = Color.LightBlue 'Change color on focus
    End Sub

    Private Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.Leave, txtPwd.Leave, txtConfirmPwd.Leave
        CType(sender, TextBox).BackColor = Color.White 'to return to original color
    End Sub

    'Initiates the Form Components.
    Public Sub New()

        MyBase.New()

        ' Field initializers run right after MyBase.New, so bPaint is True here and the block runs
        ' once for each new form instance.
        If (bPaint) Then
            InitializeComponent()
            ' The rounding helpers work on the controls InitializeComponent has just created, so
            ' they must come after it.
            Common.MakeRoundedForm(Me)
            Common.MakeRoundedControls(Me, True)

            'Add to dg.RowPostPaing event handler 
            AddHandler dgvRestrictionLevel.RowPostPaint, AddressOf Common.dgv_RowPostPaint
            AddHandler dgvExistingProfile.RowPostPaint, AddressOf Common.dgv_RowPostPaint
            AddHandler dgvRestrictionLevel.CellPainting, AddressOf Common.dgv_CellPainting
            AddHandler dgvExistingProfile.CellPainting, AddressOf Common.dgv_CellPainting

            'Add any initialization after the InitializeComponent() call.
            bPaint = False 'No further calls needed

        End If
    End Sub

    'Doubles single quotes so that a value can be placed inside a quoted SQL literal.
    Private Shared Function SqlText(ByVal value As String) As String
        ' Example: O'Brien becomes O''Brien, which the database reads back as the original single
        ' quote inside a '...' literal.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Builds the five-step guide as one string joined with vbNewLine and shows it as the
    ''' EntryTheme1 tooltip with its own title.
    ''' </summary>
    Private Sub PrepareHelpToolTip()
        Dim strTipCreation As String = ""
        strTipCreation = "1. Enter User Account Name."
        strTipCreation &= vbNewLine & "2. Enter an Account Password."
        strTipCreation &= vbNewLine & "3. Confirm the Password you have entered."
        strTipCreation &= vbNewLine & "4. Select a User Profile option."
        strTipCreation &= vbNewLine & "5. Click on a Grid row to Select an appropriate User Profile."

        EntryTheme1.ToolTipText = strTipCreation
        EntryTheme1.ToolTipTitle = "Account Creation Guide"
    End Sub

    'Allows the grid cell values to be formatted.
    Private Sub dgvRestrictionLevel_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvRestrictionLevel.CellFormatting
        ' Only data rows (headers report RowIndex -1) in column 0 are coloured; tests run in order
        ' and the first matching word wins, so a value containing both "Adult" and "Child" turns
        ' BlueViolet.
        If (e.RowIndex > -1 And e.ColumnIndex = 0) Then

            Dim style As DataGridViewCellStyle = e.CellStyle

            If e.Value.ToString().Contains("Administrator") Or e.Value.ToString().Contains("Adult") Then
                style.SelectionForeColor = Color.BlueViolet
                style.ForeColor = Color.BlueViolet
            ElseIf e.Value.ToString().Contains("Child") Then
                style.SelectionForeColor = Color.Chocolate
                style.ForeColor = Color.Chocolate
            ElseIf e.Value.ToString().Contains("Young") Then
                style.SelectionForeColor = Color.DarkSalmon
                style.ForeColor = Color.DarkSalmon
            ElseIf e.Value.ToString().Contains("Teen") Then
                style.SelectionForeColor = Color.DarkGreen
                style.ForeColor = Color.DarkGreen
            ElseIf e.Value.ToString().Contains("Adolescent") Then
                style.SelectionForeColor = Color.Purple
                style.ForeColor = Color.Purple
            ElseIf e.Value.ToString().Contains("Custom") Then
                style.SelectionForeColor = Color.Black
                style.ForeColor = Color.Black
            End If

            ' Clearing the local variable does not undo the colours, because they were already set
            ' on the CellStyle object the grid uses for this cell.
            style = Nothing
        End If

    End Sub

    'Allows the grid cell values to be formatted.
    Private Sub dgvExistingProfile_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvExistingProfile.CellFormatting
        ' Column 1 holds the Windows group name filled in by GetUsers, so "Administrators" matches
        ' "Administrator" and shows BlueViolet, while "Users" falls to DarkOrange.
        If (e.RowIndex > -1 And e.ColumnIndex = 1) Then

            Dim style As DataGridViewCellStyle = e.CellStyle

            If e.Value.ToString().Contains("Administrator") Then
                style.SelectionForeColor = Color.BlueViolet
                style.ForeColor = Color.BlueViolet
            Else
                style.SelectionForeColor = Color.DarkOrange
                style.ForeColor = Color.DarkOrange
            End If
            style = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Deletes the local Windows account named by Common.gUserName, so the caller must set that
    ''' shared name first, as the error path of btnOk_Click does.
    ''' </summary>
    Private Sub RemoveUser()
        Dim bFlag As Boolean = False
        ' The WinNT provider path of the machine name binds to the local account container, whose
        ' children include the user accounts searched below.
        Dim entryDir As DirectoryEntry = New DirectoryEntry("WinNT://" + Environment.MachineName.ToString())

        Dim userEntries As DirectoryEntries = entryDir.Children
        Dim userEntry As DirectoryEntry = userEntries.Find(Common.gUserName)

        'Remove the User
        userEntries.Remove(userEntry)

        'Check if User Exists
        bFlag = objCommon.CheckUser(Common.gUserName)

    End Sub

    ''' <summary>
    ''' Validates the fields, creates the Windows account, saves its database row, copies the
    ''' profile defaults, then grants file permissions; any failure after the account exists rolls
    ''' it back through RemoveUser.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Cursor.Current = Cursors.WaitCursor
        Dim bValidate As Boolean = True
        Dim bIsUserAvailable As Boolean

        Try
            ' ValidateField shows its own message and moves focus, so a False here simply skips
            ' the rest and keeps the form open.
            bValidate = ValidateField()

            If (bValidate = True) Then
                ' A True result is treated as the name being free; False leads to the "not
                ' available" branch below.
                bIsUserAvailable = objCommon.CheckUser(txtUserName.Text.Trim())

                If (bIsUserAvailable = True) Then
                    ' The same flag now carries the result of creating the Windows account with
                    ' the trimmed name and password and the chosen profile ID.
                    bIsUserAvailable = objCommon.CreateUser(txtUserName.Text.Trim(), txtPwd.Text.Trim(), Me.strProfileID_FK)
                    ' This inner block covers every step that runs after the Windows account
                    ' exists, so that an exception here removes the account again instead of
                    ' leaving it half set up.
                    Try
                        ' Exit Try leaves the block with the flag False, which shows the
                        ' security-permission error below without calling RemoveUser.
                        If (bIsUserAvailable = False) Then Exit Try
                        'Here we insert once in database.
                        bIsUserAvailable = objCommon.InsertUpdate(PrepareDataTable(), True, "")
                        ' Throwing sends control to the catch below, which removes the newly
                        ' created Windows account.
                        If (bIsUserAvailable = False) Then Throw New Exception("Account details could not be saved.")

                        ' Only ResetWebFilteringSettingsByProfile rethrows its errors and so
                        ' triggers the rollback; the other two methods log or show their errors
                        ' and return, leaving the account in place.
                        ResetWebFilteringSettingsByProfile(Me.txtUserName.Text, Me.strProfileID_FK)
                        ResetWindowsAdvancedSettingsByProfile(Me.txtUserName.Text, Me.strProfileID_FK)
                        ResetProgramSettingsByProfile(Me.txtUserName.Text, Me.strProfileID_FK)

                        'Apply Permissions to user
                        Dim strErrorLogPath As String = System.Windows.Forms.Application.StartupPath & "\PCSErrorLog.txt"
                        Dim strUpdateLogPath As String = System.Windows.Forms.Application.StartupPath & "\Update.log"
                        Dim strRestrictHtmPath As String = System.Windows.Forms.Application.StartupPath & "\restrict.htm"
                        Dim strRegisterBatPath As String = System.Windows.Forms.Application.StartupPath & "\Register.bat"
                        Dim stropenBatPath As String = System.Windows.Forms.Application.StartupPath & "\open.bat"
                        Dim strblockBatPath As String = System.Windows.Forms.Application.StartupPath & "\block.bat"
                        Dim strOcxRegisterBatPath As String = System.Windows.Forms.Application.StartupPath & "\OCXRegister.bat"
                        Dim strCUsagePath As String = System.Windows.Forms.Application.StartupPath & "\PCSCUsage.html"
                        Dim strIUsagePath As String = System.Windows.Forms.Application.StartupPath & "\PCSIUsage.html"
                        Dim strPUsagePath As String = System.Windows.Forms.Application.StartupPath & "\PCSPUsage.html"
                        Dim strMaxUsrTransPath As String = System.Windows.Forms.Application.StartupPath & "\MaxUsrTransID.txt"
                        Dim strBrowsingLogPath As String = System.Windows.Forms.Application.StartupPath & "\BrowsingLog.txt"

                        Dim strMDBPath As String = System.Windows.Forms.Application.StartupPath & "\Database\PCS.mdb"
                        Dim strlocalmachinename As String = System.Environment.MachineName
                        ' Path of the hosts file under the Windows system folder, for example
                        ' C:\Windows\System32\drivers\etc\hosts.
                        Dim strLocalHostPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\hosts"

                        frmUser.ApplyPerms(strErrorLogPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strUpdateLogPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strRestrictHtmPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strRegisterBatPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(stropenBatPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strblockBatPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strOcxRegisterBatPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strCUsagePath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strIUsagePath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strPUsagePath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strMaxUsrTransPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        frmUser.ApplyPerms(strBrowsingLogPath, strlocalmachinename & "\" & txtUserName.Text.Trim)

                        If (OSInfo.OSInfo.GetOSName.ToUpper = "Windows Longhorn".ToUpper) Then
                            frmUser.ApplyPerms(strLocalHostPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                            frmUser.ApplyPerms(strMDBPath, strlocalmachinename & "\" & txtUserName.Text.Trim)

                        Else
                            frmUser.ApplyPerms(strLocalHostPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                            frmUser.ApplyPerms(strMDBPath, strlocalmachinename & "\" & txtUserName.Text.Trim)
                        End If

                        ' On Windows XP the database and its .ldb lock file, which Access creates
                        ' beside the .mdb while it is open, get an extra permission call through
                        ' Common.
                        If (OSInfo.OSInfo.GetOSName.ToUpper = "WINDOWS XP".ToUpper) Then
                            objCommon.PermissionSet(True, txtUserName.Text.Trim, System.Windows.Forms.Application.StartupPath & "\Database\PCS.mdb")
                            objCommon.PermissionSet(True, txtUserName.Text.Trim, System.Windows.Forms.Application.StartupPath & "\Database\PCS.ldb")

                        End If
                    Catch ex As Exception
                        ' RemoveUser reads the shared Common.gUserName, so it is set to the
                        ' trimmed name just before the call.
                        Cursor.Current = Cursors.Default
                        bIsUserAvailable = False
                        Common.gUserName = txtUserName.Text.Trim()

                        RemoveUser()
                    End Try

                    ' The flag is True only when every step of the inner block completed without
                    ' exception.
                    If (bIsUserAvailable = True) Then
                        Cursor.Current = Cursors.Default
                        objCommon.MessageShow_Success("Account " & Me.txtUserName.Text.Trim() & " has been created successfully in windows. Please restart computer and log in to the " & Me.txtUserName.Text.Trim() & " account and then log back in to the administrator account to ensure that your chosen settings have been applied to " & Me.txtUserName.Text.Trim() & " account.")
                    Else
                        Cursor.Current = Cursors.Default
                        objCommon.MessageShow_Error("Account could not be created due to Security Permission of Operating System!")
                        ' Clearing bValidate keeps the form open in the Finally block so the user
                        ' can try again.
                        bValidate = False

                    End If
                Else
                    Cursor.Current = Cursors.Default
                    bValidate = False
                    ' Clears the rejected name and puts focus back in the box so a new one can be
                    ' typed.
                    txtUserName.Text = ""
                    txtUserName.Focus()
                    objCommon.MessageShow_Error("This User Name is not available! Please provide another.")
                End If
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Common.ErrorLog(Common.msgErrorLog, System.Environment.MachineName, Me.Name, "btnOk_Click", ex.Message)
        Finally
            Cursor.Current = Cursors.Default
            ' The form closes after a successful creation or after an outer exception, and stays
            ' open on every validation or creation failure that cleared bValidate.
            If (bValidate = True) Then
                Me.Close()
            End If
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-row table whose name and columns match UsrAccountMaster as it is queried and
    ''' updated elsewhere in this form, and sets safeSearchEnabled as a side effect.
    ''' </summary>
    Public Function PrepareDataTable() As DataTable
        Dim dt As New DataTable("UsrAccountMaster")
        Dim dr As DataRow

        Try
            With dt
                .Columns.Add("UsrLogInName", Type.GetType("System.String"))
                .Columns.Add("UsrPwd", Type.GetType("System.String"))
                .Columns.Add("UsrAccountTypeID_FK", Type.GetType("System.String"))
                .Columns.Add("UsrProfileID_FK", Type.GetType("System.String"))
                .Columns.Add("Status", Type.GetType("System.String"))
                .Columns.Add("BlockWebSearch", Type.GetType("System.String"))
                .Columns.Add("EnableSafeSearch", Type.GetType("System.String"))

                dr = Nothing
                dr = .NewRow

                dr(0) = txtUserName.Text.Trim()
                ' Only the hash of the trimmed password is stored, while CreateUser receives the
                ' same trimmed text in plain form.
                dr(1) = Common.HashPassword(txtPwd.Text.Trim())

                If (rbtnExistingProfile.Checked) Then
                    dr(2) = strAccountTypeID_FK
                Else
                    dr(2) = strAccountTypeID_FK
                End If
                If (rbtnRestrictionLevel.Checked) Then
                    dr(3) = strProfileID_FK
                Else
                    dr(3) = strProfileID_FK
                End If

                dr(4) = ""

                ' Example: profile 3 gives account type "2", so EnableSafeSearch is "Y" and
                ' safeSearchEnabled becomes True; profile 5 gives type "1", so both flags are "N".
                If strAccountTypeID_FK = "2" Then
                    dr(5) = "N"
                    dr(6) = "Y"
                    safeSearchEnabled = True
                Else
                    dr(5) = "N"
                    dr(6) = "N"
                    safeSearchEnabled = False
                End If

                .Rows.Add(dr)
            End With
        Catch ex As Exception
            MessageBox.Show("PrepareDataTable:" & ex.Message)
            Common.ErrorLog(Common.msgErrorLog, System.Environment.MachineName, Me.Name, "PrepareDataTable", ex.Message)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Clears the account's web filter categories and refills them: profile IDs up to 3 get every
    ''' row of MstWebFilterCategory, and 4 gets category 1 and its children; Val of an empty ID is
    ''' 0, so that case also receives every category.
    ''' </summary>
    Private Sub SetWebFilteringSettingsByProfile(ByVal strProfileID As String)
        Dim ds As New DataSet
        Dim i As Integer
        Dim strSQL, strSQLInsert As String
        Dim strOperator As String = ""

        Try
            strSQL = "Delete from TrnWebFilterCategory where UserID_FK='" & SqlText(txtUserName.Text.Trim) & "'"
            objCommon.ExecuteDML(strSQL)

            If Val(strProfileID) <= 3 Then
                strOperator = "SELECT * FROM MstWebFilterCategory"
            ElseIf Val(strProfileID) = 4 Then 'IE
                strOperator = "SELECT * FROM MstWebFilterCategory WHERE PARENTID = 1 OR CATEGORYID = 1"
            End If

            If strOperator <> "" Then
                ds = objCommon.CreateDataSetSQL(strOperator)

                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ' CategoryID is concatenated without quotes, as a number, while the user name
                    ' is quoted and escaped.
                    strSQLInsert = "Insert Into TrnWebFilterCategory(UserID_FK,CategoryID_FK)values('" & SqlText(txtUserName.Text.Trim) & "'," & ds.Tables(0).Rows(i).Item("CategoryID") & ")"
                    objCommon.ExecuteDML(strSQLInsert)
                Next
            End If
        Catch ex As Exception
            objCommon.MessageShow_Error(ex.ToString())
        Finally
            GC.Collect()
        End Try 
    End Sub

    'Function for handling the form for invalid or null values...
    Public Function ValidateField() As Boolean
        ValidateField = True

        If (Me.txtUserName.Text.Trim() = "") Then
            ValidateField = False
            objCommon.MessageShow_Error("Please provide User Name!")
            txtUserName.Focus()
        ElseIf (Len(Me.txtUserName.Text.Trim()) < 3) Then
            ValidateField = False
            objCommon.MessageShow_Error("User Name should be atleast of 3 characters!")
            txtUserName.Focus()
        ElseIf (Me.txtPwd.Text.Trim() <> Me.txtConfirmPwd.Text.Trim()) Then
            ValidateField = False
            objCommon.MessageShow_Error("Please provide same Password!")
            ' Both password boxes are emptied so the pair must be typed again.
            txtPwd.Text = ""
            txtConfirmPwd.Text = ""
            txtConfirmPwd.Focus()
        End If
    End Function

    ''' <summary>
    ''' Adds the two columns that GetUsers fills and returns the same table instance it was given.
    ''' </summary>
    Private Function PrepareDataTable(ByVal dt As DataTable) As DataTable
        dt.Columns.Add("Account")
        dt.Columns.Add("Category based on")
        Return dt
    End Function

    ''' <summary>
    ''' Returns a new table from CreateDataTable that carries the old table's name, so callers must
    ''' use the return value; ProfileID stays in column 0 with its mapping set to Hidden.
    ''' </summary>
    Public Function PrepareDataTableRestrictionLevel(ByVal dt As DataTable) As DataTable
        Try
            Dim strSQL As String = "Select ProfileID, ProfileCategory as Category, ProfileDescription as [Description] FROM MstPredefinedProfile ORDER BY ProfileID"
            dt = objCommon.CreateDataTable(strSQL, dt.TableName)
            dt.Columns(0).ColumnMapping = MappingType.Hidden
        Catch ex As Exception
            Throw ex
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Queries WMI Win32_GroupUser for one local group; the condition built below reads like
    ''' GroupComponent="Win32_Group.Domain='PC1',Name='Users'", and each matching user becomes a row
    ''' labelled with the group name.
    ''' </summary>
    Public Shared Sub GetUsers(ByVal MachineName As String, ByVal GroupName As String, ByVal dt As DataTable)
        Dim sb As New System.Text.StringBuilder("GroupComponent=")
        sb.Append(Chr(34))
        sb.Append("Win32_Group.Domain='")

        sb.Append(MachineName)
        sb.Append("'")

        sb.Append(",Name='")
        sb.Append(GroupName)
        sb.Append("'")
        sb.Append(Chr(34))

        Dim selectQuery As New SelectQuery("Win32_GroupUser", sb.ToString())
        Try
            Dim searcher As New ManagementObjectSearcher(selectQuery)
            Dim tvGroupMember As ManagementObject
            Dim moGroupMember As ManagementPath

            For Each tvGroupMember In searcher.Get()
                ' PartComponent is the member's object path, for example
                ' ...Win32_UserAccount.Domain="PC1",Name="kid"; members of any other class, such
                ' as groups, are skipped.
                moGroupMember = New ManagementPath(tvGroupMember("PartComponent").ToString())
                If moGroupMember.ClassName = "Win32_UserAccount" Then
                    ' Splitting the relative path on commas leaves temp(1) as Name="kid"; the text
                    ' after '=' has its quotes turned into spaces and trimmed, giving kid.
                    Dim temp() As String = moGroupMember.RelativePath.Split(New Char() {","c})

                    Dim dr As DataRow
                    dr = dt.NewRow
                    dr("Account") = temp(1).Substring(temp(1).IndexOf("=") + 1).Replace(Chr(34), " "c).Trim()
                    ' An account that belongs to both groups queried by PopulateGrids appears
                    ' twice, once per group.
                    dr("Category based on") = GroupName
                    dt.Rows.Add(dr)
                End If
            Next
        Catch ex As Exception
            ' Errors are shown and logged, not rethrown, so PopulateGrids goes on with whatever
            ' rows were gathered.
            MessageBox.Show(ex.Message, "Harbor Watch", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Common.ErrorLog("", System.Environment.MachineName, frmUserCreate.Name, "GetUsers", ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub pbxCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxCancel.Click
        ' The picture-box buttons forward to the real button handlers, so both paths share one
        ' code path.
        Call btnCancel_Click(sender, e)
    End Sub

    Private Sub pbxOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.Click
        Call btnOk_Click(sender, e)
    End Sub

    Private Sub pbxOK_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxOK.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New System.Drawing.SolidBrush(System.Drawing.Color.White)
            ' The caption is drawn over the button image at a fixed offset of 40 by 8 pixels,
            ' using a font and brush that are disposed after each paint.
            e.Graphics.DrawString("Submit", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxCancel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxCancel.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New System.Drawing.SolidBrush(System.Drawing.Color.White)
            e.Graphics.DrawString("Cancel", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxOK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseEnter
        ' Swaps in the hover image; MouseLeave below restores the normal one.
        pbxOK.Image = My.Resources.options_h
    End Sub

    Private Sub pbxOK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseLeave
        pbxOK.Image = My.Resources.options
    End Sub


    Private Sub pbxCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxCancel.MouseEnter
        pbxCancel.Image = My.Resources.cancel_h
    End Sub

    Private Sub pbxCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxCancel.MouseLeave
        pbxCancel.Image = My.Resources.cancel
    End Sub

    Private Sub EntryTheme1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles EntryTheme1.Paint

    End Sub

    Private Sub frmUserCreate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' The tooltip is prepared before the grids are loaded, all in the form's Load event.
    ''' </summary>
    Private Sub frmUserCreate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Prepare Help Tooltip for EntryTheme control.
        EntryTheme1.reg_close = True
        PrepareHelpToolTip()

        'Load grids
        PopulateGrids()
    End Sub

    ''' <summary>
    ''' Fills the existing-accounts grid from the local Administrators and Users groups, and the
    ''' restriction grid from MstPredefinedProfile, then sets headers, widths and sorting.
    ''' </summary>
    Private Sub PopulateGrids()
        Dim dt As New DataTable
        Try
            dt = PrepareDataTable(dt)
            Dim ds As New DataSet
            Dim hostName As String = System.Environment.MachineName.ToString()

            'Getting Administrator type account
            GetUsers(hostName, "Administrators", CType(dt, DataTable))
            'Getting User type account
            GetUsers(hostName, "Users", CType(dt, DataTable))

            With Me.dgvExistingProfile
                ' The table is placed in a DataSet before filtering, and the grid is then bound to
                ' that same table.
                ds.Tables.Add(dt) 'Bind data with grid

                'To remove Internally  defined System administrator which makes windows XP machine more insecure.
                Dim drCheck() As DataRow = ds.Tables(0).Select("Account='" & gDORMELIAAdmin & "'")
                If drCheck.Length > 0 Then
                    ds.Tables(0).Rows.Remove(drCheck(0))
                End If

                .DataSource = ds.Tables(0)


                .Columns(0).HeaderText = "User Account"
                .Columns(1).HeaderText = "User Type"
                .Columns(0).Width = 150
                .Columns(1).Width = 150

                ' Clearing the default selection avoids showing a profile as chosen, since the
                ' choice is only recorded by a cell click.
                .Rows(0).Selected = False

                .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

                '//To get existing account table
            End With

            ' The restriction table is replaced by the loaded one, which
            ' dgvRestrictionLevel_CellClick later indexes by row number.
            Me.dtRestrictionLevel = PrepareDataTableRestrictionLevel(dtRestrictionLevel)
            With Me.dgvRestrictionLevel
                .DataSource = Me.dtRestrictionLevel
                .Columns(0).HeaderText = "Profile"
                .Columns(0).Width = 150
                .Columns(1).Width = 300
                .Rows(0).Selected = False
                ' With sorting disabled, grid row numbers stay equal to dtRestrictionLevel row
                ' numbers, which dgvRestrictionLevel_CellClick relies on.
                .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            '//To populate Restriction Level grid
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "PopulateGrids", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the profile of an existing account from UsrAccountMaster: 5 or 7 give account type
    ''' "1", anything else "2", and a blank profile on a type-"2" account becomes "6"; when no row
    ''' exists, only the type is set and the profile ID keeps its previous value.
    ''' </summary>
    Private Sub SetAccountTypeAndProfile(ByVal strUserName As String)
        Dim strSQL As String = ""
        Dim dt As DataTable
        strSQL = "Select * From UsrAccountMaster WHERE UsrLogInName = '" & SqlText(strUserName) & "'"
        dt = New DataTable("UsrAccountMaster")
        dt = objCommon.CreateDataTable(strSQL, dt.TableName)

        If (dt.Rows.Count > 0) Then
            strProfileID_FK = dt.Rows(0).Item("UsrProfileID_FK").ToString()

            If (Val(strProfileID_FK) = 5 Or Val(strProfileID_FK) = 7) Then
                '5 is for Predefined Adult Profile.
                '7 is for Predefined Custom Profile
                strAccountTypeID_FK = "1" 'Administrator
            Else
                strAccountTypeID_FK = "2" 'User
            End If

            ' Example: a stored empty UsrProfileID_FK has Val 0, so the type is "2" and the
            ' profile becomes "6".
            If (strProfileID_FK = "" And strAccountTypeID_FK = "2") Then
                '6 is for Predefined Standard Profile.
                strProfileID_FK = "6"
            End If
        Else
            'Assume this is the case of Standard Profile.
            strAccountTypeID_FK = "2" 'User
        End If
    End Sub

    Private Sub dgvRestrictionLevel_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRestrictionLevel.CellContentClick

    End Sub

    Private Sub dgvRestrictionLevel_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRestrictionLevel.CellClick
        If (Me.rbtnRestrictionLevel.Checked = True) Then 'Only when selected by Restriction Level radio button
            If (e.RowIndex > -1) Then
                ' Item(0) is the ProfileID column; the row number is valid here because the grid
                ' and table stay in the same order.
                Me.strProfileID_FK = dtRestrictionLevel.Rows(e.RowIndex).Item(0).ToString()

                If (Val(strProfileID_FK) = 5 Or Val(strProfileID_FK) = 7) Then
                    '5 is for Predefined Adult Profile.
                    '7 is for Predefined Custom Profile
                    strAccountTypeID_FK = "1" 'Administrator
                Else
                    strAccountTypeID_FK = "2" 'User
                End If
            End If
        End If
    End Sub

    Private Sub dgvExistingProfile_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvExistingProfile.CellClick
        If (Me.rbtnExistingProfile.Checked = True) Then 'Only when selected by Existing Profile radio button
            If (e.RowIndex > -1) Then
                ' Column 0 of the existing grid holds the account name, and its stored settings
                ' decide the new account's profile.
                SetAccountTypeAndProfile(dgvExistingProfile(0, e.RowIndex).Value.ToString())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any click on a grid switches the matching radio button, so the chosen grid decides which
    ''' CellClick handler records the profile.
    ''' </summary>
    Private Sub dgvRestrictionLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvRestrictionLevel.Click
        Me.rbtnRestrictionLevel.Checked = True
    End Sub

    Private Sub dgvExistingProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvExistingProfile.Click
        Me.rbtnExistingProfile.Checked = True
    End Sub

    ''' <summary>
    ''' Replaces the account's web filter rows with the defaults flagged for profile 1 to 4 (Child,
    ''' Young, Adolescent, Teen) and then sets the search flags on its UsrAccountMaster row; other
    ''' profile IDs get no categories and clear safeSearchEnabled.
    ''' </summary>
    Public Sub ResetWebFilteringSettingsByProfile(ByRef username As String, ByRef ProfileID As String)
        Dim ds As New DataSet
        Dim i As Integer
        Dim strSQL, strSQLInsert As String
        Dim strOperator As String = ""

        Try
            strSQL = "Delete from TrnWebFilterCategory where UserID_FK='" & SqlText(username.Trim) & "'"
            objCommon.ExecuteDML(strSQL)

            If Val(ProfileID) = 1 Then
                strOperator = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForChild='Y'"
            ElseIf Val(ProfileID) = 2 Then
                strOperator = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForYoung='Y'"
            ElseIf Val(ProfileID) = 3 Then
                strOperator = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForAdolescent='Y'"
            ElseIf Val(ProfileID) = 4 Then
                strOperator = "SELECT CategoryID_FK FROM MstDefaultWebFiltering where ForTeen='Y'"
            Else
                'Administrator & Custom
                safeSearchEnabled = False
            End If

            ' One TrnWebFilterCategory row is inserted for each default category found.
            If strOperator <> "" Then
                ds = objCommon.CreateDataSet(strOperator)
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    strSQLInsert = "Insert Into TrnWebFilterCategory(UserID_FK,CategoryID_FK) values('" & SqlText(username.Trim) & "'," & ds.Tables(0).Rows(i).Item("CategoryID_FK") & ")"
                    objCommon.ExecuteDML(strSQLInsert)
                Next
            End If

            'Search Engine
            If ProfileID = 1 Then
                strSQL = "UPDATE UsrAccountMaster SET BlockWebSearch='Y' , EnableSafeSearch='Y' where UsrLogInName='" & SqlText(username) & "'"
                objCommon.ExecuteDML(strSQL)
            Else
                If safeSearchEnabled Then
                    strSQL = "UPDATE UsrAccountMaster SET BlockWebSearch='' , EnableSafeSearch='Y' where UsrLogInName='" & SqlText(username) & "'"
                Else
                    strSQL = "UPDATE UsrAccountMaster SET BlockWebSearch='' , EnableSafeSearch='' where UsrLogInName='" & SqlText(username) & "'"
                End If
                objCommon.ExecuteDML(strSQL)
            End If

        Catch ex As Exception
            objCommon.MessageShow_Error(ex.ToString())
            ' Rethrowing after the message lets btnOk_Click remove the new Windows account.
            Throw
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the account's Windows policy restrictions with the defaults flagged for profile 1
    ''' to 4; any other profile ID only deletes the existing rows.
    ''' </summary>
    Public Sub ResetWindowsAdvancedSettingsByProfile(ByRef username As String, ByRef ProfileID As String)
        Dim ds As New DataSet
        Dim i As Integer
        Dim strSQL, strSQLInsert As String
        Dim strOperator As String = ""

        Try
            strSQL = "Delete from UsrWindowsConfigRestriction where UsrAccountID_FK='" & SqlText(username.Trim) & "'"
            objCommon.ExecuteDML(strSQL)

            If Val(ProfileID) = 1 Then
                strOperator = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForChild='Y'"
            ElseIf Val(ProfileID) = 2 Then
                strOperator = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForYoung='Y'"
            ElseIf Val(ProfileID) = 3 Then
                strOperator = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForAdolescent='Y'"
            ElseIf Val(ProfileID) = 4 Then
                strOperator = "SELECT PolicyID_FK FROM MstDefaultAdvancedRestriction where ForTeen='Y'"
            End If

            If strOperator <> "" Then
                ds = objCommon.CreateDataSet(strOperator)
                For i = 0 To ds.Tables(0).Rows.Count - 1
                     ' Boolean.TrueString is the text True, written unquoted so the database reads
                     ' it as a boolean literal.
                     strSQLInsert = "Insert Into UsrWindowsConfigRestriction(UsrAccountID_FK,WindowsPolicyID_FK,IsRestricted) values('" & _
                         SqlText(username.Trim) & "'," & ds.Tables(0).Rows(i).Item("PolicyID_FK") & "," & Boolean.TrueString.ToString() & ")"
                    objCommon.ExecuteDML(strSQLInsert)
                Next
            End If
        Catch ex As Exception
            ' The error is logged and shown but not rethrown, so account creation continues
            ' without these defaults.
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "ResetWindowsAdvancedSettingsByProfile", ex.Message)
            objCommon.MessageShow_Error(ex.ToString())
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the account's blocked programs with the defaults flagged for profile 1 to 4;
    ''' program names are text and are escaped before being quoted.
    ''' </summary>
    Public Sub ResetProgramSettingsByProfile(ByRef username As String, ByRef ProfileID As Integer)
        Dim ds As DataSet
        Dim i As Integer
        Dim strSQL, strSQLInsert, strOperator As String

        Try
            strSQL = "Delete from UsrProgramBlocked where UsrAccountID_FK='" & SqlText(username) & "'"
            objCommon.ExecuteDML(strSQL)
            strOperator = ""

            If Val(ProfileID) = 1 Then
                strOperator = "SELECT Program FROM MstDefaultProgramBlock where ForChild='Y'"
            ElseIf Val(ProfileID) = 2 Then
                strOperator = "SELECT Program FROM MstDefaultProgramBlock where ForYoung='Y'"
            ElseIf Val(ProfileID) = 3 Then
                strOperator = "SELECT Program FROM MstDefaultProgramBlock where ForAdolescent='Y'"
            ElseIf Val(ProfileID) = 4 Then
                strOperator = "SELECT Program FROM MstDefaultProgramBlock where ForTeen='Y'"
            End If

            ds = New DataSet
            If strOperator <> "" Then
                ds = objCommon.CreateDataSet(strOperator)
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    strSQLInsert = "Insert Into UsrProgramBlocked(UsrAccountID_FK,ProgramName) values('" & SqlText(username.Trim) & "','" & SqlText(ds.Tables(0).Rows(i).Item("Program").ToString) & "')"
                    objCommon.ExecuteDML(strSQLInsert)
                Next
            End If

            ' The DataSet is cleared and disposed only on success; on error the Finally block runs
            ' without it.
            ds.Clear()
            ds.Dispose()

        Catch ex As Exception
            Common.ErrorLog("", System.Environment.MachineName, Me.Name, "ResetProgramSettingsByProfile", ex.Message)
            objCommon.MessageShow_Error(ex.ToString())
        Finally
            GC.Collect()
        End Try
    End Sub
End Class
