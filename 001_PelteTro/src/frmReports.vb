' Lists scheduled reports in a grid, lets the user add or remove a schedule or open an ad-hoc
' report dialog, and builds an HTML usage report for the selected schedule. Clicking a grid row
' stores its index in i and copies the row's account, type and dates into four string fields. The
' remove action and the context-menu view action (btnOK_Click) work from that stored state, so
' they have nothing to act on until a row has been clicked. btnOK_Click calls GenerateHTML, which
' runs a summary query and a detail query, each limited by PeriodSQL, and renders both as tables.
' It then writes the page to a file under the roaming application data folder and opens it through
' the shell.
Imports System.Text
Imports System.IO
Imports System.Net

Public Class frmReports

    Private objCommon As New Common()
    ''' <summary>
    ''' Holds the rows behind the grid and is replaced on every reload; its TableName is passed back
    ''' to CreateDataTable so the name stays the same. The remove action reads the schedule ID from
    ''' this table at grid index i.
    ''' </summary>
    Private dt As New DataTable("UsrReportSchedule")
    ''' <summary>
    ''' This is an instance field that starts as True, so the block in New runs once for each form
    ''' instance.
    ''' </summary>
    Private bPaint As Boolean = True
    ''' <summary>
    ''' Shared by all instances of the form; when True, each activation of the form reloads the
    ''' grid.
    ''' </summary>
    Public Shared bPopulate As Boolean
    ''' <summary>
    ''' The index of the last clicked grid row, or -1 when no row is recorded; it is reset to -1
    ''' after a deletion.
    ''' </summary>
    Private i As Integer = -1
    ''' <summary>
    ''' These four fields are filled by GetGridRowItem from the clicked row and stay empty until a
    ''' row is clicked. btnOK_Click passes them to GenerateHTML.
    ''' </summary>
    Private strSelectedReportUser As String = ""
    Private strSelectedReportType As String = ""
    Private strSelectedReportFromDate As String = ""
    Private strSelectedReportToDate As String = ""

    Public Sub New()
        If bPaint Then

            InitializeComponent()

            'draw round form & control
            Common.MakeRoundedForm(Me)
            ' This must follow InitializeComponent, because Panel1 and the form's controls exist
            ' only after it runs.
            Common.MakeRoundedControls(Panel1, True)

            'handling datagridview paint events
            AddHandler dgvScheduledReports.RowPostPaint, AddressOf Common.dgv_RowPostPaint
            ' The shared paint handlers from Common draw the grid's rows and cells.
            AddHandler dgvScheduledReports.CellPainting, AddressOf Common.dgv_CellPainting

            bPaint = False
        End If
    End Sub

    ''' <summary>
    ''' Builds the multi-line help text that is shown as the theme control's tooltip, with one
    ''' numbered line per action joined by vbCrLf.
    ''' </summary>
    Private Sub PrepareHelpToolTip()

        Dim strToolTip As String = ""

        strToolTip = "1. Add Scheduled Report - Add any report on schedule."
        strToolTip = strToolTip & vbCrLf & "2. Remove Scheduled Report - Delete a report from the list."
        strToolTip = strToolTip & vbCrLf & "3. Create Ad-hoc Report - Create a HTML report by selecting the User of your choice."
        strToolTip = strToolTip & vbCrLf & "4. Generate Scheduled Report - Generate a report from the list by just right-clicking on the selected row and click 'View Scheduled Report'."

        Me.Theme1.ToolTipText = strToolTip
        Me.Theme1.ToolTipTitle = "Reports Guide"

    End Sub

    ''' <summary>
    ''' Theme setup runs first, then the tooltip text, then the first load of the grid.
    ''' </summary>
    Private Sub frmReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objCommon.InitialiseUserControlForms(Me.Theme1)
        PrepareHelpToolTip()
        PopulateScheduledReports()
    End Sub

    ''' <summary>
    ''' Reloads the grid from a join of the schedule table with its report-type and frequency lookup
    ''' tables. The query returns the hidden ID column and five display columns whose aliases
    ''' GetGridRowItem later reads by name. Dates are formatted as two-digit day, short month name
    ''' and four-digit year.
    ''' </summary>
    Private Sub PopulateScheduledReports()

        Dim strSQL As String = ""
        strSQL = "SELECT UsrReportScheduleID,UsrReportSchedule.UsrAccountID_FK AS Account, MstReportType.ReportName as Type, MstReportFrequencyType.ReportFrequencyType as Frequency, format(UsrReportSchedule.FromDate,'dd MMM yyyy') as [Start Date], format(UsrReportSchedule.EndDate,'dd MMM yyyy') as [End Date] "
        strSQL = strSQL & "FROM MstReportType INNER JOIN (MstReportFrequencyType INNER JOIN UsrReportSchedule ON MstReportFrequencyType.ReportFrequencyID = UsrReportSchedule.ReportFrequencyID_FK) ON MstReportType.ReportTypeID = UsrReportSchedule.ReportTypeID_FK"

        Try
            ' The table is replaced here, so an index already held in i refers to the previous
            ' table's rows.
            dt = objCommon.CreateDataTable(strSQL, dt.TableName)

            With Me.dgvScheduledReports
                ' This is set before binding so the grid shows no ID column, while the value stays
                ' in dt for the DELETE statement.
                dt.Columns(0).ColumnMapping = MappingType.Hidden
                .DataSource = dt
                Dim intCt As Integer

                If dt.Rows.Count > 0 Then

                    ' Clears the first row's default selection so that no row looks chosen before
                    ' the user clicks one.
                    .Rows(0).Selected = False
                    ' Turning off sorting keeps grid row order the same as dt row order, which the
                    ' remove action depends on when it indexes dt with the grid index i.
                    For intCt = 0 To (.Columns.Count - 1)
                        .Columns(intCt).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                    ' The context menu with view and remove is enabled only while there are rows
                    ' to act on.
                    cmsGrid.Enabled = True

                Else
                    ' With no rows, both context-menu actions are disabled.
                    cmsGrid.Enabled = False
                End If


                .Refresh()

            End With

        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        End Try

    End Sub

    Private Sub pbxAddReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxAddReport.Click

        Try
            Dim frmAddRpt As New frmAddReport
            frmAddRpt.ShowDialog()
            frmAddRpt.Dispose()
            ' Shown inside the main window, this form gets no Activated when the dialog closes.
            frmReports_Activated(sender, e)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try

    End Sub

    Private Sub pbxAddReport_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxAddReport.MouseEnter

        Me.pbxAddReport.Image = My.Resources.add_report_h

    End Sub

    Private Sub pbxAddReport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxAddReport.MouseLeave

        Me.pbxAddReport.Image = My.Resources.add_report

    End Sub

    ''' <summary>
    ''' Draws the button caption over the button image at offset (40, 8) on each repaint; the Using
    ''' block disposes the font and brush after drawing.
    ''' </summary>
    Private Sub pbxAddReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxAddReport.Paint

        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Add Scheduled Report", fnt, br, 40, 8)
        End Using

    End Sub

    Private Sub pbxRemoveReport_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxRemoveReport.MouseEnter

        Me.pbxRemoveReport.Image = My.Resources.removereport_h

    End Sub

    Private Sub pbxRemoveReport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxRemoveReport.MouseLeave

        Me.pbxRemoveReport.Image = My.Resources.removereport

    End Sub

    Private Sub pbxRemoveReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxRemoveReport.Paint

        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Remove Scheduled Report", fnt, br, 40, 8)
        End Using

    End Sub

    ''' <summary>
    ''' Opens the ad-hoc report dialog modally; unlike the add action, it does not reload the grid
    ''' afterwards.
    ''' </summary>
    Private Sub btnCreateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateReport.Click

        Try
            Dim frmCrtRpt As New frmCreateReport
            frmCrtRpt.ShowDialog()
            frmCrtRpt.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GC.Collect()
        End Try


    End Sub

    ''' <summary>
    ''' Does nothing unless rows exist and a row index has been recorded. The confirmation defaults
    ''' to No (Button2), so pressing Enter does not delete.
    ''' </summary>
    Private Sub pbxRemoveReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxRemoveReport.Click

        Try
            If dt.Rows.Count > 0 And i > -1 Then
                If MessageBox.Show("Are you sure to remove the selected Scheduled Report?", "Remove Report", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' Val turns the stored ID into a number, so it goes into the statement as a
                    ' numeric literal without quotes.
                    Dim strSQL As String = "DELETE FROM UsrReportSchedule WHERE UsrReportScheduleID = " & Val(dt.Rows(i)("UsrReportScheduleID"))
                    objCommon.ExecuteDML(strSQL)

                    ' The grid is reloaded after the delete so the removed schedule disappears; i
                    ' is then reset because the rebuilt table's row order no longer matches the
                    ' old index.
                    PopulateScheduledReports()

                    i = -1
                End If
            End If
        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid only while the shared bPopulate flag is True; the add action also calls
    ''' this handler directly.
    ''' </summary>
    Private Sub frmReports_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If bPopulate Then PopulateScheduledReports()

    End Sub

    Private Sub dgvScheduledReports_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvScheduledReports.CellClick
        ' A click on the column header row gives RowIndex -1 and is ignored; any other click
        ' records the current row's index.
        If e.RowIndex = -1 Then
        Else
            i = Me.dgvScheduledReports.CurrentRow.Index
            GetGridRowItem(i)

        End If
    End Sub

    Private Sub tsmiViewReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiViewReport.Click

    End Sub

    Private Sub cmsGrid_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsGrid.ItemClicked

        ' Checks which menu item is highlighted rather than reading e.ClickedItem, and closes the
        ' menu before running the action so it is not left open while the report or the
        ' confirmation box runs.
        If tsmiViewReport.Selected Then
            Me.cmsGrid.Hide()
            btnOK_Click(sender, e)

        ElseIf tsmiRemoveScheduledReport.Selected Then
            Me.cmsGrid.Hide()
            pbxRemoveReport_Click(sender, e)
        End If

        ' Repaints the grid after either action so the custom paint handlers redraw the selection.
        Me.dgvScheduledReports.Refresh()

    End Sub

    ''' <summary>
    ''' No Handles clause wires this method; it is reached only through the context menu's view
    ''' item. It works from the type, user and dates stored by GetGridRowItem.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strReportPath As String = ""
        Dim strHTMLPath As String = ""
        Dim fstream As FileStream = Nothing
        Dim strmwriter As StreamWriter = Nothing
        Try
        ' The report type is matched by substring, so any type name that contains "Computer",
        ' "Website" or "Program" selects that file name.
        If strSelectedReportType.Contains("Computer") Then
            strHTMLPath = "\PCSCUsage.html"
        ElseIf strSelectedReportType.Contains("Website") Then
            strHTMLPath = "\PCSIUsage.html"
        ElseIf strSelectedReportType.Contains("Program") Then
            strHTMLPath = "\PCSPUsage.html"
        End If
        ' The leading backslash in the file name joins it to the folder path, giving a path such
        ' as the application data folder plus PCSCUsage.html.
        strReportPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + strHTMLPath

        If Not File.Exists(strReportPath) Then
            File.Delete(strReportPath)
        End If

        ' File.Create truncates any existing file, so viewing a report overwrites the previous
        ' report of the same kind.
        fstream = File.Create(strReportPath)
        strmwriter = New StreamWriter(fstream)
            Dim strHtmlReport As String
            strHtmlReport = GenerateHTML(strSelectedReportType, strSelectedReportUser, strSelectedReportFromDate, strSelectedReportToDate)

            ' An empty string from GenerateHTML means the summary query found no rows. Exit Sub
            ' still runs the Finally block, which disposes the writer and the stream.
            If strHtmlReport = "" Then
                objCommon.MessageShow_Error("Sorry! No record(s) found for the mentioned criteria.")
                Exit Sub
            End If

            strmwriter.Write(strHtmlReport)
            ' Closing the writer flushes the text to disk before the shell opens the file with the
            ' program associated with .html.
            strmwriter.Close()
            Diagnostics.Process.Start(strReportPath)

        Catch exp As Exception
            objCommon.MessageShow_Error(exp.Message)
        Finally
            If strmwriter IsNot Nothing Then strmwriter.Dispose()
            If fstream IsNot Nothing Then fstream.Dispose()
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses one of three query pairs by report type, then builds the page. It returns "" when
    ''' the summary query finds no rows; otherwise it returns a header table, a summary table and a
    ''' detail table, each framed by blue cells. The summary query filters by account through HAVING
    ''' after grouping, and the detail query filters by account in WHERE. Both queries use the same
    ''' PeriodSQL limits.
    ''' </summary>
    Private Function GenerateHTML(ByVal strReportType As String, ByVal strReportUserName As String, ByVal strReportFromDate As String, ByVal strReportToDate As String)
        'Generate Html Report of Parent Child Control
        Dim dt1 As DataTable = Nothing
        Dim strHtml As StringBuilder
        strHtml = New StringBuilder()

        Dim strSQL As String = ""
        Dim strSQL_body As String = ""
        ' Apostrophes are doubled so the name can sit inside a quoted SQL literal; for example,
        ' O'Neil becomes O''Neil.
        Dim strUserSQL As String = Replace(strReportUserName, "'", "''")

        Try
            If strReportType.Contains("Computer") Then
                dt1 = New DataTable("UsrLogInMaster")
                ' Where 1=1 lets the PeriodSQL conditions, each of which starts with " And ", be
                ' appended whether or not there are any. Subtracting the two dates gives a
                ' fraction of a day, and the sum per day is formatted as hours, minutes and
                ' seconds.
                strSQL = "Select format(LogInDate,'dd/mm/yyyy') as UsedDate, format(sum(LogOutDate-LogInDate),'hh:mm:ss') as UsedTime From UsrLogInMaster Where 1=1" & PeriodSQL("LogInDate", strReportFromDate, strReportToDate) & " "
                strSQL = strSQL & "group by UsrAccountID_FK,format(LogInDate,'dd/mm/yyyy') having(UsrAccountID_FK) = '" & strUserSQL & "'"
                strSQL_body = "Select FORMAT(LogInDate,'dd/mm/yyyy') as LogInDate,FORMAT(LogInDate,'HH:mm:ss') as FromTime,FORMAT(LogOutDate,'HH:mm:ss') as ToTime From UsrLogInMaster Where UsrAccountID_FK = '" & strUserSQL & "'" & PeriodSQL("LogInDate", strReportFromDate, strReportToDate)

            ElseIf strReportType.Contains("Website") Then
                dt1 = New DataTable("UsrInternetTransactionDetail")
                strSQL = "Select SiteName, count(SiteName) as NoOfVisits From UsrInternetTransactionDetail Where 1=1" & PeriodSQL("UsedDateTime", strReportFromDate, strReportToDate) & " "
                strSQL = strSQL & "group by UsrAccountID_FK,SiteName having(UsrAccountID_FK) = '" & strUserSQL & "'"
                ' Distinct merges visits to the same site that have the same date and time text
                ' into one row.
                strSQL_body = "Select distinct SiteName,FORMAT(UsedDateTime,'dd/mm/yyyy') as VisitedDate,FORMAT(UsedDateTime,'HH:mm:ss') as VisitedTime From UsrInternetTransactionDetail Where UsrAccountID_FK = '" & strUserSQL & "'" & PeriodSQL("UsedDateTime", strReportFromDate, strReportToDate)

            ElseIf strReportType.Contains("Program") Then
                dt1 = New DataTable("UsrProgramTransactionDetail")
                ' The hour part is Int(sum × 24) written with two digits, and minutes and seconds
                ' come from the time portion of the sum. A total of 1.5 days therefore prints as
                ' 36 followed by :00:00, giving 36:00:00.
                strSQL = "Select ProgramName, Format(Int(sum(EndDateTime-StartDateTime)*24),'00') & Format(sum(EndDateTime-StartDateTime),':nn:ss') as TotalTime From UsrProgramTransactionDetail Where 1=1" & PeriodSQL("StartDateTime", strReportFromDate, strReportToDate) & " "
                strSQL = strSQL & "group by UsrAccountID_FK,ProgramName having(UsrAccountID_FK) = '" & strUserSQL & "'"
                strSQL_body = "Select FORMAT(UsageDate,'dd/mm/yyyy') as UsedDate, FORMAT(StartDateTime,'HH:mm:ss') as FromTime, FORMAT(EndDateTime,'HH:mm:ss') as ToTime, ProgramName From UsrProgramTransactionDetail Where UsrAccountID_FK = '" & strUserSQL & "'" & PeriodSQL("StartDateTime", strReportFromDate, strReportToDate)

            End If

            dt1 = objCommon.CreateDataTable(strSQL, dt1.TableName)

            'Write HTML Code
            If dt1.Rows.Count <= 0 Then
                ' The caller treats this empty string as "no records", so the detail query is
                ' never run in that case.
                Return ""
            End If

            Dim intCtr As Integer

            strHtml.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD HTML 4.01 Transitional//EN""><HTML>")

            'DORMELIA to define the styles of the HTML code
            strHtml.Append("<STYLE TYPE='text/dormelia'>a{font-size:12px;color:#0069B9;font-family:verdana;text-decoration:none;}")
            strHtml.Append("a:hover{text-decoration:underline}TD{font-family:verdana;font-size:12px;color:#0069B9;white-space:nowrap;}")
            strHtml.Append("TH{font-family:verdana;font-weight:bold;font-size:13px;color:#FFFFFF;background-color:#0069B9;white-space:nowrap;text-align:left; }")
            strHtml.Append("</STYLE>")

            strHtml.Append("<HEAD><BASE TARGET=_blank><TITLE>Child Safe Parental Controls Report</TITLE><META http-equiv=""content-type"" content=""text/html; charset=UTF-8""></HEAD>")
            strHtml.Append("<BODY BGCOLOR=#FFFFFF TEXT=#000000 LINK=""#0000ee"" ALINK=""#0000ee"" VLINK=""#551a8b"">")
            strHtml.Append("<TABLE WIDTH=100% BORDER=0 bordercolor='#0069B9' CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER>")

            ' The user name is HTML-encoded; the report type and the period dates come from the
            ' grid text and are inserted as they are. The time shown is the moment of generation,
            ' in 12-hour format.
            strHtml.Append("<TR><TD ALIGN=CENTER><FONT COLOR=#B90069 FACE=Verdana SIZE=+1>Child Safe Parental Controls " & strReportType & " Report for: " & HtmlText(strReportUserName) & "</FONT></TD></TR>")
            strHtml.Append("<TR><TD ALIGN=CENTER><FONT COLOR=#B90069 FACE=Verdana SIZE=+1>Period: From " & strReportFromDate & " To " & strReportToDate & "&nbsp;" & Now.ToString("hh:mm:ss tt") & "</FONT></TD></TR></TABLE><BR>")

            'Body Code
            strHtml.Append("<!-- Table Head -->")
            strHtml.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER>")
            strHtml.Append("<CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & strReportType & " Summary</FONT><BR><BR></CAPTION>")
            ' The outer table has a blue left cell, a content cell and a blue right cell, and a
            ' blue bottom row spanning all three columns completes the frame.
            strHtml.Append("<TR><TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD>")
            strHtml.Append("<TD ALIGN=left height=100% VALIGN=TOP WIDTH=1>")

            strHtml.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 BGCOLOR=#FFFFFF ALIGN=center><TBODY><FONT FACE=Verdana SIZE=-1>")

            If strReportType.Contains("Computer") Then
                strHtml.Append("<TR><TH>&nbsp;Date</TH><TH>Total Computer Time&nbsp;</TH></TR>")

                If dt1.Rows.Count > 0 Then
                    For intCtr = 0 To dt1.Rows.Count - 1
                        strHtml.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & dt1.Rows(intCtr).Item("UsedDate") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >" & dt1.Rows(intCtr).Item("UsedTime") & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    strHtml.Append("<TR BGCOLOR=#FFFFFF><TD colspan='2'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf strReportType.Contains("Website") Then
                strHtml.Append("<TR><TH>&nbsp;Websites Visited&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;No. of. Visits&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH></TR>")

                If dt1.Rows.Count > 0 Then
                    For intCtr = 0 To dt1.Rows.Count - 1
                        ' Site and program names come from recorded data and go through HtmlText;
                        ' dates, times and counts are already formatted by the query.
                        strHtml.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & HtmlText(dt1.Rows(intCtr).Item("SiteName")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >" & dt1.Rows(intCtr).Item("NoOfVisits") & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    strHtml.Append("<TR BGCOLOR=#FFFFFF><TD colspan='2'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf strReportType.Contains("Program") Then
                strHtml.Append("<TR><TH>&nbsp;Program&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;&nbsp;&nbsp;Total Time&nbsp;</TH></TR>")

                If dt1.Rows.Count > 0 Then
                    For intCtr = 0 To dt1.Rows.Count - 1
                        strHtml.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & HtmlText(dt1.Rows(intCtr).Item("ProgramName")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >" & dt1.Rows(intCtr).Item("TotalTime") & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    strHtml.Append("<TR BGCOLOR=#FFFFFF><TD colspan='2'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            End If
            strHtml.Append("<!-- Table Foot --></TBODY></TABLE>")
            strHtml.Append("</TD><TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD></TR>")
            strHtml.Append("<TR><TD BGCOLOR=#0069B9 COLSPAN=3></TD></TR></TABLE><BR><BR>")

            strHtml.Append("<!-- Table Head -->")
            If strReportType.Contains("Computer") Then
                strHtml.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER><CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & HtmlText(strReportUserName) & " was logged on to this computer during the following time periods:</FONT><BR><BR></CAPTION>")
            ElseIf strReportType.Contains("Website") Then
                strHtml.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER><CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & HtmlText(strReportUserName) & " visited the following Websites during the dates and times indicated:</FONT><BR><BR></CAPTION>")
            ElseIf strReportType.Contains("Program") Then
                strHtml.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER><CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & HtmlText(strReportUserName) & " used the following Programs during the dates and times indicated:</FONT><BR><BR></CAPTION>")
            End If

            strHtml.Append("<TR><TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD><TD ALIGN=left height=100% VALIGN=TOP WIDTH=1>")

            strHtml.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 BGCOLOR=#FFFFFF ALIGN=center><TBODY><FONT FACE=Verdana SIZE=-1>")

            ' The detail query reuses the same table name; its rows replace the summary rows in
            ' dt1.
            dt1 = objCommon.CreateDataTable(strSQL_body, dt1.TableName)

            If strReportType.Contains("Computer") Then
                strHtml.Append("<TR ><TH>&nbsp;Date&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;From&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;To&nbsp;&nbsp;&nbsp;</TH></TR>")

                If dt1.Rows.Count > 0 Then
                    For intCtr = 0 To dt1.Rows.Count - 1
                        strHtml.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & dt1.Rows(intCtr).Item("LogInDate") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt1.Rows(intCtr).Item("FromTime") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt1.Rows(intCtr).Item("ToTime") & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    ' Unlike the summary table, the detail table can be empty here, and the
                    ' message row then spans all three columns.
                    strHtml.Append("<TR BGCOLOR=#FFFFFF><TD colspan='3'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf strReportType.Contains("Website") Then
                strHtml.Append("<TR><TH>&nbsp;Websites&nbsp;Visited&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;Date&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;&nbsp;&nbsp;Time&nbsp;</TH></TR>")

                If dt1.Rows.Count > 0 Then
                    For intCtr = 0 To dt1.Rows.Count - 1
                        strHtml.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & HtmlText(dt1.Rows(intCtr).Item("SiteName")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt1.Rows(intCtr).Item("VisitedDate") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt1.Rows(intCtr).Item("VisitedTime") & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    strHtml.Append("<TR BGCOLOR=#FFFFFF><TD colspan='3'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf strReportType.Contains("Program") Then
                strHtml.Append("<TR><TH>&nbsp;Date&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;From&nbsp;</TH><TH>&nbsp;To&nbsp;</TH><TH>&nbsp;&nbsp;Program &nbsp;&nbsp;&nbsp;&nbsp;</TH></TR>")

                If dt1.Rows.Count > 0 Then
                    For intCtr = 0 To dt1.Rows.Count - 1
                        ' This is the only detail table with four columns, so its empty-result row
                        ' below spans four.
                        strHtml.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & dt1.Rows(intCtr).Item("UsedDate") & "" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt1.Rows(intCtr).Item("FromTime") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt1.Rows(intCtr).Item("ToTime") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & HtmlText(dt1.Rows(intCtr).Item("ProgramName")) & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    strHtml.Append("<TR BGCOLOR=#FFFFFF><TD colspan='4'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            End If
            strHtml.Append("<!-- Table Foot --></TBODY></TABLE></TD>")
            strHtml.Append("<TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD></TR><TR><TD BGCOLOR=#0069B9 COLSPAN=3></TD></TR></TABLE><BR><BR></BODY></HTML>")

        Catch ex As Exception
            Throw ex
        Finally
            GC.Collect()
        End Try

        ' The built page is returned only after the Finally block, so an exception rethrown from
        ' the Catch reaches btnOK_Click instead of returning a partial page.
        Return strHtml.ToString()
    End Function

    ''' <summary>
    ''' Accepts DataRow items directly: Nothing and DBNull become "", and any other value is
    ''' converted to text and encoded, so a&lt;b becomes a&amp;lt;b.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return WebUtility.HtmlEncode(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' Conditions limiting strColumn to the report period, each starting with " And "; an empty
    ''' date adds no limit on that side. The end date is inclusive.
    ''' </summary>
    Friend Shared Function PeriodSQL(ByVal strColumn As String, ByVal strFrom As String, ByVal strTo As String) As String
        ' With From F and To T, the result is " And col >= #F# And col < #T# + 1". Adding 1 moves
        ' the bound to the start of the next day, so every time on day T is included.
        Dim strCond As String = ""
        If strFrom <> "" Then strCond = " And " & strColumn & " >= #" & strFrom & "#"
        ' When only strTo is given, the result still starts with " And ", so callers can always
        ' append it after an existing condition.
        If strTo <> "" Then strCond = strCond & " And " & strColumn & " < #" & strTo & "# + 1"
        Return strCond
    End Function

    ''' <summary>
    ''' The parameter i hides the field of the same name; callers pass the clicked index. Cells are
    ''' read through the SQL column aliases, and a DBNull date becomes "", so PeriodSQL adds no
    ''' limit on that side.
    ''' </summary>
    Private Sub GetGridRowItem(ByVal i As Integer)
        Try
            strSelectedReportUser = dgvScheduledReports.Item("Account", i).Value.ToString
            strSelectedReportType = dgvScheduledReports.Item("Type", i).Value.ToString
            strSelectedReportFromDate = dgvScheduledReports.Item("Start Date", i).Value.ToString
            strSelectedReportToDate = dgvScheduledReports.Item("End Date", i).Value.ToString
            ' Any error while reading the cells is shown as a message, and the fields already
            ' assigned keep their new values.
            Me.dgvScheduledReports.Refresh()
        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

End Class
