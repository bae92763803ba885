''' <summary>
''' A dialog that collects a user, a report type, a frequency, a date range and a send time, and
''' saves them as one schedule row through Common. On load it sets default dates, places the theme's
''' title-bar buttons, fills the three combos from lookup tables and adds the columns to the
''' in-memory table. OK adds a row to that table and passes it to InsertUpdate. It sets
''' frmReports.bPopulate from the outcome and closes the form whether or not the save succeeded.
''' </summary>
Public Class frmAddReport
    Dim c As New Common
    ''' <summary>
    ''' Its columns are added only by PrepareDataTable at load, and btnOK_Click fills them by these
    ''' exact names.
    ''' </summary>
    Dim dt As New DataTable("UsrReportSchedule")

#Region "Public Variable"

#End Region

#Region "Private Functions"

    Private Sub PrepareHelpToolTip()
        Dim strHelp As String = ""
        strHelp = "1. Select a User for whom you want to view the Usage Report."
        strHelp += vbCrLf & "2. Select a Usage Report Type (Computer/Visited Websites)."
        strHelp += vbCrLf & "3. Select a Frequency (Daily/Weekly/Monthly) for Report to be scheduled."
        strHelp += vbCrLf & "4. Select a report schedule time & Click on OK to Add the Report in schedule."

        With EntryTheme1
            .ToolTipText = strHelp
            .ToolTipTitle = "Add Report Guide"
        End With
    End Sub

    Private Sub PopulateAllCombos()
        Dim ds As New DataSet
        Dim ds2 As New DataSet
        Dim ds3 As New DataSet
        Try
            Dim strSQL As String = "SELECT * FROM UsrAccountMaster ORDER BY UsrLogInName"
            ds = c.CreateDataSet(strSQL)
            c.PopulateCombo(ds, cmbUsers, "UsrLogInName", "UserID")

            strSQL = "SELECT * FROM MstReportType ORDER BY ReportName"
            ds2 = c.CreateDataSet(strSQL)
            c.PopulateCombo(ds2, cmbType, "ReportName", "ReportTypeID")

            strSQL = "SELECT * FROM MstReportFrequencyType ORDER BY ReportFrequencyType"
            ds3 = c.CreateDataSet(strSQL)
            c.PopulateCombo(ds3, cmbFrequency, "ReportFrequencyType", "ReportFrequencyID")

            If cmbUsers.Items.Count > 0 Then
                cmbUsers.SelectedIndex = 0
            End If
            ' This index is set without a count check, unlike cmbUsers above, so the frequency
            ' list needs at least three rows.
            cmbFrequency.SelectedIndex = 2
            cmbType.SelectedIndex = 0
        Catch ex As Exception
            c.MessageShow_Error(ex.Message)
        Finally
            ' The datasets start as New instances, so they can be disposed here even when a query
            ' threw.
            ds.Dispose()
            ds2.Dispose()
            ds3.Dispose()
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' The columns get no type, so they default to String, which is why btnOK_Click stores the
    ''' dates as formatted text.
    ''' </summary>
    Private Sub PrepareDataTable()
        dt.Columns.Add("UsrAccountID_FK")
        dt.Columns.Add("ReportTypeID_FK")
        dt.Columns.Add("ReportFrequencyID_FK")

        dt.Columns.Add("FromDate")
        dt.Columns.Add("EndDate")
        dt.Columns.Add("SendDateTime")
    End Sub
#End Region

#Region "Constructor"

    Public Sub New()
        InitializeComponent()

        Common.MakeRoundedForm(Me)
        Common.MakeRoundedControls(Me, True)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    '''Does the work of initial loading
    '''</summary>
    ''' <remarks></remarks>
    Private Sub frmAddReport_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        PrepareHelpToolTip()
        Me.dtpAt.Value = Now
        ' The seven-day default matches what the frequency handler sets for value "2".
        Me.dtpFromDate.Value = Now.AddDays(-7)
        Me.dtpToDate.Value = Now

        With EntryTheme1
            .pbxClose.Location = New Point(284, -1)
            .pbxMinimize.Location = New Point(242, -1)
            .pbxShowHelp.Location = New Point(.pbxClose.Location.X + (.pbxClose.Width / 2), .pbxMinimize.Height + 5)
            .reg_close = True
        End With

        PopulateAllCombos()
        PrepareDataTable()
    End Sub

#End Region

#Region "Buttons"
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try
            Dim drow As System.Data.DataRow
            drow = dt.NewRow
            drow("UsrAccountID_FK") = cmbUsers.GetItemText(cmbUsers.SelectedItem)
            drow("ReportTypeID_FK") = cmbType.SelectedValue.ToString
            drow("ReportFrequencyID_FK") = cmbFrequency.SelectedValue.ToString
            ' Dates are formatted as dd-MMM-yyyy, so 5 March 2024 gives "05-Mar-2024", with the
            ' month abbreviation taken from the current culture.
            drow("FromDate") = dtpFromDate.Value.ToString("dd-MMM-yyyy")
            drow("EndDate") = dtpToDate.Value.ToString("dd-MMM-yyyy")
            ' HH is the 24-hour clock, so 2:30 PM becomes "05-Mar-2024 14:30:00".
            drow("SendDateTime") = dtpAt.Value.ToString("dd-MMM-yyyy HH:mm:ss")
            dt.Rows.Add(drow)
            If c.InsertUpdate(dt, True, "") Then
                c.MessageShow_Success("Report Added Successfully!")
                frmReports.bPopulate = True
            Else
                frmReports.bPopulate = False
            End If
        Catch ex As Exception
            c.MessageShow_Error(ex.Message)
            frmReports.bPopulate = False
        Finally
            GC.Collect()
            ' Closing in Finally ends the dialog after success, failure or an exception alike, so
            ' each form instance submits at most one row.
            Me.Close()
        End Try
    End Sub
#End Region

    Private Sub cmbFrequency_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cmbFrequency.SelectionChangeCommitted
        ' SelectionChangeCommitted fires only on a user's choice, not on the SelectedIndex set in
        ' PopulateAllCombos. Values "1", "2" and "3" give today only, the last 7 days and the last
        ' 30 days; any other value leaves the pickers unchanged.
        If cmbFrequency.SelectedValue.ToString = "1" Then
            Me.dtpFromDate.Value = Now
            Me.dtpToDate.Value = Now
        ElseIf cmbFrequency.SelectedValue.ToString = "2" Then
            Me.dtpFromDate.Value = Now.AddDays(-7)
            Me.dtpToDate.Value = Now
        ElseIf cmbFrequency.SelectedValue.ToString = "3" Then
            Me.dtpFromDate.Value = Now.AddDays(-30)
            Me.dtpToDate.Value = Now
        End If
    End Sub
End Class
