' Handles the login-hours, Windows-policy and web-filter parts of the user editor. Every query and
' command here acts on the user named in the shared Common.gUserName, not on a value passed in.
' GetUserComputerUsage turns the stored per-day hour lists into a /times specification, and
' SetUserLoginRestrictions passes that to the Windows net command. PopulateTreeViewWebFilter
' builds a category tree keyed by CategoryID, and SaveWebFilterCategory rewrites the user's
' category rows from the checked nodes before calling BlockIMs. SQL text is built by concatenation
' through SqlText, and command-line values are wrapped by QuoteArgument.
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports PelteTro.ActiveDirectory
Imports System.Management
Imports System.IO
Imports ZalreVex
Imports Microsoft.Win32

Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Instance used for the data-access, insert/update and error-message calls in this part of the
    ''' form; the user name and profile flags are read from Common's shared members instead.
    ''' </summary>
    Private oCommon As New Common

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal strValue As String) As String
        Return Replace(strValue, "'", "''")
    End Function

    ''' <summary>
    ''' Wraps a value in double quotes for a process argument string, escaping backslashes and
    ''' quotes so the receiving program reads the value back unchanged.
    ''' </summary>
    Private Function QuoteArgument(ByVal strValue As String) As String
        ' Concatenating with "" turns Nothing into an empty string. Any run of backslashes before
        ' a quote is doubled and the quote gets its own backslash: a\"b becomes a\\\"b.
        Dim strEscaped As String = Regex.Replace(strValue & "", "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled because the closing quote follows them; c:\dir\ becomes
        ' c:\dir\\ and is returned as "c:\dir\\".
        strEscaped = Regex.Replace(strEscaped, "(\\+)$", "$1$1")
        Return """" & strEscaped & """"
    End Function

    ''' <summary>
    ''' Saves one restriction row per checklist item and returns the InsertUpdate result. If an
    ''' exception is raised, it shows the message and returns False, the Boolean default.
    ''' </summary>
    Private Function SetUserWindowsPolicyRestrictions() As Boolean
        Dim dtRestriction As New DataTable("UsrWindowsConfigRestriction")
        Dim drRestriction As DataRow

        'Build table structure
        dtRestriction.Columns.Add("UsrAccountID_FK")
        dtRestriction.Columns.Add("WindowsPolicyID_FK")
        dtRestriction.Columns.Add("IsRestricted")

        Try
            ' The checklist order defines the policy IDs, so item 0 is stored as policy 1, item 1
            ' as policy 2, and so on.
            For iRow As Integer = 0 To chklstWindowsPolicy.Items.Count - 1

                drRestriction = dtRestriction.NewRow()
                drRestriction("UsrAccountID_FK") = Common.gUserName
                drRestriction("WindowsPolicyID_FK") = CStr(iRow + 1)
                ' Stored as the text "True" or "False" rather than as a Boolean value.
                drRestriction("IsRestricted") = IIf(chklstWindowsPolicy.GetItemChecked(iRow) = True, Boolean.TrueString.ToString, Boolean.FalseString.ToString)
                dtRestriction.Rows.Add(drRestriction)
            Next

            ' The WHERE clause limits the update to the current user's rows.
            If oCommon.InsertUpdate(dtRestriction, " WHERE UsrAccountID_FK = '" & SqlText(Common.gUserName) & "'") = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            oCommon.MessageShow_Error(ex.Message)
        Finally
            ' Runs after both the success path and the error path.
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored IsRestricted flag for one policy of the current user. It returns False
    ''' when no row matches or the query fails.
    ''' </summary>
    Private Function GetUserWindowsPolicyRestrictions(ByVal strPolicyID As String) As Boolean
        Dim dtRestriction As New DataTable("UsrWindowsConfigRestriction")

        Dim boolValid As Boolean = False
        Try

            ' Val turns the policy ID into a number, so non-numeric text becomes 0 and cannot
            ' break the SQL.
            dtRestriction = oCommon.CreateDataTable("Select IsRestricted From " & _
                                                         "UsrWindowsConfigRestriction WHERE UsrAccountID_FK = '" & SqlText(Common.gUserName) & "' AND WINDOWSPOLICYID_FK = " & Val(strPolicyID), dtRestriction.TableName)

            If dtRestriction.Rows.Count > 0 Then
                ' Only the first matching row is read, and its value is converted implicitly to
                ' Boolean.
                boolValid = dtRestriction.Rows(0)("IsRestricted")
            End If

        Catch ex As Exception
            oCommon.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try

        Return boolValid
    End Function

    ''' <summary>
    ''' CheckedChanged fires both for the button being cleared and for the one being set. The
    ''' Checked test makes only the newly selected mode rebuild the grid, hour list and tooltip.
    ''' </summary>
    Private Sub rbtnComputerPerWeek_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnComputerPerWeek.CheckedChanged
        If rbtnComputerPerWeek.Checked Then
            PopulateFlexGrid(c1flexClassicRestrictionComputer, "Week")
            PopulateHoursList("Week", cmbComputerHours)
            SetComputerToolTip()
        End If
    End Sub

    Private Sub rbtnComputerPerDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnComputerPerDay.CheckedChanged
        If rbtnComputerPerDay.Checked Then
            PopulateFlexGrid(c1flexClassicRestrictionComputer, "Day")
            PopulateHoursList("Day", cmbComputerHours)
            SetComputerToolTip()
        End If
    End Sub


    ''' <summary>
    ''' Any strType other than "Computer" drives the internet-usage controls. Grid selection follows
    ''' bAllow, and the selection mode is reset to free in both branches.
    ''' </summary>
    Private Sub AdjustRestrictionButtons(ByVal bAllow As Boolean, ByVal bRestrict As Boolean, ByVal bReset As Boolean, ByVal strType As String)
        If strType = "Computer" Then
            pbxComputerAllowAll.Enabled = bAllow
            pbxComputerRestrict.Enabled = bRestrict
            pbxComputerReset.Enabled = bReset
            c1flexClassicRestrictionComputer.AllowSelection = bAllow
            c1flexClassicRestrictionComputer.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
        Else
            pbxInternetAllowAll.Enabled = bAllow
            pbxInternetRestrict.Enabled = bRestrict
            pbxInternetReset.Enabled = bReset
            c1flexClassicRestrictionInternetUsage.AllowSelection = bAllow
            c1flexClassicRestrictionInternetUsage.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionFree
        End If
    End Sub

    ''' <summary>
    ''' Profiles "5" and "7" keep only the fourth tab enabled and disable the lockout and suspend
    ''' buttons. Every other profile enables all six tabs and both buttons.
    ''' </summary>
    Private Sub AdjustEditUserContent()
        If ProfileID = "5" Or ProfileID = "7" Then
            AdjustTabs(False, False, False, True, False, False)
            btnLockoutUser.Enabled = False
            btnSuspendRestrictions.Enabled = False
        Else
            AdjustTabs(True, True, True, True, True, True)
            btnLockoutUser.Enabled = True
            btnSuspendRestrictions.Enabled = True
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the user's allowed logon hours by running "net user &lt;name&gt; /times:&lt;spec&gt;"
    ''' synchronously and shows an error box if net reports a failure.
    ''' </summary>
    Private Sub SetUserLoginRestrictions(ByVal strUserName As String)
        Dim oProcess As Process
        Dim iExCode As Integer
        Dim iMyResult As Integer
        Dim strbatchFilePath As String
        Dim strComputerUsage As String
        Try
            strbatchFilePath = Application.StartupPath & "\NetUser.bat"
            oProcess = New Process
            oProcess.StartInfo.FileName = "net.exe"
            strComputerUsage = GetUserComputerUsage(strUserName)
            ' GetUserComputerUsage returns a single space when no hours are stored, and that trims
            ' to empty here, so the spec becomes "none".
            strComputerUsage = IIf(strComputerUsage.Trim = "", "none", strComputerUsage)
            oProcess.StartInfo.Arguments = "user " & QuoteArgument(strUserName) & " /times:" & strComputerUsage
            oProcess.StartInfo.UseShellExecute = False
            oProcess.StartInfo.RedirectStandardOutput = True
            oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            oProcess.StartInfo.CreateNoWindow = True
            oProcess.Start()
            ' Standard output is read to the end before WaitForExit, so a full output pipe cannot
            ' stall the child process while this thread waits.
            Console.WriteLine(oProcess.StandardOutput.ReadToEnd)
            oProcess.WaitForExit()
            iExCode = oProcess.ExitCode
            ' Any exit code above zero is treated as a failure.
            If iExCode > 0 Then
                iMyResult = 1
                If oProcess.HasExited = False Then oProcess.Kill()
                MessageBox.Show("Failed to update the login hours for the user:" & strUserName & "...", strUserName & "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                iMyResult = 0
            End If
            oProcess.Dispose()

            ' Removes NetUser.bat from the application folder if the file exists.
            If File.Exists(strbatchFilePath) = True Then
                File.Delete(strbatchFilePath)
            End If

        Catch ex As Exception
            ' Exceptions go to the caller, so the caller decides how to report them.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets the user's password with "net user &lt;name&gt; &lt;password&gt;". The process handling
    ''' and error reporting match the logon-hours overload.
    ''' </summary>
    Private Sub SetUserLoginRestrictions(ByVal strUserName As String, ByRef strPassWord As String)
        Dim oProcess As Process
        Dim iExCode As Integer
        Dim iMyResult As Integer
        Dim strbatchFilePath As String
        Try
            strbatchFilePath = Application.StartupPath & "\NetUserPassword.bat"
            oProcess = New Process
            oProcess.StartInfo.FileName = "net.exe"
            ' Both values go through QuoteArgument, so spaces or quotes inside the password stay
            ' part of one argument.
            oProcess.StartInfo.Arguments = "user " & QuoteArgument(strUserName) & "  " & QuoteArgument(strPassWord)
            oProcess.StartInfo.UseShellExecute = False
            oProcess.StartInfo.RedirectStandardOutput = True
            oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            oProcess.StartInfo.CreateNoWindow = True
            oProcess.Start()
            Console.WriteLine(oProcess.StandardOutput.ReadToEnd)
            oProcess.WaitForExit()
            iExCode = oProcess.ExitCode
            If iExCode > 0 Then
                iMyResult = 1
                If oProcess.HasExited = False Then oProcess.Kill()
                MessageBox.Show("Failed to update the Password for the user:" & strUserName & "...", strUserName & "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                iMyResult = 0
            End If
            oProcess.Dispose()

            If File.Exists(strbatchFilePath) = True Then
                File.Delete(strbatchFilePath)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Removes the user from the delete_account local group and, only when that succeeds, adds the
    ''' user to add_account. In effect this moves the user from one group to the other.
    ''' </summary>
    Private Sub SetUserAccount_type_delete_account(ByVal strUserName As String, ByRef delete_account As String, ByRef add_account As String)
        Dim oProcess As Process
        Dim iExCode As Integer
        Dim iMyResult As Integer
        Dim strbatchFilePath As String
        Try
            strbatchFilePath = Application.StartupPath & "\NetUserAccount_del.bat"
            oProcess = New Process
            oProcess.StartInfo.FileName = "net.exe"
            ' Produces: localgroup "<group>" "<user>" /delete
            oProcess.StartInfo.Arguments = "localgroup " & QuoteArgument(delete_account) & " " & QuoteArgument(strUserName) & " /delete"
            oProcess.StartInfo.UseShellExecute = False
            oProcess.StartInfo.RedirectStandardOutput = True
            oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            oProcess.StartInfo.CreateNoWindow = True
            oProcess.Start()
            Console.WriteLine(oProcess.StandardOutput.ReadToEnd)
            oProcess.WaitForExit()
            iExCode = oProcess.ExitCode
            If iExCode > 0 Then
                iMyResult = 1
                If oProcess.HasExited = False Then oProcess.Kill()
                MessageBox.Show("Failed to update the Password for the user:" & strUserName & "...", strUserName & "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                iMyResult = 0
                ' The success is written through Common.ErrorLog before the add step runs. If the
                ' delete fails, the add step is skipped.
                Common.ErrorLog("", Environment.MachineName, Me.Name, "SetUserAccount_type_delete_account", "SetUserAccount_type_add_account Fired for " & strUserName)
                SetUserAccount_type_add_account(strUserName, add_account)
            End If

            If File.Exists(strbatchFilePath) = True Then
                File.Delete(strbatchFilePath)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Adds the user to a local group with "net localgroup &lt;group&gt; &lt;user&gt; /add" and
    ''' shows an error box when net returns a nonzero code.
    ''' </summary>
    Private Sub SetUserAccount_type_add_account(ByVal strUserName As String, ByRef add_account As String)
        Dim oProcess As Process
        Dim iExCode As Integer
        Dim iMyResult As Integer
        Dim strbatchFilePath As String
        Try
            strbatchFilePath = Application.StartupPath & "\NetUserAccount_add.bat"
            oProcess = New Process
            oProcess.StartInfo.FileName = "net.exe"
            oProcess.StartInfo.Arguments = "localgroup " & QuoteArgument(add_account) & " " & QuoteArgument(strUserName) & " /add"
            oProcess.StartInfo.UseShellExecute = False
            oProcess.StartInfo.RedirectStandardOutput = True
            oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            oProcess.StartInfo.CreateNoWindow = True
            oProcess.Start()
            Console.WriteLine(oProcess.StandardOutput.ReadToEnd)
            oProcess.WaitForExit()
            iExCode = oProcess.ExitCode
            If iExCode > 0 Then
                iMyResult = 1
                If oProcess.HasExited = False Then oProcess.Kill()
                MessageBox.Show("Failed to update the Password for the user:" & strUserName & "...", strUserName & "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                iMyResult = 0
            End If

            If File.Exists(strbatchFilePath) = True Then
                File.Delete(strbatchFilePath)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds a net /times specification from the stored usage rows. Within each row, the
    ''' comma-separated start hours and end hours are paired by position. With bToolTip set,
    ''' getFormatTime formats the times for display instead.
    ''' </summary>
    Public Function GetUserComputerUsage(ByVal strUserName As String, Optional ByVal bToolTip As Boolean = False) As String
        Dim strHoursSpecCmp() As String
        Dim strHoursSpecCmpEndTime() As String
        Dim dtComputerUsageSpecMaster As New DataTable("UsrComp_InternetUsageSpecMaster")
        Dim strFinalComputerSaveString As String = ""
        Dim strSqlComputerHours As String = ""
        Dim strHoursSpec As String = ""
        Dim strHoursSpecCmpEndTimeStr As String = ""
        Dim strDayPrefix As String = ""

        ' Rows are selected by Common.gUserName, and the result follows them in the order the
        ' query returns them.
        strSqlComputerHours = "SELECT * FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK = '" & SqlText(Common.gUserName) & "'"
        dtComputerUsageSpecMaster = oCommon.CreateDataTable(strSqlComputerHours, dtComputerUsageSpecMaster.TableName)
        If dtComputerUsageSpecMaster.Rows.Count > 0 Then
            For iCount As Integer = 0 To dtComputerUsageSpecMaster.Rows.Count - 1
                strHoursSpec = Trim(dtComputerUsageSpecMaster.Rows(iCount).Item("Computer_FromTime"))
                strHoursSpecCmp = strHoursSpec.Split(",")
                strHoursSpecCmpEndTimeStr = Trim(dtComputerUsageSpecMaster.Rows(iCount).Item("Computer_EndTime"))
                strHoursSpecCmpEndTime = strHoursSpecCmpEndTimeStr.Split(",")
                ' A row whose start list and end list are each a single "0" produces no range for
                ' that day. The end list must have at least as many entries as the start list,
                ' otherwise indexing throws.
                If strHoursSpecCmp.Length = 1 And strHoursSpecCmpEndTime.Length = 1 And (strHoursSpecCmp(0) = "0" And strHoursSpecCmpEndTime(0) = "0") Then
                Else
                    For iCnt As Integer = 0 To strHoursSpecCmp.Length - 1
                        strDayPrefix = GetDayPrefix(dtComputerUsageSpecMaster.Rows(iCount).Item("DayName"))
                        If strFinalComputerSaveString <> "" Then
                            ' Ranges are separated by ";" and each range is prefixed with its day
                            ' code, as in "M,8AM-12PM;M,2PM-6PM".
                            strFinalComputerSaveString = strFinalComputerSaveString & ";" & strDayPrefix & ","
                        Else
                            strFinalComputerSaveString = strFinalComputerSaveString & strDayPrefix & ","
                        End If
                        If bToolTip Then
                            ' In tooltip mode, empty hour entries are passed to getFormatTime as
                            ' 0.
                            strFinalComputerSaveString = strFinalComputerSaveString & _
                                        getFormatTime(IIf((strHoursSpecCmp(iCnt) Is DBNull.Value) Or (strHoursSpecCmp(iCnt).Length = 0), 0, strHoursSpecCmp(iCnt)), IIf((strHoursSpecCmp(iCnt) Is DBNull.Value) Or (strHoursSpecCmp(iCnt).Length = 0), 0, strHoursSpecCmp(iCnt)), False) & _
                                        "-" & getFormatTime(IIf((strHoursSpecCmpEndTime(iCnt) Is DBNull.Value) Or (strHoursSpecCmpEndTime(iCnt).Length = 0), 0, strHoursSpecCmpEndTime(iCnt)), IIf((strHoursSpecCmpEndTime(iCnt) Is DBNull.Value) Or (strHoursSpecCmpEndTime(iCnt).Length = 0), 0, strHoursSpecCmpEndTime(iCnt)), False)
                        Else
                            ' Example: Monday with starts "8,14" and ends "12,18" gives
                            ' M,8AM-12PM;M,2PM-6PM. Non-numeric text goes through Val as 0, which
                            ' GetTime renders as 12AM.
                            strFinalComputerSaveString = strFinalComputerSaveString & GetTime(Val(strHoursSpecCmp(iCnt))) & _
                                  "-" & GetTime(Val(strHoursSpecCmpEndTime(iCnt)))
                        End If

                    Next
                End If

            Next

        End If
        ' An empty result is returned as a single space rather than "", which the logon-hours
        ' caller converts to "none".
        If strFinalComputerSaveString = "" Then
            Return " "
        Else
            Return strFinalComputerSaveString
        End If
    End Function

    ''' <summary>
    ''' Maps a full English day name to the day code used in the /times string. Any other name
    ''' yields an empty prefix, and the return type is Object because none is declared.
    ''' </summary>
    Private Function GetDayPrefix(ByVal strDayName As String)
        Dim strDayPrefix As Object = ""
        Select Case strDayName
            Case "Monday"
                strDayPrefix = "M"
            Case "Tuesday"
                strDayPrefix = "T"
            Case "Wednesday"
                strDayPrefix = "W"
            Case "Thursday"
                strDayPrefix = "Th"
            Case "Friday"
                strDayPrefix = "F"
            Case "Saturday"
                strDayPrefix = "SA"
            Case "Sunday"
                strDayPrefix = "SU"
        End Select
        Return strDayPrefix
    End Function

    ''' <summary>
    ''' Converts an hour column number to a 12-hour label: 13 gives 1PM and 12 gives 12PM. The
    ''' values 0, 24 and anything outside 1 to 23 keep the 12AM default.
    ''' </summary>
    Private Function GetTime(ByVal intColumnNo As Integer) As String
        Dim strTime As String = "12AM"
        Select Case intColumnNo
            ' Numbers from 12 to 23 become PM hours; 12 itself stays 12 rather than 0.
            Case 12 To 23
                strTime = IIf(intColumnNo > 12, intColumnNo - 12, intColumnNo).ToString & "PM"
            Case 1 To 11
                strTime = intColumnNo.ToString & "AM"
            Case 24
                strTime = "12AM"
            Case 1
                strTime = "1AM"
        End Select
        Return strTime
    End Function

    ''' <summary>
    ''' Stores the leading number from the hours combo text in a shared global, then rebuilds the
    ''' computer grid in whichever mode is selected and refreshes the tooltip.
    ''' </summary>
    Private Sub ChangeComputerHours()
        Dim strhr As String = cmbComputerHours.Text
        Dim strtempshr() As String

        ' Only the text before the first space is kept, so "6 Hours" stores "6". Empty text still
        ' yields one empty element, so index 0 is always present.
        strtempshr = strhr.Split(" ")
        Common.gProfileComputerHours = strtempshr(0).ToString
        If rbtnComputerPerDay.Checked = True Then
            PopulateFlexGrid(c1flexClassicRestrictionComputer, "Day")
        Else
            PopulateFlexGrid(c1flexClassicRestrictionComputer, "Week")
        End If

        SetComputerToolTip()

    End Sub

    ''' <summary>
    ''' Internet-usage counterpart of ChangeComputerHours: it writes the global internet hours and
    ''' then rebuilds the internet grid and tooltip.
    ''' </summary>
    Private Sub ChangeInternetHours()
        Dim strhr As String = cmbInternetHours.Text
        Dim strtempshr() As String
        strtempshr = strhr.Split(" ")

        Common.gProfileInternetHours = strtempshr(0).ToString
        If rbtnInternetPerDay.Checked = True Then
            PopulateFlexGrid(c1flexClassicRestrictionInternetUsage, "Day")
        Else
            PopulateFlexGrid(c1flexClassicRestrictionInternetUsage, "Week")
        End If
        SetInternetToolTip()
    End Sub

    ''' <summary>
    ''' Builds the category tree from MstWebFilterCategory, up to four levels deep. Each node's key
    ''' is its CategoryID, which SaveWebFilterCategory later reads back through Name. The tree is
    ''' expected to be empty on entry.
    ''' </summary>
    Private Sub PopulateTreeViewWebFilter()
        Dim ds As DataSet = New DataSet
        Dim tr1, tr2, tr3 As Integer
        Dim lev1 As DataRow
        Dim dr As DataRow()
        Dim dr1 As DataRow()
        Dim dr2 As DataRow()
        tr1 = 0
        tr2 = 0
        tr3 = 0

        ' Repainting is suspended until EndUpdate so the many Add calls do not redraw the control
        ' each time.
        Me.TreeView2.BeginUpdate()

        ds = oCommon.CreateDataSet("select * from MstWebFilterCategory ")
        Dim strFilter As String
        If ds.Tables(0).Rows.Count > 0 Then

            'tree view main

            For Each lev1 In ds.Tables(0).Rows
                ' Roots are the rows whose ParentID is null or "0".
                If IsDBNull(lev1.Item("ParentID")) = True Or lev1.Item("ParentID").ToString = "0" Then
                    TreeView2.Nodes.Add(lev1.Item("CategoryID").ToString, lev1.Item("CategoryDescription").ToString, 3, 3)

                    ' Finds the direct children by filtering the same table on ParentID, so no
                    ' further database query is needed.
                    dr = ds.Tables(0).Select("ParentID=" & lev1.Item("CategoryID"))
                    strFilter = "ParentID=" & lev1.Item("CategoryID")
                    If dr.GetUpperBound(0) >= 0 Then
                        ' tr1, tr2 and tr3 track the position of the node just added at each
                        ' level. Nodes.Add appends, so the counter matches the new node only when
                        ' the collection started empty.
                        tr2 = 0
                        Dim l1 As Integer
                        For l1 = 0 To dr.GetUpperBound(0)
                            ' tr1 indexes the root that was just added, so children attach to the
                            ' right parent.
                            TreeView2.Nodes(tr1).Nodes.Add(dr(l1).Item("CategoryID").ToString, dr(l1).Item("CategoryDescription").ToString)
                            dr1 = ds.Tables(0).Select("ParentID=" & dr(l1).Item("CategoryID"))
                            strFilter = "ParentID=" & dr(l1).Item("CategoryID")
                            If dr1.GetUpperBound(0) >= 0 Then
                                tr3 = 0
                                Dim l2 As Integer
                                For l2 = 0 To dr1.GetUpperBound(0)
                                    TreeView2.Nodes(tr1).Nodes(tr2).Nodes.Add(dr1(l2).Item("CategoryID").ToString, dr1(l2).Item("CategoryDescription").ToString)
                                    dr2 = ds.Tables(0).Select("ParentID=" & dr1(l2).Item("CategoryID"))
                                    strFilter = "ParentID=" & dr1(l2).Item("CategoryID")
                                    If dr2.GetUpperBound(0) >= 0 Then
                                        Dim l3 As Integer
                                        For l3 = 0 To dr2.GetUpperBound(0)
                                            TreeView2.Nodes(tr1).Nodes(tr2).Nodes(tr3).Nodes.Add(dr2(l3).Item("CategoryID").ToString, dr2(l3).Item("CategoryDescription").ToString)
                                        Next
                                    End If
                                    tr3 = tr3 + 1
                                Next
                            End If
                            tr2 = tr2 + 1
                        Next

                    End If
                    ' Increments only for rows that actually became roots, so tr1 stays in step
                    ' with TreeView2.Nodes.
                    tr1 = tr1 + 1

                End If
            Next
        End If
        TreeView2.EndUpdate()

        TreeView2.ExpandAll()
        ' If the table has no root rows, Nodes(0) does not exist and this call throws.
        TreeView2.Nodes(0).EnsureVisible()

        ' Renders the expanded tree into the bitmap taken from the "full" resource.
        TreeView2.DrawToBitmap(My.Resources.full, TreeView2.DisplayRectangle)

        'Tree View Implementation
        If Common.gBlockWebSearch = "Y" Then
            ' Each check box is set only when its shared flag is exactly "Y"; any other value
            ' clears it.
            chkBlockWebSearch.Checked = True
        Else
            chkBlockWebSearch.Checked = False
        End If

        If Common.gEnableSafeSearch = "Y" Then
            chkEnableSafeSearch.Checked = True
        Else
            chkEnableSafeSearch.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Copies a node's check state to all of its descendants. Setting Checked from code raises
    ''' AfterCheck again for each child, so deeper levels are set more than once but end in the same
    ''' state.
    ''' </summary>
    Private Sub TreeView2_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterCheck
        Dim nod As TreeNode
        nod = e.Node
        Dim is_checked As Boolean = nod.Checked
        For i As Integer = 0 To e.Node.Nodes.Count - 1
            ' Each child subtree is set through the recursive SetSubtreeChecked helper.
            SetSubtreeChecked(nod.Nodes(i), is_checked)
        Next i
    End Sub
    ''' <summary>
    ''' Keeps a parent's check box in line with its children when a child node is clicked; root
    ''' nodes are left alone.
    ''' </summary>
    Private Sub TreeView2_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView2.NodeMouseClick
        ' A click on the node that is already selected changes nothing.
        If e.Node.IsSelected Then Exit Sub
        If Not e.Node.Parent Is Nothing Then
            Dim ExistsSelected As Boolean = False
            ' Checks whether any sibling of the clicked node, including the node itself, is
            ' currently checked.
            For Each nd As TreeNode In GetNode(e.Node.Parent.Nodes)
                If nd.Checked Then
                    ExistsSelected = True
                End If
            Next
            ' When no sibling is checked, the parent is cleared, and AfterCheck then clears all of
            ' its children.
            If Not ExistsSelected Then
                e.Node.Parent.Checked = False
            Else
                If Not e.Node.Parent.Checked Then
                    ' Checking the parent makes AfterCheck check every child, so the loop below
                    ' clears them all and then re-checks only the clicked node.
                    e.Node.Parent.Checked = True
                    For Each ndChild As TreeNode In GetNode(e.Node.Parent.Nodes)
                        ndChild.Checked = False
                    Next
                    e.Node.Checked = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the given node and its whole subtree, depth first, to the same check state.
    ''' </summary>
    Private Sub SetSubtreeChecked(ByVal parent_node As TreeNode, ByVal is_checked As Boolean)
        parent_node.Checked = is_checked
        For i As Integer = 0 To parent_node.Nodes.Count - 1
            SetSubtreeChecked(parent_node.Nodes(i), is_checked)
        Next i
    End Sub
    ''' <summary>
    ''' Returns every checked node in the collection and in all of its descendants, in depth-first
    ''' preorder.
    ''' </summary>
    Private Function GetCheck(ByVal node As TreeNodeCollection) As List(Of TreeNode)
        Dim selectedNode As New List(Of TreeNode)
        For Each nd As TreeNode In node
            If nd.Checked Then
                selectedNode.Add(nd)
            End If
            ' Children are searched even when their parent is unchecked.
            selectedNode.AddRange(GetCheck(nd.Nodes))
        Next
        Return selectedNode
    End Function
    ''' <summary>
    ''' Replaces the current user's saved categories with the checked tree nodes, then applies the
    ''' IM blocking.
    ''' </summary>
    Private Sub SaveWebFilterCategory()
        Try
            Dim command As String
            Dim newcommand As String
            ' Deletes all existing rows first, so the inserts below rebuild the user's selection
            ' from scratch. If a later insert fails, the rows inserted before it remain.
            command = "Delete from TrnWebFilterCategory where UserID_FK='" & SqlText(Common.gUserName) & "'"
            oCommon.ExecuteDML(command)
            ' Both roots and child nodes produce a row, one per checked node.
            For Each nd As TreeNode In GetCheck(TreeView2.Nodes)
                If Not nd.Parent Is Nothing Then
                    If nd.Checked = True Then
                        ' The CategoryID comes from the node key through Val, so "12" is inserted
                        ' as 12.
                        newcommand = "Insert into TrnWebFilterCategory(UserID_FK,CategoryID_FK)" & _
                                                "values('" & SqlText(Common.gUserName) & "'," & Val(nd.Name) & ")"
                        oCommon.ExecuteDML(newcommand)
                    End If
                Else
                    newcommand = "Insert into TrnWebFilterCategory(UserID_FK,CategoryID_FK)" & _
                                               "values('" & SqlText(Common.gUserName) & "'," & Val(nd.Name) & ")"
                    oCommon.ExecuteDML(newcommand)
                End If
            Next

            ' Runs after the new rows exist, because BlockIMs reads TrnWebFilterCategory.
            BlockIMs()
        Catch ex As Exception
            oCommon.MessageShow_Error(ex.ToString)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the user's saved categories for the listed keyword categories and, if any match,
    ''' calls Disable_Program for that user's explorer policy key and profile hive. Errors are
    ''' logged rather than shown.
    ''' </summary>
    Private Sub BlockIMs()
        Try
            Dim strQuery As String = ""
            Dim dsIMs As DataSet
            ' Joins the category master, the user's saved selections and the keyword table on the
            ' category ID.
            strQuery = strQuery & "SELECT C.Keywords as CategoryDescription,C.Restricted_Category From MstWebFilterCategory as A,TrnWebFilterCategory B,MstKeywordsURLs C Where A.CategoryID= B.CategoryID_FK "
            ' Limits the match to categories under parent 2 with the three listed description IDs.
            strQuery = strQuery & " and A.CategoryID= C.CategoryDescriptionID_FK AND B.UserID_FK='" & SqlText(Common.gUserName) & "' AND A.ParentID=2 AND C.CategoryDescriptionID_FK IN (15,13,17)"
            dsIMs = New DataSet
            dsIMs = oCommon.CreateDataSet(strQuery)
            If dsIMs.Tables(0).Rows.Count > 0 Then
                Dim UserSID As String = Common.gUserName.ToString
                Dim strTmpRegName As String = UserSID.ToString & "\software\Microsoft\Windows\CurrentVersion\Policies\explorer"
                ' The registry path and the NTUSER.DAT path are both built from Common.gUserName;
                ' the DisallowRun value name is passed along with them.
                Disable_Program("", "", strTmpRegName, True, "DisallowRun", Environment.ExpandEnvironmentVariables("%SystemDrive%") & "\Documents and Settings\" & UserSID.ToString & "\NTUSER.DAT", UserSID.ToString)
            End If
        Catch ex As Exception
            ' Failures are written to the error log with this form's name and the method name.
            Common.ErrorLog("", Environment.MachineName, Me.Name, "BlockIMs", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

End Class
