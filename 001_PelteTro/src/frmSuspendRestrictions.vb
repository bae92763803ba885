' Shows and edits a suspension period for the account named in Common.gUserName, kept in the
' UsrSuspendedRestriction table. On load the form reads that user's row, preselects its day count
' and bolds its date range on the month calendar. The calendar's TodayDate serves as the chosen
' start date: picking a date moves it there, and Submit builds one row from it and the combo
' choice in the in-memory table dt. Submit then deletes the user's rows when the day count is zero
' or passes dt to InsertUpdate, and closes the form on every path.
Imports System.Windows.Forms

Public Class frmSuspendRestrictions
    ''' <summary>
    ''' Inclusive range bolded on the calendar; comes from the stored row when one exists, otherwise
    ''' from the calendar's current selection.
    ''' </summary>
    Dim DateFirstSelect, DateEndSelect As Date
    Dim objCommon As New Common
    ''' <summary>
    ''' Columns are added by name only, so each is a String column; the names match the database
    ''' table so dt can be passed to InsertUpdate.
    ''' </summary>
    Dim dt As New DataTable("UsrSuspendedRestriction")
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Common.MakeRoundedForm(Me)

    End Sub

    Private Sub PrepareHelpToolTip()
        Dim strToolTip As String = ""
        strToolTip = "Please the read all the Label Texts given on the screen."
        With EntryTheme1
            .ToolTipText = strToolTip
            .ToolTipTitle = "Suspend Restriction Guide"
        End With
    End Sub

    Private Sub PrepareSuspendedRestrictionTable()
        dt.Columns.Add("UsrAccountID_FK")
        dt.Columns.Add("RestrictionFromDate")
        dt.Columns.Add("RestrictionEndDate")
        dt.Columns.Add("RestrictionDays")
        dt.Columns.Add("SuspendedRestrictionStatus")

    End Sub
    Private Sub GetUserSuspendedRestriction()
        Dim dsTimeLimit As New DataSet
        Try
            ' Apostrophes in the user name are doubled so the name stays inside the SQL string
            ' literal; the same escaping is repeated in pbxOK_Click.
            Dim cmdSuspendList As String = "SELECT * FROM UsrSuspendedRestriction WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'"
            dsTimeLimit = objCommon.CreateDataSet(cmdSuspendList)
            DateFirstSelect = MonthCalendar1.SelectionRange.Start.Date
            DateEndSelect = MonthCalendar1.SelectionRange.End.Date

            If dsTimeLimit.Tables.Count > 0 Then
                If dsTimeLimit.Tables(0).Rows.Count > 0 Then
                    ' Moving TodayDate to the stored start makes a Submit without a new click keep
                    ' the same start date.
                    MonthCalendar1.TodayDate = dsTimeLimit.Tables(0).Rows(0)("RestrictionFromDate")
                    DateFirstSelect = dsTimeLimit.Tables(0).Rows(0)("RestrictionFromDate")
                    DateEndSelect = dsTimeLimit.Tables(0).Rows(0)("RestrictionEndDate")

                    ' The stored day count is used directly as the combo index, e.g. 3 selects
                    ' index 3. Counts of 12 or more, such as the 1095 written for Forever, select
                    ' the last item.
                    If Val(dsTimeLimit.Tables(0).Rows(0)("RestrictionDays")) < 12 Then
                        cmbRestrictedDays.SelectedIndex = Val(dsTimeLimit.Tables(0).Rows(0)("RestrictionDays"))
                    Else
                        cmbRestrictedDays.SelectedIndex = cmbRestrictedDays.Items.Count - 1
                    End If
                End If
            Else

            End If
            ' Adds every day from start to end inclusive. For example, the 10th to the 14th gives
            ' five bolded dates. If the end is before the start, the list is empty.
            Dim dtDay As Date = DateFirstSelect
            Dim list As New List(Of DateTime)
            Do While dtDay.Date <= DateEndSelect
                list.Add(dtDay)
                dtDay = dtDay.AddDays(1)
            Loop
            MonthCalendar1.BoldedDates = list.ToArray()

        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try

    End Sub
    Private Sub SetUserSuspendedRestriction()
        Try
            Dim dr As DataRow = dt.NewRow()
            dr.Item("UsrAccountID_FK") = Common.gUserName
            dr.Item("RestrictionFromDate") = MonthCalendar1.TodayDate.ToString("dd-MMM-yyyy")
            ' The end date is derived from the combo text. Forever stores 1095 days and end =
            ' start + 1095. Never stores 0 in both fields.
            If cmbRestrictedDays.GetItemText(cmbRestrictedDays.SelectedItem) = "Forever" Then
                dr.Item("RestrictionDays") = "1095"
                dr.Item("RestrictionEndDate") = MonthCalendar1.TodayDate.AddDays(Val(dr.Item("RestrictionDays"))).ToString("dd-MMM-yyyy")
            ElseIf cmbRestrictedDays.GetItemText(cmbRestrictedDays.SelectedItem) = "Never" Then
                dr.Item("RestrictionDays") = "0"
                dr.Item("RestrictionEndDate") = "0"
            Else
                ' Only the first two characters are taken and trimmed as the count. For example,
                ' "5 Days" gives "5" and "10 Days" gives "10". The end date is start + count - 1
                ' because the start day itself counts, so 5 days from the 10th ends on the 14th.
                dr.Item("RestrictionDays") = cmbRestrictedDays.GetItemText(cmbRestrictedDays.SelectedItem).Substring(0, 2).Trim
                dr.Item("RestrictionEndDate") = MonthCalendar1.TodayDate.AddDays(Val(dr.Item("RestrictionDays")) - 1).ToString("dd-MMM-yyyy")
            End If

            dr.Item("SuspendedRestrictionStatus") = ""
            dt.Rows.Add(dr)


        Catch ex As Exception
            ' Errors propagate to pbxOK_Click, which reports them.
            Throw ex
        End Try
    End Sub
    Private Sub pbxOK_Paint(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) _
    Handles pbxOK.Paint
        ' The buttons are picture boxes, so their captions are drawn over the image at a fixed
        ' offset.
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Submit", fnt, br, 40, 8)
        End Using
    End Sub
    Private Sub pbxCancel_Paint(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.PaintEventArgs) _
Handles pbxCancel.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Cancel", fnt, br, 40, 8)
        End Using
    End Sub
    Private Sub pbxOK_MouseEnter(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles pbxOK.MouseEnter
        ' Swaps to the hover image and restores the normal image on MouseLeave.
        Me.pbxOK.Image = My.Resources.options_h
    End Sub
    Private Sub pbxOK_MouseLeave(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles pbxOK.MouseLeave
        Me.pbxOK.Image = My.Resources.options
    End Sub
    Private Sub pbxCancel_MouseEnter(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles pbxCancel.MouseEnter
        Me.pbxCancel.Image = My.Resources.cancel_h
    End Sub
    Private Sub pbxCancel_MouseLeave(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles pbxCancel.MouseLeave
        Me.pbxCancel.Image = My.Resources.cancel
    End Sub
    Private Sub frmSuspendRestrictions_Load(sender As Object, e As EventArgs) Handles Me.Load
        PrepareHelpToolTip()
        Me.Text = "User Suspend Control For UserName"
        Me.Text = Me.Text.Replace("UserName", Common.gUserName)
        With Me.EntryTheme1
            .reg_close = True
            ' Puts the help icon at the horizontal middle of the close button, just below the
            ' minimize button.
            .pbxShowHelp.Location = New Point(.pbxClose.Location.X + .pbxClose.Width / 2, .pbxMinimize.Height + 5)
        End With
        ' Replace affects every occurrence of "User" in the label text.
        Me.lblComputerResMsg.Text = Me.lblComputerResMsg.Text.Replace("User", Common.gUserName)
        Me.lblSuspend.Text = Me.lblSuspend.Text.Replace("User", Common.gUserName)
        ' Default choice, overwritten by GetUserSuspendedRestriction when a stored row exists; the
        ' table must be prepared before any Submit adds to it.
        cmbRestrictedDays.SelectedIndex = 0
        PrepareSuspendedRestrictionTable()
        GetUserSuspendedRestriction()
    End Sub


    Private Sub pbxCancel_Click(sender As Object, e As EventArgs) Handles pbxCancel.Click
        Close()
    End Sub

    Private Sub pbxOK_Click(sender As Object, e As EventArgs) Handles pbxOK.Click
        Try
            ' Set first and cleared only when the chosen start lies before today.
            Common.isSuspendSaved = True
            SetUserSuspendedRestriction()
            Dim test As DateTime = New DateTime()
            ' The form closes after every Submit, so row 0 is the row just added. The provider is
            ' Nothing, so the MMM month name is parsed with the current culture, matching how it
            ' was formatted.
            test = DateTime.ParseExact(dt.Rows(0)("RestrictionFromDate") & "", "dd-MMM-yyyy", Nothing)
            If test < Date.Today Then
                objCommon.MessageShow_Error("Select Date range from current day!")
                Common.isSuspendSaved = False
                Me.Focus()

            Else
                ' A zero count (Never) removes the user's restriction rows instead of saving a new
                ' row.
                If Val(dt.Rows(0)("RestrictionDays") & "") = 0 Then
                    objCommon.ExecuteDML("DELETE FROM UsrSuspendedRestriction WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'")
                    objCommon.MessageShow_Success("All Suspended Restrictions for " & Common.gUserName & " has been removed successfully!")
                Else
                    If objCommon.InsertUpdate(dt, " WHERE UsrAccountID_FK = '" & Replace(Common.gUserName, "'", "''") & "'") = True Then
                        objCommon.MessageShow_Success("All Restrictions for " & Common.gUserName & " has been Suspended successfully!")

                    End If

                End If

            End If
        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            ' Runs on success, on error and after the past-date message alike.
            Close()
            GC.Collect()

        End Try
    End Sub

    Private Sub MonthCalendar1_DateChanged(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' Stores the end of the user's selection as the start date that
        ' SetUserSuspendedRestriction will save.
        MonthCalendar1.TodayDate = e.End
    End Sub

    Private Sub cmbRestrictedDays_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRestrictedDays.SelectedIndexChanged

    End Sub
End Class
