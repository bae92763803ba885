' Lets an administrator set, change or remove a lock-out period for the account in gUserName, then
' rebuilds a VBScript that enforces every stored lock-out at logon. Load prepares the in-memory
' table and shows any stored lock-out on the calendar and day list. Submit turns the calendar and
' list choices into one row, writes it to UsrLockOut or deletes it, and regenerates the script
' from every row in that table. The calendar's TodayDate, not its selection, is the start date
' that gets saved.
Imports System.Text
Imports PelteTro.Common
Public Class frmLockOutUser
#Region "Variables & Objects"
    Private objCommon As New Common
    ''' <summary>
    ''' Holds the single row built by SetUserLockOut; pbxOK_Click reads only Rows(0), and the form
    ''' closes after each Submit, so only one row is built per form.
    ''' </summary>
    Private dt As New DataTable("UsrLockOut")
    Dim DateFirstSelect As DateTime, DateEndSelect As DateTime
#End Region
    Public Sub New()
        InitializeComponent()
        MakeRoundedForm(Me)
    End Sub
#Region "Procedures & Functions"
    'Help
    Private Sub PrepareHelpToolTip()
        Dim strHelpMsg As String = ""
        strHelpMsg = "Please the read all the Label Texts given on the screen."

        With EntryTheme1
            .ToolTipText = strHelpMsg
            .ToolTipTitle = "Lock Out User Guide"
        End With
    End Sub

    ''' <summary>
    ''' Must run only once per form, because adding a column name that already exists throws; Load
    ''' calls it before anything writes to dt.
    ''' </summary>
    Private Sub PrepareLockOutTable()
        dt.Columns.Add("UsrAccountID_FK")
        dt.Columns.Add("LockFromDate")
        dt.Columns.Add("LockEndDate")
        dt.Columns.Add("LockDays")
        dt.Columns.Add("LockOutStatus")

    End Sub

    ''' <summary>
    ''' Shows the stored lock-out for gUserName, if any, by moving TodayDate to its start, choosing
    ''' the matching day entry and bolding the locked days.
    ''' </summary>
    Private Sub GetUserLockOut()
        Dim strSelect As String
        Dim ds As New DataSet
        Try
            strSelect = "SELECT * FROM UsrLockOut WHERE UsrAccountID_FK = '" & gUserName.Replace("'", "''") & "'"
            ds = objCommon.CreateDataSet(strSelect)

            ' With no stored row, these defaults mean the current calendar selection is what gets
            ' bolded.
            DateFirstSelect = MonthCalendar1.SelectionRange.Start.Date
            DateEndSelect = MonthCalendar1.SelectionRange.End.Date
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    MonthCalendar1.TodayDate = ds.Tables(0).Rows(0).Item("LockFromDate")
                    DateFirstSelect = ds.Tables(0).Rows(0).Item("LockFromDate")
                    DateEndSelect = ds.Tables(0).Rows(0).Item("LockEndDate")
                    ' LockDays under 12 is used directly as the list index, so 5 selects entry 5;
                    ' larger values such as 1095 select the last entry.
                    If Val(ds.Tables(0).Rows(0).Item("LockDays")) < 12 Then
                        cmbLockoutUserDays.SelectedIndex = Val(ds.Tables(0).Rows(0).Item("LockDays"))
                    Else
                        cmbLockoutUserDays.SelectedIndex = cmbLockoutUserDays.Items.Count - 1
                    End If

                End If
            End If

            ' Bolding starts at the selection start, not the stored start; if that start is after
            ' DateEndSelect the loop adds nothing and no day is bolded.
            Dim startdt As DateTime = MonthCalendar1.SelectionRange.Start.Date

            Dim daysToBold As List(Of DateTime) = New List(Of DateTime)()
            While (startdt.Date <= DateEndSelect)
                daysToBold.Add(startdt)
                startdt = startdt.AddDays(1)
            End While

            MonthCalendar1.BoldedDates = daysToBold.ToArray()


        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Converts the chosen list entry into a day count and an end date, both counted from
    ''' TodayDate, and appends the row to dt.
    ''' </summary>
    Private Sub SetUserLockOut()
        Dim dr As DataRow
        Try
            dr = dt.NewRow
            dr.Item("UsrAccountID_FK") = gUserName
            dr.Item("LockFromDate") = MonthCalendar1.TodayDate.ToString("dd-MMM-yyyy")
            If cmbLockoutUserDays.GetItemText(cmbLockoutUserDays.SelectedItem) = "Forever" Then
                ' "Forever" is saved as 1095 days, and its end date is the start plus 1095 days.
                dr.Item("LockDays") = "1095"
                dr.Item("LockEndDate") = MonthCalendar1.TodayDate.AddDays(1095).ToString("dd-MMM-yyyy")
            ElseIf cmbLockoutUserDays.GetItemText(cmbLockoutUserDays.SelectedItem) = "Never" Then
                ' "Never" saves 0, which makes pbxOK_Click delete the user's stored row.
                dr.Item("LockDays") = "0"
                dr.Item("LockEndDate") = "0"
            Else
                ' The count is read from the entry's first two characters, so "7 Days" gives "7";
                ' the end date subtracts one, making the range inclusive: start day D with 7 days
                ' ends on D+6.
                dr.Item("LockDays") = cmbLockoutUserDays.GetItemText(cmbLockoutUserDays.SelectedItem).Substring(0, 2).Trim
                dr.Item("LockEndDate") = MonthCalendar1.TodayDate.AddDays(Val(dr.Item("LockDays")) - 1).ToString("dd-MMM-yyyy")
            End If
            dr.Item("LockOutStatus") = ""
            dt.Rows.Add(dr)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds LockoutUser.vbs in the startup folder from every row in UsrLockOut, so all users'
    ''' lock-outs are kept each time one user's entry changes.
    ''' </summary>
    Public Sub WriteToLockoutVBScript()
        Dim strSelect As String
        Dim dtUsrLockOut As DataTable
        Dim strLockoutUsrVBFile As String
        Dim sb As StringBuilder
        Dim fileVBScript As IO.TextWriter
        Dim RowCount As Integer

        Try
            strSelect = "Select * from UsrLockOut"
            strLockoutUsrVBFile = Application.StartupPath & "\LockoutUser.vbs"
            sb = New StringBuilder("")
            dtUsrLockOut = New DataTable("UsrLockOut")
            dtUsrLockOut = objCommon.CreateDataTable(strSelect, dtUsrLockOut.TableName)

            ' -- Check whether the vb file exists
            If IO.File.Exists(strLockoutUsrVBFile) = True Then
                ' The old file is deleted first, so the StreamWriter below opened in append mode
                ' starts from an empty file.
                IO.File.Delete(strLockoutUsrVBFile)
            End If

            ' WScript.Network supplies the logged-on user name the script tests; WScript.Shell
            ' runs programs and writes the registry.
            sb.AppendLine("Set WshNetwork = WScript.CreateObject(""WScript.Network"")")
            sb.AppendLine("Dim WshShell")
            sb.AppendLine("Set WshShell = CreateObject(""WScript.Shell"")")

            ' -- Read from DataTable - UsrLockOut

            If dtUsrLockOut.Rows.Count > 0 Then
                For RowCount = 0 To dtUsrLockOut.Rows.Count - 1
                    sb.AppendLine(If(RowCount = 0, "If", "ElseIf") & " WshNetwork.UserName = """ & dtUsrLockOut.Rows(RowCount).Item("UsrAccountID_FK") & """ Then")
                    ' The dates are written as dd-MMM-yyyy literals, and the script compares them
                    ' with the current date, both ends included.
                    sb.AppendLine("If Date >= CDate(""" & CDate(dtUsrLockOut.Rows(RowCount).Item("LockFromDate")).ToString("dd-MMM-yyyy") & """) And Date <= CDate(""" & CDate(dtUsrLockOut.Rows(RowCount).Item("LockEndDate")).ToString("dd-MMM-yyyy") & """) Then")
                    sb.AppendLine("MsgBox ""Sorry! You have been locked out by the Administrator."", 1, ""Family Guard""")
                    ' Inside the locked range the user sees a message and is then logged off with
                    ' force.
                    sb.AppendLine("WshShell.Run ""shutdown.exe -L -F"", 1, True")
                    sb.AppendLine("Else")
                    ' Outside the range the Explorer shell is written for the current user and
                    ' userinit is started, so the session goes on normally.
                    sb.AppendLine("WshShell.RegWrite ""HKCU\Software\Microsoft\Windows NT\CurrentVersion\Winlogon\Shell"", ""explorer.exe"", ""REG_SZ""")
                    sb.AppendLine("WshShell.Run ""userinit.exe""")
                    sb.AppendLine("End If")
                    ' The rows form one If/ElseIf chain, so only the logged-on user's block runs.
                    ' After the last row an Else sets the Explorer shell and runs userinit for
                    ' anyone without a row.
                    If RowCount = dtUsrLockOut.Rows.Count - 1 Then
                        sb.AppendLine("Else")
                        sb.AppendLine("WshShell.RegWrite ""HKCU\Software\Microsoft\Windows NT\CurrentVersion\Winlogon\Shell"", ""explorer.exe"", ""REG_SZ""")
                        sb.AppendLine("WshShell.Run ""userinit.exe""")
                        sb.AppendLine("End If")
                    End If
                Next
            Else
                ' With no stored rows, every user gets the normal shell and userinit.
                sb.AppendLine("WshShell.RegWrite ""HKCU\Software\Microsoft\Windows NT\CurrentVersion\Winlogon\Shell"", ""explorer.exe"", ""REG_SZ""")
                sb.AppendLine("WshShell.Run ""userinit.exe""")
            End If

            fileVBScript = New IO.StreamWriter(strLockoutUsrVBFile, True)
            fileVBScript.Write(sb.ToString)
            fileVBScript.Close()
            fileVBScript.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try

    End Sub

#End Region
#Region "Control Events"
    'Button Effects
    Private Sub pbxOK_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxOK.Paint
        ' Draws the button caption in white at a fixed offset over the button image.
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Submit", fnt, br, 40, 8)
        End Using
    End Sub
    Private Sub pbxCancel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxCancel.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Cancel", fnt, br, 40, 8)
        End Using
    End Sub
    Private Sub pbxOK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.MouseEnter
        ' The hover images swap on MouseEnter and go back on MouseLeave.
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
    Private Sub pbxCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxCancel.Click
        Me.Close()
    End Sub
    Private Sub pbxOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxOK.Click
        Try
            ' isLockedSaved is set before validation and cleared again only when the start date is
            ' rejected.
            isLockedSaved = True
            SetUserLockOut()
            Dim d As Date = Nothing
            ' The start date is parsed back in the same dd-MMM-yyyy format that SetUserLockOut
            ' wrote.
            d = DateTime.ParseExact(dt.Rows(0).Item("LockFromDate") & "", "dd-MMM-yyyy", Nothing)
            If d < DateTime.Today Then
                objCommon.MessageShow_Error("Select Date range from current day!")
                isLockedSaved = False
                Me.Focus()
            Else
                ' LockDays is text, so this comparison converts it to a number; only "Never"
                ' produces 0.
                If (dt.Rows(0).Item("LockDays") & "") = 0 Then
                    ' Removing the row and then rebuilding the script drops this user from the
                    ' generated If/ElseIf chain.
                    objCommon.ExecuteDML("DELETE FROM UsrLockOut WHERE UsrAccountID_FK = '" & gUserName.Replace("'", "''") & "'")
                    WriteToLockoutVBScript()
                    objCommon.MessageShow_Success("Locking successfully removed for " & gUserName & "!")
                ElseIf objCommon.InsertUpdate(dt, " WHERE UsrAccountID_FK = '" & gUserName.Replace("'", "''") & "'") Then
                    WriteToLockoutVBScript()
                    objCommon.MessageShow_Success(gUserName & " has been Locked out successfully!")

                End If

            End If
        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            ' The dialog closes after every outcome, including the rejected date.
            Me.Close()
            GC.Collect()
        End Try

    End Sub
#End Region
#Region "Form events"

    Private Sub frmLockOutUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrepareHelpToolTip()
        ' The title is built from a placeholder that is then replaced with the account name.
        Me.Text = "User Lock Out For UserName"
        Me.Text = Me.Text.Replace("UserName", gUserName)

        'Close coding
        With EntryTheme1
            .reg_close = True 'Just change .reg_close = True to .reg_close = False to disable close functionality
            ' Places the help icon half a close-button width right of the close button's left edge
            ' and 5 pixels below the minimize button's height.
            .pbxShowHelp.Location = New System.Drawing.Point(.pbxClose.Location.X + .pbxClose.Width / 2, .pbxMinimize.Height + 5)
        End With

        ' Replace changes every "User" in the label text, not only the first.
        lblComputerResMsg.Text = lblComputerResMsg.Text.Replace("User", gUserName)
        lblLockout.Text = lblLockout.Text.Replace("User", gUserName)
        ' Index 0 is the default; GetUserLockOut replaces it when a stored row exists.
        cmbLockoutUserDays.SelectedIndex = 0
        ' The table must exist before Submit can add a row, and GetUserLockOut may then change the
        ' defaults set above.
        PrepareLockOutTable()
        GetUserLockOut()

    End Sub

    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' Copies the end of the new selection into TodayDate, which SetUserLockOut uses as the
        ' start date; for a one-day selection start and end are the same.
        MonthCalendar1.TodayDate = e.End
    End Sub
#End Region

End Class
