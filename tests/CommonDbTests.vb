Imports Xunit

' Common's database functions on a fresh PCS.mdb made from PCS.sql, through the Jet stand-in.
Public Class CommonDbTests

    <Fact>
    Public Sub ReadsTheSeedRowsAndTheUpdateServer()
        Dim c As EvleVel.Common = TestDb.Fresh()
        ' the restriction levels as frmUserCreate lists them, and profile 1's days as frmEditUser paints them
        Dim profiles As DataTable = c.CreateDataTable("Select ProfileID, ProfileCategory as Category, ProfileDescription as [Description] FROM MstPredefinedProfile ORDER BY ProfileID", "MstPredefinedProfile")
        Assert.Equal({"Child", "Young", "Adolescent", "Teen", "Adult", "Standard", "Custom"}, profiles.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Category"))))
        Dim days As DataTable = c.CreateDataTable("SELECT * FROM MstPredefined_Comp_Internet_UsageDaySpecDetail,MstPredefinedProfile WHERE PROFILEID_FK = PROFILEID AND PROFILEID_FK = 1 ORDER BY MstDayDetailID", "x")
        Assert.Equal(7, days.Rows.Count)
        Assert.Equal("Monday", days.Rows(0)("DayName"))
        Assert.Equal(2, days.Rows(0)("ComputerHour"))
        ' the primary server row names this machine, and its database is Database\PCS.mdb
        Dim servers As DataSet = c.CreateDataSet("SELECT * FROM MstServerList WHERE IsPrimary = True")
        Assert.Equal("127.0.0.1", servers.Tables(0).Rows(0)("ServerURL"))
        Dim ie As DataSet = c.CreateDataSetSQL("SELECT * FROM MstWebFilterCategory WHERE PARENTID = 1 OR CATEGORYID = 1")
        Assert.True(ie.Tables(0).Rows.Count > 1)
        Assert.Equal(DBNull.Value, TestDb.Scalar("Select [Password] From [Setup]"))
    End Sub

    <Fact>
    Public Sub InsertUpdateWritesNullsQuotesAndDates()
        Dim c As EvleVel.Common = TestDb.Fresh()
        Dim dt As New DataTable("UsrAccountMaster")
        dt.Columns.Add("UsrLogInName")
        dt.Columns.Add("UsrPwd")
        dt.Columns.Add("UsrProfileID_FK")
        dt.Rows.Add("O'Neil", "", "3")
        Assert.True(c.InsertUpdate(dt, True))
        Assert.Equal(1, TestDb.Scalar("SELECT count(*) FROM UsrAccountMaster WHERE UsrLogInName = 'O''Neil' AND UsrPwd Is Null AND UsrProfileID_FK = 3"))

        dt.Rows(0)("UsrPwd") = "x'y"
        dt.Rows(0)("UsrProfileID_FK") = ""
        Assert.True(c.InsertUpdate(dt, False, "WHERE UsrLogInName = 'o''neil'"))
        Assert.Equal("x'y", TestDb.Scalar("SELECT UsrPwd FROM UsrAccountMaster WHERE UsrProfileID_FK Is Null"))

        ' the other overload deletes the user's rows first and writes the *Date columns as #date#
        TestDb.Exec("INSERT INTO UsrSuspendedRestriction (UsrAccountID_FK, RestrictionDays) VALUES ('O''Neil', 9)")
        Dim s As New DataTable("UsrSuspendedRestriction")
        s.Columns.Add("UsrAccountID_FK")
        s.Columns.Add("RestrictionFromDate")
        s.Columns.Add("RestrictionEndDate")
        s.Columns.Add("RestrictionDays")
        s.Rows.Add("O'Neil", "14-Dec-2026", "16-Dec-2026", "2")
        Assert.True(c.InsertUpdate(s, " WHERE UsrAccountID_FK = 'O''Neil'"))
        Dim back As DataTable = c.CreateDataTable("SELECT * FROM UsrSuspendedRestriction", "UsrSuspendedRestriction")
        Assert.Equal(1, back.Rows.Count)
        Assert.Equal(New DateTime(2026, 12, 16), back.Rows(0)("RestrictionEndDate"))
        Assert.Equal(2, TestDb.Scalar("SELECT RestrictionEndDate - RestrictionFromDate FROM UsrSuspendedRestriction WHERE RestrictionFromDate >= #12/14/2026#"))
    End Sub

    <Fact>
    Public Sub DeleteUserRemovesTheAccountAndItsRows()
        Dim c As EvleVel.Common = TestDb.Fresh()
        For Each name As String In {"kid", "other"}
            TestDb.Exec("INSERT INTO UsrAccountMaster (UsrLogInName) VALUES ('" & name & "')")
            TestDb.Exec("INSERT INTO TrnWebFilterCategory (UserID_FK, CategoryID_FK) VALUES ('" & name & "', 3)")
            TestDb.Exec("INSERT INTO UsrSiteRestrictionList (UsrAccountID_FK, SiteName, IsTrusted) VALUES ('" & name & "', 'a.example', Yes)")
            TestDb.Exec("INSERT INTO UsrLogInMaster (UsrAccountID_FK, LogInDate) VALUES ('" & name & "', Now())")
        Next
        EvleVel.Common.gUserName = "kid"
        Assert.True(c.DeleteUser())
        Assert.Equal(0, TestDb.Scalar("SELECT count(*) FROM UsrAccountMaster WHERE UsrLogInName = 'kid'"))
        For Each table As String In {"UsrSiteRestrictionList", "UsrLogInMaster"}
            Assert.Equal(0, TestDb.Scalar("SELECT count(*) FROM " & table & " WHERE UsrAccountID_FK = 'kid'"))
            Assert.Equal(1, TestDb.Scalar("SELECT count(*) FROM " & table & " WHERE UsrAccountID_FK = 'other'"))
        Next
        Assert.Equal(0, TestDb.Scalar("SELECT count(*) FROM TrnWebFilterCategory WHERE UserID_FK = 'kid'"))
        Assert.False(c.DeleteUser())
    End Sub

    <Theory>
    <InlineData(0, 0, True)>
    <InlineData(-3, 0, True)>
    <InlineData(0, 2, True)>
    <InlineData(1, 3, False)>
    <InlineData(-3, -1, False)>
    Public Sub IsSuspendUserCountsBothEnds(fromDays As Integer, toDays As Integer, suspended As Boolean)
        Dim c As EvleVel.Common = TestDb.Fresh()
        Dim f As String = Date.Today.AddDays(fromDays).ToString("MM\/dd\/yyyy")
        Dim t As String = Date.Today.AddDays(toDays).ToString("MM\/dd\/yyyy")
        TestDb.Exec("INSERT INTO UsrSuspendedRestriction (UsrAccountID_FK, RestrictionFromDate, RestrictionEndDate) VALUES ('kid', #" & f & "#, #" & t & "#)")
        Assert.Equal(suspended, c.IsSuspendUser("kid"))
        Assert.False(c.IsSuspendUser("nobody"))
    End Sub

    <Fact>
    Public Sub CheckPWDBindsTheNameAndPassword()
        Dim c As EvleVel.Common = TestDb.Fresh()
        TestDb.Exec("INSERT INTO UsrAccountMaster (UsrLogInName, UsrPwd) VALUES ('a''b?', '" & EvleVel.Common.HashPassword("p?'x") & "')")
        EvleVel.Common.gUserName = "a'b?"
        Assert.True(c.CheckPWD("p?'x"))
        Assert.False(c.CheckPWD("p?"))
        EvleVel.Common.gUserName = "other"
        Assert.False(c.CheckPWD("p?'x"))
    End Sub

    <Fact>
    Public Sub ReportSumsSessionsPerDay()
        Dim c As EvleVel.Common = TestDb.Fresh()
        For Each row As String In {"'kid',#14-Dec-2026 09:00:00 AM#,#14-Dec-2026 10:12:00 AM#", "'kid',#12/14/2026 13:00:00#,#12/14/2026 13:30:15#",
                                   "'kid',#12/15/2026 23:00:00#,#12/15/2026 23:45:00#", "'other',#12/14/2026 13:00:00#,#12/14/2026 18:00:00#"}
            TestDb.Exec("Insert into UsrLogInMaster(UsrAccountID_FK,LogInDate,LogOutDate)values(" & row & ")")
        Next
        ' frmReports' summary of the Computer report
        Dim strSQL As String = "Select format(LogInDate,'dd/mm/yyyy') as UsedDate, format(sum(LogOutDate-LogInDate),'hh:mm:ss') as UsedTime From UsrLogInMaster "
        strSQL = strSQL & "group by UsrAccountID_FK,format(LogInDate,'dd/mm/yyyy') having(UsrAccountID_FK) = 'kid'"
        Dim dt As DataTable = c.CreateDataTable(strSQL, "UsrLogInMaster")
        Dim sep As String = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator
        Assert.Equal({"14" & sep & "12" & sep & "2026 01:42:15", "15" & sep & "12" & sep & "2026 00:45:00"},
                     dt.Rows.Cast(Of DataRow).Select(Function(r) r("UsedDate") & " " & r("UsedTime")).OrderBy(Function(x) x))
    End Sub
End Class
