Imports System.Reflection
Imports Xunit

' PelteTro's reports: a schedule added in frmAddReport is listed, viewed and removed in frmReports;
' frmCreateReport writes the usage of the rows put in. Message boxes are answered by Boxes.
Public Class ReportsTests

    Private Shared Sub Put(c As EvleVel.Common, sql As String, ParamArray values() As Object)
        Dim cmd = c.createCommand(sql)
        For Each v In values
            cmd.Parameters.AddWithValue("?", v)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Control, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Field(Of T)(o As Object, name As String) As T
        Return CType(o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o), T)
    End Function

    ''' <summary>What the user's click or pick raises (the protected On... method of the control).</summary>
    Private Shared Sub Raise(o As Object, method As String, e As EventArgs)
        o.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(o, {e})
    End Sub

    Private Shared Sub Pick(cmb As ComboBox, word As String)
        cmb.SelectedIndex = Enumerable.Range(0, cmb.Items.Count).First(Function(i) cmb.GetItemText(cmb.Items(i)).Contains(word))
        Raise(cmb, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    Private Shared Function Report(letter As String) As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\PCS" & letter & "Usage.html"
    End Function

    ''' <summary>Answers every message box shown while it lives and keeps their texts.</summary>
    Private NotInheritable Class Boxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly tmr As New Timer With {.Interval = 50}

        Public Sub New(answer As DialogResult)
            AddHandler tmr.Tick, Sub()
                                     For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                         Texts.Add(Field(Of String)(f, "msgbox_text"))
                                         f.DialogResult = answer
                                     Next
                                 End Sub
            tmr.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Dispose()
        End Sub
    End Class

    Private Shared Function Fresh() As EvleVel.Common
        Dim c = TestDb.Fresh()
        Put(c, "INSERT INTO UsrAccountMaster (UsrLogInName) VALUES (?)", "kid")
        For Each s In {#12/1/2026 9:00:00 AM#, #12/1/2026 2:00:00 PM#, #12/2/2026 8:00:00 AM#}
            Put(c, "INSERT INTO UsrLogInMaster (UsrAccountID_FK,LogInDate,LogOutDate) VALUES (?,?,?)", "kid", s, s.AddMinutes(If(s.Hour = 9, 60, If(s.Hour = 14, 30, 15))))
        Next
        For Each s In {"kids.example", "kids.example", "games.example"}
            Put(c, "INSERT INTO UsrInternetTransactionDetail (UsrAccountID_FK,SiteName,UsedDateTime) VALUES (?,?,?)", "kid", s, #12/1/2026 10:15:02 AM#.AddMinutes(Len(s)))
        Next
        Put(c, "INSERT INTO UsrInternetTransactionDetail (UsrAccountID_FK,SiteName,UsedDateTime) VALUES (?,?,?)", "other", "other.example", #12/1/2026#)
        For Each s In {#12/1/2026 10:00:00 AM#, #12/1/2026 11:00:00 AM#}
            Put(c, "INSERT INTO UsrProgramTransactionDetail (UsrAccountID_FK,ProgramName,UsageDate,StartDateTime,EndDateTime) VALUES (?,?,?,?,?)", "kid", "notepad.exe", s.Date, s, s.AddMinutes(If(s.Hour = 10, 45, 30)))
        Next
        For Each l In {"C", "I", "P"}
            IO.File.Delete(Report(l))
        Next
        Return c
    End Function

    <Fact>
    Public Sub ScheduleAddedIsListedViewedAndRemoved()
        Fresh()
        Using rep As New PelteTro.frmReports(), boxes As New Boxes(DialogResult.Yes), tmr As New Timer With {.Interval = 100}
            rep.Show()
            ' Add Scheduled Report shows frmAddReport modally: it is filled in while ShowDialog runs.
            AddHandler tmr.Tick, Sub()
                                     Dim add = Application.OpenForms.OfType(Of PelteTro.frmAddReport)().FirstOrDefault(Function(f) f.Visible)
                                     If add Is Nothing Then Return
                                     tmr.Stop()
                                     Pick(Ctl(Of ComboBox)(add, "cmbUsers"), "kid")
                                     Pick(Ctl(Of ComboBox)(add, "cmbType"), "Computer")
                                     Pick(Ctl(Of ComboBox)(add, "cmbFrequency"), "Monthly")
                                     Ctl(Of Button)(add, "btnOK").PerformClick()
                                 End Sub
            tmr.Start()
            Raise(Ctl(Of PictureBox)(rep, "pbxAddReport"), "OnClick", EventArgs.Empty)
            Assert.Equal({"Report Added Successfully!"}, boxes.Texts)
            Assert.True(rep.Enabled)
            Dim grid = Ctl(Of DataGridView)(rep, "dgvScheduledReports")
            Assert.Equal(1, grid.Rows.Count)
            Assert.Equal({"kid", "Monthly", Now.AddDays(-30).ToString("dd MMM yyyy"), Now.ToString("dd MMM yyyy")},
                         {"Account", "Frequency", "Start Date", "End Date"}.Select(Function(n) grid.Rows(0).Cells(n).Value.ToString()))

            grid.CurrentCell = grid.Rows(0).Cells(0)
            Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
            Dim menu = Field(Of ContextMenuStrip)(rep, "_cmsGrid")
            Dim view = menu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Name = "tsmiViewReport")
            view.Select()
            Raise(menu, "OnItemClicked", New ToolStripItemClickedEventArgs(view))
            Assert.Contains("01:30:00", IO.File.ReadAllText(Report("C")))

            Raise(Ctl(Of PictureBox)(rep, "pbxRemoveReport"), "OnClick", EventArgs.Empty)
            Assert.Equal(0, grid.Rows.Count)
            Assert.Equal(0, CInt(TestDb.Scalar("SELECT count(*) FROM UsrReportSchedule")))
        End Using
    End Sub

    <Fact>
    Public Sub CreatedReportsShowTheUsageRows()
        Fresh()
        Dim expected = {
            ({"Computer", "C"}, {"01/12/2026", "01:30:00", "02/12/2026", "00:15:00", "14:00:00", "14:30:00"}),
            ({"Website", "I"}, {"kids.example&nbsp;</TD><TD ALIGN=RIGHT >2&nbsp;", "games.example&nbsp;</TD><TD ALIGN=RIGHT >1&nbsp;"}),
            ({"Program", "P"}, {"notepad.exe&nbsp;</TD><TD ALIGN=RIGHT >01:15:00", "10:45:00"})}
        Using New Boxes(DialogResult.OK)
            For Each x In expected
                Dim f As New PelteTro.frmCreateReport()
                f.Show()
                Pick(Ctl(Of ComboBox)(f, "cmbUsers"), "kid")
                Pick(Ctl(Of ComboBox)(f, "cmbType"), x.Item1(0))
                Ctl(Of DateTimePicker)(f, "dtpFrom").Value = #12/1/2026#
                Ctl(Of DateTimePicker)(f, "dtpTo").Value = #12/2/2026#
                Ctl(Of Button)(f, "btnOK").PerformClick()
                Dim html = IO.File.ReadAllText(Report(x.Item1(1)))
                For Each s In x.Item2
                    Assert.Contains(s, html)
                Next
                Assert.DoesNotContain("other.example", html)
            Next
            ' a period of 2 December alone leaves out the rows of 1 December
            Dim one As New PelteTro.frmCreateReport()
            one.Show()
            Pick(Ctl(Of ComboBox)(one, "cmbUsers"), "kid")
            Pick(Ctl(Of ComboBox)(one, "cmbType"), "Computer")
            Ctl(Of DateTimePicker)(one, "dtpFrom").Value = #12/2/2026#
            Ctl(Of DateTimePicker)(one, "dtpTo").Value = #12/2/2026#
            Ctl(Of Button)(one, "btnOK").PerformClick()
            Assert.DoesNotContain("01/12/2026", IO.File.ReadAllText(Report("C")))
        End Using
    End Sub
End Class
