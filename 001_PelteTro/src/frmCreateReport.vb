' Lets a user choose an account, a report type and a date range, then builds an HTML usage report
' from database queries and opens it. On load the form fills its two combo boxes from the account
' and report-type tables and sets both date pickers to now. Clicking OK picks an output file in
' the roaming application data folder from the type's text, asks GenerateHTML for the markup, then
' writes and opens the file, or shows a message when nothing was found. GenerateHTML keys every
' branch off substrings of the selected type text ("Computer", "Website", "Program") and runs a
' grouped summary query followed by a detail query for the chosen user and period. The form closes
' after OK or Cancel, and only Cancel sets frmReports.bPopulate to False.
Option Explicit On

Imports System.Windows.Forms
Imports System.Text
Imports System.IO

Public Class frmCreateReport
    ''' <summary>
    ''' One instance is kept for the form's lifetime, and PopulateAllCombos, btnOK_Click and
    ''' GenerateHTML all call through it.
    ''' </summary>
    Dim c As New Common
#Region "Usage Report"
    ''' <summary>
    ''' The rounding calls come after InitializeComponent so that the form and its child controls
    ''' already exist when they are reshaped.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Common.MakeRoundedForm(Me)
        Common.MakeRoundedControls(Me, True)
    End Sub
    ''' <summary>
    ''' The four numbered steps follow the order the form expects: user, report type, date range,
    ''' then Run Report.
    ''' </summary>
    Private Sub PrepareHelpToolTip()
        Dim strToolTipText As String = ""
        strToolTipText = "1. Select a User for whom you want to view the Usage Report."
        strToolTipText += vbNewLine & "2. Select a Usage Report Type (Computer/Visited Websites)."
        strToolTipText += vbNewLine & "3. Select a Date period between which you want see the Usage report."
        strToolTipText += vbNewLine & "4. Click on ""Run Report"" after all options are selected to View the report."
        With EntryTheme1
            .ToolTipText = strToolTipText
            .ToolTipTitle = "Create Report Guide"
        End With
    End Sub
    ''' <summary>
    ''' The user combo shows UsrLogInName and the type combo shows ReportName. Their text, not their
    ''' value members, is what GenerateHTML reads later.
    ''' </summary>
    Private Sub PopulateAllCombos()
        Try
            Dim sSQL As String
            Dim ds As DataSet
            ' Rows are sorted by login name, so index 0, selected below, is the alphabetically
            ' first account.
            sSQL = "SELECT * FROM UsrAccountMaster ORDER BY UsrLogInName"
            ds = New DataSet
            ds = c.CreateDataSet(sSQL)
            c.PopulateCombo(ds, cmbUsers, "UsrLogInName", "UserID")
            sSQL = "SELECT * FROM MstReportType ORDER BY ReportName"
            ds = c.CreateDataSet(sSQL)
            c.PopulateCombo(ds, cmbType, "ReportName", "ReportTypeID")
            ' This index is set with no count check. If MstReportType returns no rows, the
            ' exception goes to the Catch, and the user combo is left unselected.
            cmbType.SelectedIndex = 0
            If cmbUsers.Items.Count > 0 Then
                cmbUsers.SelectedIndex = 0
            End If
        Catch ex As Exception
            c.MessageShow_Error(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The combos are filled last, after the tooltip, the default dates and the title-bar button
    ''' positions are set.
    ''' </summary>
    Private Sub frmCreateReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call PrepareHelpToolTip()
        dtpFrom.Value = Now()
        dtpTo.Value = Now()
        With EntryTheme1
            .pbxClose.Location = New Point(284, -1)
            .pbxMinimize.Location = New Point(242, -1)
            ' The help icon is centred under the close button. For example, if the close button is
            ' 20 pixels wide, X becomes 284 + 10 = 294, and Y sits 2 pixels below the minimize
            ' button's height.
            .pbxShowHelp.Location = New Point(.pbxClose.Location.X + (.pbxClose.Width / 2), .pbxMinimize.Height + 2)
            .reg_close = True
        End With
        Call PopulateAllCombos()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Only the Cancel path sets this flag to False. The OK path closes the form without
        ' touching it.
        frmReports.bPopulate = False
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim FilePath As String = ""
        Dim sFileName As String = ""
        Try
        ' The tests run in order and Contains is case-sensitive. A type text such as "Visited
        ' Websites" skips the first test and matches "Website", which gives \PCSIUsage.html.
        If cmbType.GetItemText(cmbType.SelectedItem).Contains("Computer") Then
            sFileName = "\PCSCUsage.html"
        ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Website") Then
            sFileName = "\PCSIUsage.html"
        ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Program") Then
            sFileName = "\PCSPUsage.html"
        End If
        ' The leading backslash in sFileName joins it to the folder path, giving something like
        ' <AppData>\PCSIUsage.html.
        FilePath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & sFileName
        If Not (System.IO.File.Exists(FilePath)) Then
            System.IO.File.Delete(FilePath)
        End If
        ' File.Create replaces any existing file before the report is built. A run that finds no
        ' records therefore leaves the file empty.
        Dim fs As FileStream = System.IO.File.Create(FilePath)
        Dim strmWriter As New StreamWriter(fs)
            Dim strHTML As String = GenerateHTML()
            ' An empty string is GenerateHTML's signal that the summary query returned no rows.
            If strHTML = "" Then
                c.MessageShow_Error("Sorry! No record(s) found for the mentioned criteria.")
            Else
                strmWriter.Write(strHTML)
                ' Closing the writer before Process.Start flushes the HTML to disk, so the viewer
                ' opens a complete file.
                strmWriter.Close()
                ' The .html file opens in whatever program the shell associates with that
                ' extension.
                Process.Start(FilePath)
                strmWriter.Dispose()
                fs.Dispose()
            End If
        Catch ex As Exception
            ' Exceptions rethrown by GenerateHTML, as well as file errors, end up here as a
            ' message box.
            c.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
            ' The form is closed in every case (report shown, nothing found, or error), so each
            ' instance produces at most one report.
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' This method prepares HTML in a StringBuilder, replaces the Template place holders with the real data and returns the complete
    ''' HTML StringBuilder
    ''' </summary>
    ''' <returns>Stringbuilder with all HTML</returns>
    ''' <remarks></remarks>
    Private Function GenerateHTML()
        ' Builds the whole page in one StringBuilder: a header table, a summary table from
        ' sSummarySQL, then a detail table from sSQL. It returns the markup as a string, or ""
        ' when the summary has no rows.
        Dim MyHTML As StringBuilder = New StringBuilder
        Dim iRowCounter As Integer
        Dim dt As DataTable = Nothing
        Dim sSummarySQL As String = ""
        Dim sSQL As String = ""
        Try
            ' Doubling single quotes keeps a login name such as a'b inside the SQL string literal.
            ' The displayed login name is what UsrAccountID_FK is compared against.
            Dim sUser As String = cmbUsers.GetItemText(cmbUsers.SelectedItem).Replace("'", "''")
            ' The escaped slashes are written literally whatever the culture's date separator is.
            ' For example, the 5th of March becomes 03/05 followed by the four-digit year.
            Dim sFrom As String = dtpFrom.Value.ToString("MM\/dd\/yyyy"), sTo As String = dtpTo.Value.ToString("MM\/dd\/yyyy")
            If cmbType.GetItemText(cmbType.SelectedItem).Contains("Computer") Then
                dt = New DataTable("UsrLogInMaster")
                ' The summary makes one row per account per day. Summing LogOutDate-LogInDate adds
                ' up the session lengths for that day, and HAVING keeps only the selected user's
                ' groups.
                sSummarySQL = "Select format(LogInDate,'dd/mm/yyyy') as UsedDate, format(sum(LogOutDate-LogInDate),'hh:mm:ss') as UsedTime From UsrLogInMaster Where 1=1" & frmReports.PeriodSQL("LogInDate", sFrom, sTo) & " "
                sSummarySQL = sSummarySQL & "group by UsrAccountID_FK,format(LogInDate,'dd/mm/yyyy') having(UsrAccountID_FK) = '" + sUser + "'"
                ' The detail query returns one row per login session, with its date and its start
                ' and end clock times.
                sSQL = "Select FORMAT(LogInDate,'dd/mm/yyyy') as LogInDate,FORMAT(LogInDate,'HH:mm:ss') as FromTime,FORMAT(LogOutDate,'HH:mm:ss') as ToTime From UsrLogInMaster Where UsrAccountID_FK = '" + sUser + "'" & frmReports.PeriodSQL("LogInDate", sFrom, sTo)
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Website") Then
                dt = New DataTable("UsrInternetTransactionDetail")
                ' The summary groups by site, so NoOfVisits counts the rows for each site within
                ' the period.
                sSummarySQL = "Select SiteName, count(SiteName) as NoOfVisits From UsrInternetTransactionDetail Where 1=1" & frmReports.PeriodSQL("UsedDateTime", sFrom, sTo) & " "
                sSummarySQL = sSummarySQL & "group by UsrAccountID_FK,SiteName having(UsrAccountID_FK) = '" + sUser + "'"
                ' DISTINCT collapses rows that share a site, date and second into one line.
                sSQL = "Select distinct SiteName,FORMAT(UsedDateTime,'dd/mm/yyyy') as VisitedDate,FORMAT(UsedDateTime,'HH:mm:ss') as VisitedTime From UsrInternetTransactionDetail Where UsrAccountID_FK = '" + sUser + "'" & frmReports.PeriodSQL("UsedDateTime", sFrom, sTo)
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Program") Then
                dt = New DataTable("UsrProgramTransactionDetail")
                ' The summed difference is in days, so the hours are computed separately. For
                ' example, 1.5 days gives Int(36) = "36" followed by ":00:00", showing totals past
                ' 24 hours instead of wrapping them.
                sSummarySQL = "Select ProgramName, Format(Int(sum(EndDateTime-StartDateTime)*24),'00') & Format(sum(EndDateTime-StartDateTime),':nn:ss') as TotalTime From UsrProgramTransactionDetail Where 1=1" & frmReports.PeriodSQL("StartDateTime", sFrom, sTo) & " "
                sSummarySQL = sSummarySQL & "group by UsrAccountID_FK,ProgramName having(UsrAccountID_FK) = '" + sUser + "'"
                sSQL = "Select FORMAT(UsageDate,'dd/mm/yyyy') as UsedDate, FORMAT(StartDateTime,'HH:mm:ss') as FromTime, FORMAT(EndDateTime,'HH:mm:ss') as ToTime, ProgramName From UsrProgramTransactionDetail Where UsrAccountID_FK = '" + sUser + "'" & frmReports.PeriodSQL("StartDateTime", sFrom, sTo)
            End If
            ' If no type branch matched, dt is still Nothing here, and reading dt.TableName throws
            ' into the Catch below.
            dt = c.CreateDataTable(sSummarySQL, dt.TableName)
            ' When the summary is empty, the detail query is never run and the caller shows its
            ' "no records" message.
            If dt.Rows.Count <= 0 Then
                Return ""
            End If
            MyHTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD HTML 4.01 Transitional//EN""><HTML>")
            MyHTML.Append("<STYLE TYPE='text/dormelia'>a{font-size:12px;color:#0069B9;font-family:verdana;text-decoration:none;}")
            MyHTML.Append("a:hover{text-decoration:underline}TD{font-family:verdana;font-size:12px;color:#0069B9;white-space:nowrap;}")
            MyHTML.Append("TH{font-family:verdana;font-weight:bold;font-size:13px;color:#FFFFFF;background-color:#0069B9;white-space:nowrap;text-align:left; }")
            MyHTML.Append("</STYLE>")
            MyHTML.Append("<HEAD><BASE TARGET=_blank><TITLE>Child Safe Parental Controls Report</TITLE><META http-equiv=""content-type"" content=""text/html; charset=ISO-8859-1""></HEAD>")
            MyHTML.Append("<BODY BGCOLOR=#FFFFFF TEXT=#000000 LINK=""#0000ee"" ALINK=""#0000ee"" VLINK=""#551a8b"">")
            MyHTML.Append("<TABLE WIDTH=100% BORDER=0 bordercolor='#0069B9' CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER>")
            ' The type and user text are encoded because they come from database values placed
            ' into markup.
            MyHTML.Append("<TR><TD ALIGN=CENTER><FONT COLOR=#B90069 FACE=Verdana SIZE=+1>" & "Child Safe Parental Controls " & HtmlText(cmbType.GetItemText(cmbType.SelectedItem)) & " Report for: " & HtmlText(cmbUsers.GetItemText(cmbUsers.SelectedItem)) & "</FONT></TD></TR>")
            ' The header shows the dates as day/month/year, unlike the month/day form sent to SQL,
            ' followed by the time of generation in 12-hour form.
            MyHTML.Append("<TR><TD ALIGN=CENTER><FONT COLOR=#B90069 FACE=Verdana SIZE=+1>" & "Period: From " & dtpFrom.Value.ToString("dd/MM/yyyy") & " To " & dtpTo.Value.ToString("dd/MM/yyyy") & "&nbsp;" & Now().ToString("hh:mm:ss tt") & "</FONT></TD></TR></TABLE><BR>")

            MyHTML.Append("<!-- Table Head -->")
            MyHTML.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER>")
            MyHTML.Append("<CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & HtmlText(cmbType.GetItemText(cmbType.SelectedItem)) & " Summary</FONT><BR><BR></CAPTION>")
            ' Each section is a three-column outer table. Blue side cells frame the inner data
            ' table, and a blue COLSPAN=3 row closes it at the bottom.
            MyHTML.Append("<TR><TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD>")
            MyHTML.Append("<TD ALIGN=left height=100% VALIGN=TOP WIDTH=1>")
            MyHTML.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 BGCOLOR=#FFFFFF ALIGN=center><TBODY><FONT FACE=Verdana SIZE=-1>")
            If cmbType.GetItemText(cmbType.SelectedItem).Contains("Computer") Then
                MyHTML.Append("<TR><TH>&nbsp;Date</TH><TH>Total Computer Time&nbsp;</TH></TR>")
                If dt.Rows.Count > 0 Then
                    For iRowCounter = 0 To dt.Rows.Count - 1
                        ' Each row shows one day and that day's summed login time.
                        MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & dt.Rows(iRowCounter).Item("UsedDate") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >" & dt.Rows(iRowCounter).Item("UsedTime") & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD colspan='2'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Website") Then
                MyHTML.Append("<TR><TH>&nbsp;Websites Visited&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;No. of. Visits&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH></TR>")
                If dt.Rows.Count > 0 Then
                    For iRowCounter = 0 To dt.Rows.Count - 1
                        ' Each row shows one site and its visit count from the grouped query.
                        MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("SiteName")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >" & HtmlText(dt.Rows(iRowCounter).Item("NoOfVisits")) & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD colspan='2'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Program") Then
                MyHTML.Append("<TR><TH>&nbsp;Program&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;&nbsp;&nbsp;Total Time&nbsp;</TH></TR>")
                If dt.Rows.Count > 0 Then
                    For iRowCounter = 0 To dt.Rows.Count - 1
                        ' Each row shows one program and its total time in the
                        ' hours:minutes:seconds form built by the query.
                        MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("ProgramName")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >" & HtmlText(dt.Rows(iRowCounter).Item("TotalTime")) & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD colspan='2'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            End If
            ' This closes the inner summary table. The next lines close the frame cell, the right
            ' border and the bottom border row.
            MyHTML.Append("<!-- Table Foot --></TBODY></TABLE>")
            MyHTML.Append("</TD><TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD></TR>")
            MyHTML.Append("<TR><TD BGCOLOR=#0069B9 COLSPAN=3></TD></TR></TABLE><BR><BR>")
            MyHTML.Append("<!-- Table Head -->")
            If cmbType.GetItemText(cmbType.SelectedItem).Contains("Computer") Then
                ' The caption above the detail table is chosen by the same type tests used for the
                ' summary.
                MyHTML.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER>" _
                + "<CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & HtmlText(cmbUsers.GetItemText(cmbUsers.SelectedItem)) & " was logged on to this computer during the following time periods:</FONT><BR><BR></CAPTION>")
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Website") Then
                MyHTML.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER>" _
                + "<CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & HtmlText(cmbUsers.GetItemText(cmbUsers.SelectedItem)) & " was logged on to this computer during the following time periods:</FONT><BR><BR></CAPTION>")
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Program") Then
                MyHTML.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 ALIGN=CENTER>" _
                + "<CAPTION><FONT FACE=Verdana COLOR=#B90069 >" & HtmlText(cmbUsers.GetItemText(cmbUsers.SelectedItem)) & " used the following Programs during the dates and times indicated:</FONT><BR><BR></CAPTION>")
            End If
            MyHTML.Append("<TR><TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD><TD ALIGN=left height=100% VALIGN=TOP WIDTH=1>")
            MyHTML.Append("<TABLE BORDER=0 CELLSPACING=0 CELLPADDING=0 BGCOLOR=#FFFFFF ALIGN=center><TBODY><FONT FACE=Verdana SIZE=-1>")
            ' dt.TableName is read from the summary result before dt is replaced by the detail
            ' rows.
            dt = c.CreateDataTable(sSQL, dt.TableName)
            If cmbType.GetItemText(cmbType.SelectedItem).Contains("Computer") Then
                ' Computer detail has three columns, matching the colspan of 3 in its empty-result
                ' row.
                MyHTML.Append("<TR ><TH>&nbsp;Date&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;From&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;To&nbsp;&nbsp;&nbsp;</TH></TR>")
                If dt.Rows.Count > 0 Then
                    For iRowCounter = 0 To dt.Rows.Count - 1
                        MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & dt.Rows(iRowCounter).Item("LogInDate") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt.Rows(iRowCounter).Item("FromTime") & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & dt.Rows(iRowCounter).Item("ToTime") & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD colspan='3'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Website") Then
                ' The Website detail columns come from VisitedDate and VisitedTime, which are
                ' formatted in the SQL.
                MyHTML.Append("<TR><TH>&nbsp;Websites&nbsp;Visited&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;Date&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;&nbsp;&nbsp;&nbsp;Time&nbsp;</TH></TR>")
                If dt.Rows.Count > 0 Then
                    For iRowCounter = 0 To dt.Rows.Count - 1
                        MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("SiteName")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("VisitedDate")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("VisitedTime")) & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD colspan='3'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            ElseIf cmbType.GetItemText(cmbType.SelectedItem).Contains("Program") Then
                ' Program detail has four columns (date, from, to, program), and its empty-result
                ' row spans all four.
                MyHTML.Append("<TR><TH>&nbsp;Date&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</TH><TH>&nbsp;From&nbsp;</TH><TH>&nbsp;To&nbsp;</TH><TH>&nbsp;&nbsp;Program &nbsp;&nbsp;&nbsp;&nbsp;</TH></TR>")
                If dt.Rows.Count > 0 Then
                    For iRowCounter = 0 To dt.Rows.Count - 1
                        MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD>&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("UsedDate")) & "" & "</TD><TD ALIGN=RIGHT >&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("FromTime")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("ToTime")) & "&nbsp;" & "</TD><TD ALIGN=RIGHT >&nbsp;" & HtmlText(dt.Rows(iRowCounter).Item("ProgramName")) & "&nbsp;" & "</TD></TR>")
                    Next
                Else
                    MyHTML.Append("<TR BGCOLOR=#FFFFFF><TD colspan='4'>&nbsp;No Record(s) Found.&nbsp;</TD></TR>")
                End If
            End If
            MyHTML.Append("<!-- Table Foot --></TBODY></TABLE></TD>")
            ' This closes the detail frame and ends the document, so every successful return holds
            ' a full HTML page.
            MyHTML.Append("<TD BGCOLOR=#0069B9 NOWRAP=NOWRAP><BR></TD></TR><TR><TD BGCOLOR=#0069B9 COLSPAN=3></TD></TR></TABLE><BR><BR></BODY></HTML>")
        Catch ex As Exception
            ' The exception goes back to btnOK_Click, whose Catch displays its message.
            Throw ex
        Finally
            GC.Collect()
        End Try
        ' This line is reached only when the summary had rows. The early Return "" still passes
        ' through the Finally.
        Return MyHTML.ToString
    End Function
    ''' <summary>
    ''' Convert.ToString turns DBNull or Nothing into an empty string before encoding. HtmlEncode
    ''' then escapes markup characters, so "a&lt;b" becomes "a&amp;lt;b".
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As Object) As String
        Return System.Net.WebUtility.HtmlEncode(Convert.ToString(value))
    End Function
#End Region
End Class
