' Drives the partial edit-user form's owner-drawn buttons, its restriction tabs and grids, its
' temporary-password rows and its cleanup on close. Picture boxes act as buttons: Paint draws a
' caption over the image, and the hover events swap in the "_h" image and back. Grid and button
' clicks hand the computer or internet grid to SetCellBackColor, AdjustRestrictionButtons and
' AdjustFlexGridCellsOnClick. The suspension and lockout buttons open a modal dialog, read the
' shared flags isSuspendSaved and isLockedSaved when it returns, and clear them afterwards.
' Temporary passwords load into dtTempPWD under display aliases, change in memory, and go back to
' the database after their column names are restored.
#Region "imports"
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Text
Imports System.ComponentModel
Imports System.Windows.Forms
#End Region


Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

#Region "Paint Events Module"
    ''' <summary>
    ''' Draws the caption in bold white over the picture box image at offset (40, 8). Using disposes
    ''' the font and brush after every paint, so repeated repaints do not keep creating GDI objects.
    ''' </summary>
    Private Sub pbxOK_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxOK.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Submit", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxCancel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxCancel.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Cancel", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub BtnAddPassword_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub BtnAddPassword_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' This caption starts at x 36, not the 40 used by Submit and Cancel, which leaves room for the
    ''' longer text.
    ''' </summary>
    Private Sub BtnAddPassword_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Add Password", fnt, br, 36, 8)
        End Using
    End Sub

    Private Sub BtnRemoveSelected_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub BtnRemoveSelected_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub BtnRemoveSelected_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Remove Select", fnt, br, 36, 8)
        End Using
    End Sub

    ''' <summary>
    ''' Assigning a new Image repaints the box, so the Paint handler redraws the caption over the
    ''' hover image. MouseLeave puts the normal resource back.
    ''' </summary>
    Private Sub pbxOK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseEnter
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


#End Region

#Region "Form Closing Event"


    ''' <summary>
    ''' FormClosing handles every way the form closes, whether Submit, Cancel or the window's close
    ''' box, so it must cope with any state the form was left in.
    ''' </summary>
    Private Sub frmEditUser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim ReturnLength As Integer
        Dim Result As Integer
        If bRegistryHive Then
            Try
                ReturnLength = 0
                ' AdjustTokenPrivileges returns zero on failure. The previous-state buffer is
                ' Nothing, so the state it replaces is not captured. TP2 is applied only after TP1
                ' succeeds.
                Result = AdjustTokenPrivileges(MyToken, False, TP1, TP1.Size, Nothing, ReturnLength)

                If (Result = 0) Then
                    ' The parameterless Win32Exception takes the last Win32 error code, so the
                    ' logged message describes the failed API call. The exception is caught below,
                    ' so a failure is logged and never stops the close.
                    Throw New Win32Exception()
                End If
                Result = AdjustTokenPrivileges(MyToken, False, TP2, TP2.Size, Nothing, ReturnLength)

                If (Result = 0) Then
                    Throw New Win32Exception()
                End If
            Catch ex As Exception
                ErrorLog("", Environment.MachineName, "frmEditUser", "frmEditUser_FormClosing", "Registry Hive = true : " & ex.Message)
            End Try
            ' CloseHandle is outside the Try, so MyToken is released even when an adjustment
            ' threw.
            CloseHandle(MyToken)
        End If
        ' Only a close through Cancel does any work here. Other closes go straight on to disposal.
        If bCancelClick = False Then

        Else
            Try
                ' unload_reg runs for gUserName and is followed by a log entry marking a cancelled
                ' edit. A failure is logged instead, so the form still closes.
                unload_reg(gUserName, True)
                ErrorLog("", Environment.MachineName, "frmEditUser", "frmEditUser_FormClosing", "Form Opened & Then clicked on Cancel")
            Catch ex As Exception
                ErrorLog("", Environment.MachineName, "frmEditUser", "frmEditUser_FormClosing", ex.Message)
            End Try
        End If
        'Dispose Dataset
        ds?.Dispose()
        ' dtRestrictionLevel is disposed without the null-conditional used for ds, dtTempPWD and
        ' frm, so it must already be assigned whenever the form closes.
        dtRestrictionLevel.Dispose()
        dtTempPWD?.Dispose()
        frm?.Dispose()
        GC.Collect()
    End Sub

#End Region

#Region "Suspend Restictions -- Only for Priviledged Users -- btnSuspendRestrictions_Click"
    '--------------------------------------------------------------------------------------------------------------------------
    'Title      : btnSuspendRestrictions_Click
    'Function   : To suspend restrictions for normal user.
    'Created    : On 12 Aug, 2011
    'Modified   : On 08 Jan, 2012
    '--------------------------------------------------------------------------------------------------------------------------
    Private Sub btnSuspendRestrictions_Click(sender As Object, e As EventArgs) Handles btnSuspendRestrictions.Click
        ' The dialog is created before the branch, so it is also constructed on the removal path,
        ' where it is never shown.
        Dim frmSuspendRestrictions As New frmSuspendRestrictions
        Try
            ' isSuspendSaved already True on entry means a suspension is saved. The click then
            ' removes that suspension and closes the form, without opening the dialog.
            If isSuspendSaved = True Then
                Cursor = Cursors.WaitCursor
                ' Replace doubles each apostrophe, so a user name such as O'Neil stays inside the
                ' quoted SQL literal.
                common.ExecuteDML("DELETE FROM UsrSuspendedRestriction WHERE UsrAccountID_FK = '" & Replace(gUserName, "'", "''") & "'")
                ' This runs after the delete, so DoSuspension finds no suspension rows and applies
                ' the normal restrictions.
                DoSuspension()
                Cursor = Cursors.Default
                common.MessageShow_Success("All Suspended Restrictions for " & gUserName & " has been removed  successfully!")
                Close()
            Else
                ' The dialog is modal, so the flag read next reflects whatever the dialog did
                ' before it returned.
                frmSuspendRestrictions.ShowDialog()
                If isSuspendSaved = True Then
                    DoSuspension()
                    isSuspendSaved = False
                    Close()
                End If
            End If
        Catch ex As Exception
            isSuspendSaved = False
            common.MessageShow_Success(ex.Message)
        Finally
            GC.Collect()
            ' Finally clears the flag on every exit, success or error, so one click's outcome
            ' never carries into the next click.
            isSuspendSaved = False
        End Try
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------
    'Title      : DoSuspension
    'Function   : To factor in suspended and currently enabled restrictions
    'Created    : On 12 Aug, 2011
    'Modified   : On 30 Jan, 2014
    '--------------------------------------------------------------------------------------------------------------------------
    Private Sub DoSuspension()
        ' DoSuspension rereads the user's suspension rows and lets IsSuspendUser choose between
        ' the suspended and normal login setters. The program-access and Windows-policy steps run
        ' in both branches and differ only by the Boolean passed to them.
        Try
            Dim ds1 As DataSet
            ds1 = common.CreateDataSet("Select * from UsrSuspendedRestriction where UsrAccountID_FK='" & Replace(gUserName, "'", "''") & "'")
            If IsSuspendUser(ds1) = True Then
                'User has restriction suspended
                SetSuspendedUserLoginRestrictions(gUserName)
                SaveSuspendedProgramAccess(gUserName, True)
                SetSuspendWindowsPolicyForRespectiveUsers(gUserName, True)
            Else
                SetUserLoginRestrictions(gUserName)
                SaveSuspendedProgramAccess(gUserName, False)
                SetSuspendWindowsPolicyForRespectiveUsers(gUserName, False)
            End If
            ds1.Clear()
            ds1.Dispose()
        Catch ex As Exception
            ' Errors are logged and not shown, so the callers go on to close the form even when
            ' applying the restrictions failed.
            ErrorLog("", Environment.MachineName, Me.Name, "DoSuspension", ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

#End Region

#Region "Account Locking Event"
    '--------------------------------------------------------------------------------------------------------------------------
    'Title      : btnLockoutUser_Click
    'Function   : Locks the selected user account, or removes a saved lock and rewrites the lockout script.
    'Created    : On 3 Feb, 2012
    'Modified   : On 28 Jan, 2014
    '--------------------------------------------------------------------------------------------------------------------------
    Private Sub btnLockoutUser_Click(sender As Object, e As EventArgs) Handles btnLockoutUser.Click
        ' Follows the same flag protocol as btnSuspendRestrictions_Click, but with isLockedSaved
        ' and the UsrLockOut table.
        Dim frmLockOutUser As New frmLockOutUser
        Try
            If isLockedSaved = True Then
                Cursor = Cursors.WaitCursor
                common.ExecuteDML("DELETE FROM UsrLockOut WHERE UsrAccountID_FK = '" & Replace(gUserName, "'", "''") & "'")
                ' WriteToLockoutVBScript is called on a dialog instance that is never shown, and
                ' only after the row is deleted, so the delete is already committed when it runs.
                Call frmLockOutUser.WriteToLockoutVBScript()
                Cursor = Cursors.Default
                common.MessageShow_Success("Locking successfully removed for " & gUserName)
                Me.Close()
            Else
                frmLockOutUser.ShowDialog()
                If isLockedSaved = True Then
                    ' SetLockoutUser runs only when the dialog left isLockedSaved True, that is,
                    ' when a lock was saved.
                    SetLockoutUser()
                    Close()
                    isLockedSaved = False
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            isLockedSaved = False
            common.MessageShow_Success(ex.Message)
        Finally
            isLockedSaved = False
            GC.Collect()
        End Try
    End Sub
#End Region

#Region "Button Clicks"


    ''' <summary>
    ''' Show is modeless, so this handler returns at once, and the Finally collection runs while the
    ''' new form stays open.
    ''' </summary>
    Private Sub BtnTrustedSites_Click(sender As Object, e As EventArgs) Handles BtnTrustedSites.Click
        Dim frm As New frmTrustedSites
        Try
            frm.Show()
        Catch ex As Exception
            common.MessageShow_Success(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub
    Private Sub BtnRestrictedSites_Click(sender As Object, e As EventArgs) Handles BtnRestrictedSites.Click
        Dim frm As New frmRestrictedSites
        Try
            frm.Show()
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub c1flexClassicRestrictionComputer_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles c1flexClassicRestrictionComputer.CellButtonClick

    End Sub

    ''' <summary>
    ''' Allow and Restrict differ only in the colour passed to SetCellBackColor: LawnGreen or Red.
    ''' </summary>
    Private Sub pbxComputerAllowAll_Click(sender As Object, e As EventArgs) Handles pbxComputerAllowAll.Click
        SetCellBackColor(c1flexClassicRestrictionComputer, Color.LawnGreen)
    End Sub

    Private Sub pbxComputerAllowAll_MouseEnter(sender As Object, e As EventArgs) Handles pbxComputerAllowAll.MouseEnter
        pbxComputerAllowAll.Image = My.Resources.allow_h

    End Sub

    Private Sub pbxComputerAllowAll_MouseLeave(sender As Object, e As EventArgs) Handles pbxComputerAllowAll.MouseLeave
        pbxComputerAllowAll.Image = My.Resources.allow
    End Sub

    Private Sub pbxComputerAllowAll_Paint(sender As Object, e As PaintEventArgs) Handles pbxComputerAllowAll.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Allow", fnt, br, 36, 8)
        End Using
    End Sub

    Private Sub pbxComputerRestrict_Click(sender As Object, e As EventArgs) Handles pbxComputerRestrict.Click
        SetCellBackColor(c1flexClassicRestrictionComputer, Color.Red)
    End Sub

    Private Sub pbxComputerRestrict_MouseEnter(sender As Object, e As EventArgs) Handles pbxComputerRestrict.MouseEnter
        pbxComputerRestrict.Image = My.Resources.restrict_h
    End Sub

    Private Sub pbxComputerRestrict_MouseLeave(sender As Object, e As EventArgs) Handles pbxComputerRestrict.MouseLeave
        pbxComputerRestrict.Image = My.Resources.restrict
    End Sub

    Private Sub pbxComputerRestrict_Paint(sender As Object, e As PaintEventArgs) Handles pbxComputerRestrict.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Restrict", fnt, br, 36, 8)
        End Using
    End Sub

    Private Sub pbxComputerReset_Click(sender As Object, e As EventArgs) Handles pbxComputerReset.Click
        ' Reset calls AdjustRestrictionButtons with all three flags False. A click on the grid
        ' calls it with all True.
        AdjustRestrictionButtons(False, False, False, "Computer")
    End Sub

    Private Sub pbxComputerReset_MouseEnter(sender As Object, e As EventArgs) Handles pbxComputerReset.MouseEnter
        pbxComputerReset.Image = My.Resources.reset_h
    End Sub

    Private Sub pbxComputerReset_MouseLeave(sender As Object, e As EventArgs) Handles pbxComputerReset.MouseLeave
        pbxComputerReset.Image = My.Resources.reset
    End Sub

    Private Sub pbxComputerReset_Paint(sender As Object, e As PaintEventArgs) Handles pbxComputerReset.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Reset", fnt, br, 36, 8)
        End Using
    End Sub

    Private Sub c1flexClassicRestrictionInternetUsage_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles c1flexClassicRestrictionInternetUsage.CellButtonClick

    End Sub

    Private Sub pbxInternetAllowAll_Click(sender As Object, e As EventArgs) Handles pbxInternetAllowAll.Click
        SetCellBackColor(c1flexClassicRestrictionInternetUsage, Color.LawnGreen)
        ' Select(0, 0, False) moves the selection to the first cell without scrolling it into
        ' view. The computer grid's Allow and Restrict handlers do not move the selection.
        c1flexClassicRestrictionInternetUsage.Select(0, 0, False)
    End Sub

    Private Sub pbxInternetAllowAll_MouseEnter(sender As Object, e As EventArgs) Handles pbxInternetAllowAll.MouseEnter
        pbxInternetAllowAll.Image = My.Resources.allow_h
    End Sub

    Private Sub pbxInternetAllowAll_MouseLeave(sender As Object, e As EventArgs) Handles pbxInternetAllowAll.MouseLeave
        pbxInternetAllowAll.Image = My.Resources.allow
    End Sub

    Private Sub pbxInternetAllowAll_Paint(sender As Object, e As PaintEventArgs) Handles pbxInternetAllowAll.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Allow", fnt, br, 36, 8)
        End Using
    End Sub

    Private Sub pbxInternetRestrict_Click(sender As Object, e As EventArgs) Handles pbxInternetRestrict.Click
        SetCellBackColor(c1flexClassicRestrictionInternetUsage, Color.Red)
        c1flexClassicRestrictionInternetUsage.Select(0, 0, False)
    End Sub

    Private Sub pbxInternetRestrict_MouseEnter(sender As Object, e As EventArgs) Handles pbxInternetRestrict.MouseEnter
        pbxInternetRestrict.Image = My.Resources.restrict_h
    End Sub

    Private Sub pbxInternetRestrict_MouseLeave(sender As Object, e As EventArgs) Handles pbxInternetRestrict.MouseLeave
        pbxInternetRestrict.Image = My.Resources.restrict
    End Sub

    Private Sub pbxInternetRestrict_Paint(sender As Object, e As PaintEventArgs) Handles pbxInternetRestrict.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Restrict", fnt, br, 36, 8)
        End Using
    End Sub
    Private Sub pbxInternetReset_Click(sender As Object, e As EventArgs) Handles pbxInternetReset.Click
        AdjustRestrictionButtons(False, False, False, "Internet")
    End Sub

    Private Sub pbxInternetReset_MouseEnter(sender As Object, e As EventArgs) Handles pbxInternetReset.MouseEnter
        pbxInternetReset.Image = My.Resources.reset_h
    End Sub

    Private Sub pbxInternetReset_MouseLeave(sender As Object, e As EventArgs) Handles pbxInternetReset.MouseLeave
        pbxInternetReset.Image = My.Resources.reset
    End Sub

    Private Sub pbxInternetReset_Paint(sender As Object, e As PaintEventArgs) Handles pbxInternetReset.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Reset", fnt, br, 36, 8)
        End Using
    End Sub


#End Region


#Region "Change Events"

    Private Sub SetComputerToolTip()
        'Below code was added For Setting tooltip For Computer Restrictions
        ToolTip1.ToolTipTitle = "Computer Restrictions"
        ' The tooltip text is a summary built from the user's saved computer usage. The computer
        ' tooltip uses PrepareDisplayString flags (True, False) and the internet one uses (True,
        ' True).
        ToolTip1.SetToolTip(Me.tcRestrictionInternet.TabPages(1), PrepareDisplayString(GetUserComputerUsage(gUserName, True), True, False))
        ToolTip1.Active = True

    End Sub
    Private Sub SetInternetToolTip()
        'Below code was added for setting tooltip for Internet Restrictions
        ToolTip1.ToolTipTitle = "Internet Restrictions"
        ToolTip1.SetToolTip(Me.tcRestrictionInternet.TabPages(2), PrepareDisplayString(GetUserInternetUsage(gUserName), True, True))
        ToolTip1.Active = True
    End Sub

    Private Sub c1flexClassicRestrictionInternet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tcRestrictionInternet.SelectedIndexChanged
        ' Tab indices map to titles as follows: 0 general, 1 computer, 2 internet, 3 program, 4
        ' web filtering, 5 advanced, 6 temporary passwords. Reordering the tabs would require
        ' updating this chain.
        If (tcRestrictionInternet.SelectedIndex = 4) Then
            Me.Text = "Manage Web Filtering For User " & gDisplayName
        ElseIf (tcRestrictionInternet.SelectedIndex = 0) Then
            Me.Text = "Manage Restrictions For User " & gDisplayName
        ElseIf (tcRestrictionInternet.SelectedIndex = 1) Then
            Me.Text = "Manage Computer Restrictions For User " & gDisplayName
            SetComputerToolTip()
            rbtnComputerPerDay.Focus()
        ElseIf (tcRestrictionInternet.SelectedIndex = 2) Then
            Me.Text = "Manage Internet Restrictions For User " & gDisplayName
            SetInternetToolTip()
            rbtnInternetPerDay.Focus()
        ElseIf (tcRestrictionInternet.SelectedIndex = 3) Then
            Me.Text = "Manage Program Restrictions For User " & gDisplayName
            ' While bProgramPopulation is False, opening the program tab stops tmrProgramAccess
            ' and starts BackgroundWorker1 to populate the list off the UI thread.
            If bProgramPopulation = False Then
                tmrProgramAccess.Enabled = False
                BackgroundWorker1.RunWorkerAsync()
            End If
        ElseIf (tcRestrictionInternet.SelectedIndex = 5) Then
            Me.Text = "Manage Advanced Options For User " & gDisplayName
        ElseIf (tcRestrictionInternet.SelectedIndex = 6) Then
            Me.Text = "Manage Temporary Passwords For User " & gDisplayName
        End If
        ' Refresh repaints the form at once, so the new title and the painted button captions show
        ' immediately.
        Refresh()

    End Sub

    Private Sub c1flexClassicRestrictionComputer_Click(sender As Object, e As EventArgs) Handles c1flexClassicRestrictionComputer.Click
        Dim _TheFlexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = CType(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        ' Any click in the computer grid enables all three buttons (Allow, Restrict, Reset). Reset
        ' turns them off again.
        AdjustRestrictionButtons(True, True, True, "Computer")
        _TheFlexGrid = Nothing
    End Sub

    Private Sub c1flexClassicRestrictionInternetUsage_Click(sender As Object, e As EventArgs) Handles c1flexClassicRestrictionInternetUsage.Click
        Dim _TheFlexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = CType(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        AdjustRestrictionButtons(True, True, True, "Internet")
        _TheFlexGrid = Nothing
    End Sub

    Private Sub rbtnInternetPerWeek_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnInternetPerWeek.CheckedChanged
        ' CheckedChanged fires on both radio buttons when the choice moves. Only the button that
        ' becomes checked acts, so the grid fills once per switch.
        If rbtnInternetPerWeek.Checked = True Then
            ' The profile's internet hours are cleared before the grid is rebuilt, so a per-day
            ' value (for example 24) is not reused on the per-week scale, where the full period is
            ' 168.
            gProfileInternetHours = 0
            PopulateFlexGrid(c1flexClassicRestrictionInternetUsage, "Week")
            PopulateHoursList("Week", cmbInternetHours)
            SetInternetToolTip()
        End If
    End Sub

    Private Sub rbtnInternetPerDay_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnInternetPerDay.CheckedChanged
        If rbtnInternetPerDay.Checked = True Then
            gProfileInternetHours = 0
            PopulateFlexGrid(c1flexClassicRestrictionInternetUsage, "Day")
            PopulateHoursList("Day", cmbInternetHours)
            SetInternetToolTip()
        End If
    End Sub


    ''' <summary>
    ''' EnterCell fires whenever the current cell changes, by mouse or keyboard, so the cell
    ''' adjustment also follows arrow-key movement.
    ''' </summary>
    Private Sub c1flexClassicRestrictionComputer_EnterCell(sender As Object, e As EventArgs) Handles c1flexClassicRestrictionComputer.EnterCell
        AdjustFlexGridCellsOnClick(c1flexClassicRestrictionComputer, "Computer")
    End Sub

    Private Sub c1flexClassicRestrictionInternetUsage_EnterCell(sender As Object, e As EventArgs) Handles c1flexClassicRestrictionInternetUsage.EnterCell
        AdjustFlexGridCellsOnClick(c1flexClassicRestrictionInternetUsage, "Internet")
    End Sub

    Private Sub btnRemoveSelected_Click(sender As Object, e As EventArgs)
        Try
            ' strUsrExtensionID is set by dgvPassword_CellClick and cleared after the removal. A
            ' second click therefore does nothing until another row is chosen.
            If strUsrExtensionID <> "" Then
                ' The filter compares the ID without quotes, so it is treated as numeric, for
                ' example "UsrExtensionID=5". If nothing matches, dr(0) throws, and the catch
                ' shows the message.
                Dim dr() As DataRow = dtTempPWD.Select("UsrExtensionID=" & strUsrExtensionID)
                dtTempPWD.Rows.Remove(dr(0))
                strUsrExtensionID = ""
            End If
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub GetTempPWDSettings()
        Try
            ' The aliases Password, Type and Duration are display names only. SetTempPWDSettings
            ' maps the columns back by position, so this column order must stay the same.
            Dim strGetTempPasswords As String = "Select UsrExtensionID,UsrAccountID_FK, UsrExtensionPwd as [Password],PwdSetFor as [Type],LogInTimeExtension as Duration,ExtendedTime from UsrTempPwd where UsrAccountID_FK='" & Replace(gUserName, "'", "''") & "'"
            ds = common.CreateDataSet(strGetTempPasswords)
            ' The loaded table is renamed to dtTempPWD's name before it is copied. The copy is
            ' separate from ds, so later edits to dtTempPWD do not touch ds.
            ds.Tables(0).TableName = dtTempPWD.TableName
            dtTempPWD = ds.Tables(dtTempPWD.TableName).Copy()
            ' Compute returns DBNull when there are no rows, so an empty table gives autoID 1. IDs
            ' 3 and 7 give 7 + 1 = 8.
            autoID = IIf(IsDBNull(dtTempPWD.Compute("Max(UsrExtensionID)", "")), 0, dtTempPWD.Compute("Max(UsrExtensionID)", ""))
            autoID = autoID + 1
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' The function result defaults to False. An empty table, or any exception, returns False
    ''' without writing.
    ''' </summary>
    Private Function SetTempPWDSettings() As Boolean
        Try

            With dtTempPWD
                If .Rows.Count > 0 Then
                    ' The renames rely on the column positions from GetTempPWDSettings' SELECT.
                    ' After column 0 is removed, dtTempPWD no longer holds UsrExtensionID, so it
                    ' must be reloaded before removing or selecting rows again.
                    .Columns(1).ColumnName = "UsrAccountID_FK"
                    .Columns(2).ColumnName = "UsrExtensionPwd"
                    .Columns(3).ColumnName = "PwdSetFor"
                    .Columns(4).ColumnName = "LogInTimeExtension"
                    .Columns(5).ColumnName = "ExtendedTime"
                    .Columns.RemoveAt(0)
                    .AcceptChanges()
                    ' The WHERE clause limits the write to the current user's rows, with the
                    ' name's apostrophes doubled.
                    SetTempPWDSettings = common.InsertUpdate(dtTempPWD, (" WHERE UsrAccountID_FK = '" & Replace(gUserName, "'", "''") & "'"))
                End If
            End With
        Catch ex As Exception
            common.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Function

    Private Sub dgvPassword_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex > -1 Then
                With dtTempPWD
                    ' The grid row index is used directly as the dtTempPWD row index, so the grid
                    ' must show the rows in table order. Column 0 is UsrExtensionID.
                    strUsrExtensionID = .Rows(e.RowIndex)(0).ToString
                End With
            End If

        Catch ex As Exception
            common.MessageShow_Success(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    'Populate Time and other restriction values of fields on edit when restriction level for user changes
    Private Sub dgvRestrictionLevel_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRestrictionLevel.CellClick
        If e.RowIndex > -1 Then
            ' When the cached table is empty, the grid's DataSource is taken as the
            ' restriction-level table, so later reads use the bound rows.
            If dtRestrictionLevel.Rows.Count = 0 Then
                dtRestrictionLevel = dgvRestrictionLevel.DataSource
            End If
            With dtRestrictionLevel
                ' Column 0 holds the profile ID, which is stored both in the form's field and in
                ' the shared gProfileID.
                ProfileID = .Rows(e.RowIndex)(0).ToString
                gProfileID = .Rows(e.RowIndex)(0).ToString
                gProfileComputerHours = .Rows(e.RowIndex)("ComputerHour").ToString
                gProfileInternetHours = .Rows(e.RowIndex)("InternetHour").ToString
                ' The combo text is matched as "1 Hour" for exactly one hour and as "N Hours"
                ' otherwise. ComputerHour 3, for example, selects "3 Hours".
                cmbComputerHours.SelectedIndex = getComboSelectedIndex(cmbComputerHours, IIf(Val(gProfileComputerHours) = 1, gProfileComputerHours & " Hour", gProfileComputerHours & " Hours"))
                cmbInternetHours.SelectedIndex = getComboSelectedIndex(cmbInternetHours, IIf(Val(gProfileInternetHours) = 1, gProfileInternetHours & " Hour", gProfileInternetHours & " Hours"))
                ' Both grids are rebuilt for the per-day or per-week choice currently active
                ' before the profile's cells are selected in them.
                If rbtnComputerPerDay.Checked = True Then
                    PopulateFlexGrid(c1flexClassicRestrictionComputer, "Day")
                Else
                    PopulateFlexGrid(c1flexClassicRestrictionComputer, "Week")
                End If

                If rbtnInternetPerDay.Checked = True Then
                    PopulateFlexGrid(c1flexClassicRestrictionInternetUsage, "Day")
                Else
                    PopulateFlexGrid(c1flexClassicRestrictionInternetUsage, "Week")
                End If
                AdjustEditUserContent()
                SetCellSelectionProfileBased(c1flexClassicRestrictionComputer)
                SetCellSelectionProfileBased(c1flexClassicRestrictionInternetUsage)
                If rbtnInternetPerDay.Checked = True Then
                    ' For profile ID 6, internet hours are forced to the whole period: 24 per day,
                    ' or 168 (24 × 7) per week.
                    If Val(.Rows(e.RowIndex).Item(0).ToString) = 6 Then
                        cmbInternetHours.SelectedIndex = getComboSelectedIndex(cmbInternetHours, "24 Hours")
                        gProfileInternetHours = 24
                        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted,
                        ' so ChangeInternetHours is called explicitly to apply the forced value.
                        ChangeInternetHours()
                    End If
                Else
                    If Val(.Rows(e.RowIndex).Item(0).ToString) = 6 Then
                        cmbInternetHours.SelectedIndex = getComboSelectedIndex(cmbInternetHours, "168 Hours")
                        gProfileInternetHours = 168
                        ChangeInternetHours()
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user changes the selection, so code that sets
    ''' SelectedIndex does not trigger this recalculation.
    ''' </summary>
    Private Sub cmbComputerHours_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbComputerHours.SelectionChangeCommitted
        Call ChangeComputerHours()
    End Sub

    Private Sub cmbInternetHours_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbInternetHours.SelectionChangeCommitted
        Call ChangeInternetHours()
    End Sub
#End Region

    Private Sub EntryTheme1_Load(sender As Object, e As EventArgs) Handles EntryTheme1.Load
    End Sub


#Region "DORMELIA Live Update"

    Private Sub btnLiveUpdate_Click(sender As Object, e As EventArgs)
        'Message Box to confirm call
        Dim FeedMessage As New Text.StringBuilder
        ' The user must confirm first, because accepting ends this application.
        FeedMessage.Append("Child Safe Solutions Live Update requires closure of DORMELIA as it is currently in use. Do you want to proceed?")
        Dim Result As DialogResult = MessageBox.Show(FeedMessage.ToString, "Child Safe Solutions Live Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If Result = DialogResult.Yes Then
            'close of DORMELIA on Live Update
            Process.Start(Application.StartupPath & "\EvleVel.exe")
            Application.Exit()
        End If
    End Sub

#End Region

    'As per Feature #5245
    Private Sub Populate_bypasslist(ByRef strUserName As String)
        Try
            Dim strSql As String
            ' Fills dsBypass with the bypass keywords that do not appear among this user's site
            ' entries where IsTrusted is No and DisableRestriction is not Yes.
            strSql = "Select bypass_Keywords from UsrBypass_list where bypass_Keywords Not In (SELECT SiteName from UsrSiteRestrictionList where UsrAccountID_FK='" & Replace(strUserName, "'", "''") & "' and IsTrusted=No and DisableRestriction<>Yes)"
            dsBypass = common.CreateDataSet(strSql)
        Catch ex As Exception
            ' Failures are logged only, so dsBypass keeps whatever value it held before the call.
            ErrorLog("", Environment.MachineName, Me.Name, "Populate_bypasslist", ex.Message())
        Finally
            GC.Collect()
        End Try
    End Sub
End Class
