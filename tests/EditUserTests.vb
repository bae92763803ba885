Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports PelteTro
Imports EvleVel
Imports C1.Win.C1FlexGrid.Classic

''' <summary>frmEditUser (Manage Restrictions) and its four dialogs, run as Home opens them for an account.</summary>
Public Class EditUserTests
    Implements IDisposable

    Private Const User As String = "edituser_kid"
    Private Const Explorer As String = "software\Microsoft\Windows\CurrentVersion\Policies\explorer"
    Private Const Winlogon As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon"
    Private Const PolicySystem As String = "software\Microsoft\Windows\CurrentVersion\Policies\system"
    Private Const Cmd As String = "Software\Policies\Microsoft\Windows\System"
    Private Const Settings As String = "software\Microsoft\Windows\CurrentVersion\Internet Settings"
    Private ReadOnly dismisser As New Timer With {.Interval = 100}
    Private form As frmEditUser
    Private ReadOnly path As String = Environment.GetEnvironmentVariable("PATH")

    Public Sub New()
        TestDb.Fresh()
        TestDb.Exec("INSERT INTO UsrAccountMaster(UsrLogInName,UsrProfileID_FK,BlockWebSearch,EnableSafeSearch,DefaultApplied) VALUES('" & User & "',2,NULL,NULL,'N')")
        Environment.SetEnvironmentVariable("SystemDrive", "/")
        ' net.exe / cmd.exe are the stand-ins in stubs/bin
        Environment.SetEnvironmentVariable("PATH", IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "stubs", "bin")) & IO.Path.PathSeparator & path)
        Dim menu As String = IO.Path.Combine(Application.StartupPath, "AllUsers")
        IO.Directory.CreateDirectory(IO.Path.Combine(menu, "Start Menu", "Programs", "Games"))
        Environment.SetEnvironmentVariable("ALLUSERSPROFILE", menu)
        ' the values the tests read start absent (keys stay: Mono keeps open key handlers of this process)
        For Each key As String In {Explorer, Explorer & "\DisallowRun", PolicySystem, Cmd, Winlogon, Settings}
            Using k As RegistryKey = Registry.Users.OpenSubKey(User & "\" & key, True)
                If k IsNot Nothing Then Array.ForEach(k.GetValueNames(), Sub(v) k.DeleteValue(v))
            End Using
        Next
        Common.gUserName = User : Common.gDisplayName = User : Common.gProfileID = "2" : Common.gUserType = "Users"
        ' Every message box the jobs show is answered Yes/OK, as the user would.
        AddHandler dismisser.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.GetType().Name = "MessageBoxForm" Then f.DialogResult = DialogResult.Yes
                                       Next
                                   End Sub
        dismisser.Start()
        form = New frmEditUser()
        form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dismisser.Stop()
        Environment.SetEnvironmentVariable("PATH", path)
        If Not form.IsDisposed Then form.Dispose()
    End Sub

    Private Function Ctl(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Return DirectCast(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a protected On... event method, as a mouse click on the control would.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Sub ClickCell(ByVal grid As C1FlexGridClassic, ByVal x As Integer, ByVal y As Integer)
        Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Raise(grid, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Raise(grid, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Clicks the button that opens dialog T modally; once T is open, picks the period and submits.</summary>
    Private Sub SubmitDialog(Of T As Form)(ByVal button As String, ByVal combo As String, ByVal index As Integer)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                If d Is Nothing OrElse Not d.Visible Then Return
                                tm.Stop()
                                Ctl(Of ComboBox)(d, combo).SelectedIndex = index
                                Raise(Ctl(Of PictureBox)(d, "pbxOK"), "OnClick", EventArgs.Empty)
                            End Sub
        tm.Start()
        Ctl(Of Button)(form, button).PerformClick()
    End Sub

    Private Sub Pump(ByVal until As Func(Of Boolean))
        Dim t0 As Date = Now
        Do Until until() OrElse (Now - t0).TotalSeconds > 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function HkuValue(ByVal key As String, ByVal name As String) As Object
        Using k As RegistryKey = Registry.Users.OpenSubKey(User & "\" & key)
            Return If(k Is Nothing, Nothing, k.GetValue(name))
        End Using
    End Function

    Private Shared Function Count(ByVal table As String, ByVal where As String) As Integer
        Return CInt(TestDb.Scalar("SELECT COUNT(*) FROM " & table & " WHERE " & where))
    End Function

    Private Sub OpenProgramTab()
        Ctl(Of TabControl)(form, "tcRestrictionInternet").SelectedIndex = 3
        Dim tree As TreeView = Ctl(Of TreeView)(form, "trvProgramList")
        Pump(Function() tree.Nodes.Count > 0 AndAlso tree.Nodes(0).Nodes.Count > 0)
    End Sub

    <Fact>
    Public Sub LoadShowsTheAccount()
        Dim grid As C1FlexGridClassic = Ctl(Of C1FlexGridClassic)(form, "c1flexClassicRestrictionComputer")
        Assert.Equal(8, grid.Rows)
        Assert.Equal(25, grid.Cols)
        Assert.Equal(49, Ctl(Of C1FlexGridClassic)(form, "c1flexClassicRestrictionInternetUsage").Cols)
        Assert.StartsWith("Monday - ", grid.TextMatrix(1, 0))
        ' profile 2's predefined slots are green, the rest red
        Assert.Contains(Color.LawnGreen, Enumerable.Range(1, 24).Select(Function(c) CType(grid.Cell(CellPropertySettings.flexcpBackColor, 1, c), Color)))
        Assert.True(Ctl(Of TreeView)(form, "TreeView2").Nodes.Count > 0)
        Assert.True(Ctl(Of CheckedListBox)(form, "chklstWindowsPolicy").Items.Count > 0)
        Dim profiles As DataGridView = Ctl(Of DataGridView)(form, "dgvRestrictionLevel")
        Assert.Equal(7, profiles.Rows.Count)
        Assert.True(profiles.Rows(1).Selected)
        OpenProgramTab()
        Assert.Equal("Games", Ctl(Of TreeView)(form, "trvProgramList").Nodes(0).Nodes(0).Text)
    End Sub

    <Fact>
    Public Sub SubmitSameProfileSavesEachTab()
        Dim grid As C1FlexGridClassic = Ctl(Of C1FlexGridClassic)(form, "c1flexClassicRestrictionComputer")
        ' Monday: restrict the row, then allow hours 2-4 (columns 3-5) and hour 8 (column 9) cell by cell
        ClickCell(grid, 10, 17 + 5)
        Raise(Ctl(Of PictureBox)(form, "pbxComputerRestrict"), "OnClick", EventArgs.Empty)
        For Each col As Integer In {3, 4, 5, 9}
            ClickCell(grid, 140 + (col - 1) * 16 + 5, 17 + 5)
        Next
        OpenProgramTab()
        Ctl(Of CheckedListBox)(form, "chklstWindowsPolicy").SetItemChecked(0, True)
        Ctl(Of TreeView)(form, "TreeView2").Nodes(0).Checked = True
        Raise(Ctl(Of PictureBox)(form, "pbxOK"), "OnClick", EventArgs.Empty)

        Assert.Equal(7, Count("UsrComp_InternetUsageSpecMaster", "UsrAccountID_FK='" & User & "'"))
        Assert.Equal("2,8", TestDb.Scalar("SELECT Computer_FromTime FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK='" & User & "' AND DayName='Monday'"))
        Assert.Equal("5,9", TestDb.Scalar("SELECT Computer_EndTime FROM UsrComp_InternetUsageSpecMaster WHERE UsrAccountID_FK='" & User & "' AND DayName='Monday'"))
        Assert.True(Count("UsrProgramAccessMaster", "UsrAccountID_FK='" & User & "'") > 0)
        Assert.True(Count("TrnWebFilterCategory", "UserID_FK='" & User & "'") > 0)
        Assert.Equal("True", TestDb.Scalar("SELECT IsRestricted FROM UsrWindowsConfigRestriction WHERE UsrAccountID_FK='" & User & "' AND WindowsPolicyID_FK=1").ToString())
        Assert.Equal(1, HkuValue(Explorer, "NoControlPanel"))
        Assert.Equal("N", TestDb.Scalar("SELECT DefaultApplied FROM UsrAccountMaster WHERE UsrLogInName='" & User & "'"))
    End Sub

    <Fact>
    Public Sub SubmitOtherProfileResetsToItsDefaults()
        Raise(Ctl(Of DataGridView)(form, "dgvRestrictionLevel"), "OnCellClick", New DataGridViewCellEventArgs(1, 0))
        Raise(Ctl(Of PictureBox)(form, "pbxOK"), "OnClick", EventArgs.Empty)

        Dim where As String = "UsrAccountID_FK='" & User & "'"
        Assert.Equal(7, Count("UsrComp_InternetUsageSpecMaster", where & " AND ProfileID_FK=1 AND ComputerHour=2 AND Computer_FromTime='7' AND Computer_EndTime='18'"))
        Assert.Equal("Y", TestDb.Scalar("SELECT DefaultApplied FROM UsrAccountMaster WHERE UsrLogInName='" & User & "' AND UsrProfileID_FK=1"))
        Assert.Equal(Count("MstDefaultWebFiltering", "ForChild='Y'"), Count("TrnWebFilterCategory", "UserID_FK='" & User & "'"))
        Assert.Equal(Count("MstDefaultAdvancedRestriction", "ForChild='Y'"), Count("UsrWindowsConfigRestriction", where))
        Assert.Equal(1, HkuValue(Explorer, "NoControlPanel"))
    End Sub

    <Fact>
    Public Sub ProfileChangeWritesItsRestrictedPolicies()
        ' Adolescent (row 2) restricts policies 1, 3, 4, 7, 8, 9 and 10, not 2, 5 or 6 (MstDefaultAdvancedRestriction)
        Raise(Ctl(Of DataGridView)(form, "dgvRestrictionLevel"), "OnCellClick", New DataGridViewCellEventArgs(1, 2))
        Raise(Ctl(Of PictureBox)(form, "pbxOK"), "OnClick", EventArgs.Empty)

        Assert.All({"NoControlPanel", "NoRun", "NoAddRemove", "NoWindowsUpdate"}, Sub(v) Assert.Equal(1, HkuValue(Explorer, v)))
        Assert.Equal(1, HkuValue(PolicySystem, "DisableTaskMgr"))
        Assert.Equal(1, HkuValue(Cmd, "DisableCMD"))
        Assert.All({"NoDrives", "NoSetTaskbar"}, Sub(v) Assert.Null(HkuValue(Explorer, v)))
        Assert.Null(HkuValue(PolicySystem, "NoDispCPL"))
    End Sub

    ''' <summary>Hour combos and green cells of both schedule grids.</summary>
    Private Function ShownHours() As String
        Dim s As String = Ctl(Of ComboBox)(form, "cmbComputerHours").Text & "/" & Ctl(Of ComboBox)(form, "cmbInternetHours").Text
        For Each name As String In {"c1flexClassicRestrictionComputer", "c1flexClassicRestrictionInternetUsage"}
            Dim g As C1FlexGridClassic = Ctl(Of C1FlexGridClassic)(form, name)
            For r As Integer = 1 To g.Rows - 1
                s &= "/" & String.Concat(Enumerable.Range(1, g.Cols - 1).Select(Function(c) If(CType(g.Cell(CellPropertySettings.flexcpBackColor, r, c), Color) = Color.LawnGreen, "1", "0")))
            Next
        Next
        Return s
    End Function

    <Fact>
    Public Sub NewAccountShowsTheHoursItsProfileWrites()
        ' the account has no schedule rows yet: the grids show the profile's seed rows
        Raise(Ctl(Of DataGridView)(form, "dgvRestrictionLevel"), "OnCellClick", New DataGridViewCellEventArgs(1, 2))
        Dim shown As String = ShownHours()
        Raise(Ctl(Of PictureBox)(form, "pbxOK"), "OnClick", EventArgs.Empty)
        ' Edit again: the grids show the rows the profile change wrote
        form = New frmEditUser()
        form.Show()
        Assert.Equal(shown, ShownHours())
    End Sub

    <Fact>
    Public Sub SuspendLiftsThePoliciesAndReinitiateGivesThemBack()
        ' the Adolescent rows: policies 1, 3, 4, 7, 8, 9 and 10, not 2, 5 or 6
        For Each id As Integer In {1, 3, 4, 7, 8, 9, 10}
            TestDb.Exec("INSERT INTO UsrWindowsConfigRestriction(UsrAccountID_FK,WindowsPolicyID_FK,IsRestricted) VALUES('" & User & "'," & id & ",True)")
        Next
        TestDb.Exec("INSERT INTO UsrProgramBlocked(UsrAccountID_FK,ProgramName) VALUES('" & User & "','game.exe')")
        SubmitDialog(Of frmSuspendRestrictions)("btnSuspendRestrictions", "cmbRestrictedDays", 2)

        Assert.Equal("2", TestDb.Scalar("SELECT RestrictionDays FROM UsrSuspendedRestriction WHERE UsrAccountID_FK='" & User & "'").ToString())
        Assert.Equal("000000", OwnPolicies())
        NotTheAccounts()
        Assert.Null(HkuValue(Explorer & "\DisallowRun", "0"))
        ' Edit again: the button now reads "Reinitiate Restrictions.."
        form = New frmEditUser()
        form.Show()
        Dim log As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("WINDOWS_HOST_LOG", log)
        Run("useradd", User)
        Ctl(Of Button)(form, "btnSuspendRestrictions").PerformClick()
        Run("userdel", User)
        Environment.SetEnvironmentVariable("WINDOWS_HOST_LOG", Nothing)
        ' with no hours saved the account gets the hours "none", not the password "none"
        Assert.Contains("net user " & User & " /times:none", IO.File.ReadAllText(log))
        Assert.Equal("game.exe", HkuValue(Explorer & "\DisallowRun", "0"))
        Assert.Equal(1, Count("UsrProgramBlocked", "UsrAccountID_FK='" & User & "' AND ProgramName='game.exe'"))
        Assert.Equal("111111", OwnPolicies())
        NotTheAccounts()
    End Sub

    ''' <summary>NoControlPanel, NoRun, NoAddRemove, NoWindowsUpdate, DisableTaskMgr and DisableCMD as written.</summary>
    Private Shared Function OwnPolicies() As String
        Return String.Concat({"NoControlPanel", "NoRun", "NoAddRemove", "NoWindowsUpdate"}.Select(Function(v) HkuValue(Explorer, v))) & HkuValue(PolicySystem, "DisableTaskMgr") & HkuValue(Cmd, "DisableCMD")
    End Function

    ''' <summary>Policies 2, 5 and 6, which the Adolescent rows do not restrict, stay unwritten.</summary>
    Private Shared Sub NotTheAccounts()
        Assert.All({"NoDrives", "NoSetTaskbar"}, Sub(v) Assert.Null(HkuValue(Explorer, v)))
        Assert.Null(HkuValue(PolicySystem, "NoDispCPL"))
    End Sub

    <Fact>
    Public Sub LockOutSavesTheRowScriptAndShell()
        TestDb.Exec("INSERT INTO UsrLockOut(UsrAccountID_FK,LockFromDate,LockEndDate,LockDays) VALUES('other_kid',46373,46375,'3')")
        SubmitDialog(Of frmLockOutUser)("btnLockoutUser", "cmbLockoutUserDays", 3)

        Assert.Equal("3", TestDb.Scalar("SELECT LockDays FROM UsrLockOut WHERE UsrAccountID_FK='" & User & "'").ToString())
        ' one If/ElseIf chain: a locked user's block is the only one that runs, no shell or userinit after the logoff
        Assert.Contains("ElseIf WshNetwork.UserName = """ & User & """ Then", IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "LockoutUser.vbs")))
        Assert.Contains("LockoutUser.vbs", CStr(HkuValue(Winlogon, "Shell")))
    End Sub

    <Fact>
    Public Sub TrustedAndRestrictedSitesSaveTheirRows()
        Ctl(Of TabControl)(form, "tcRestrictionInternet").SelectedIndex = 4
        Ctl(Of Button)(form, "BtnTrustedSites").PerformClick()
        Dim trusted As frmTrustedSites = Application.OpenForms.OfType(Of frmTrustedSites)().First()
        Ctl(Of TextBox)(trusted, "txtAddAddress").Text = "www.example.com"
        Raise(Ctl(Of TextBox)(trusted, "txtAddAddress"), "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Return)))
        ' a failed save is shown and the form stays open with the list, which OK then saves
        TestDb.Exec("CREATE TRIGGER fail BEFORE INSERT ON UsrSiteRestrictionList BEGIN SELECT RAISE(ABORT,'disk full'); END")
        Ctl(Of Button)(trusted, "btnOK").PerformClick()
        Assert.False(trusted.IsDisposed)
        TestDb.Exec("DROP TRIGGER fail")
        Ctl(Of Button)(trusted, "btnOK").PerformClick()
        Assert.Equal(1, Count("UsrSiteRestrictionList", "UsrAccountID_FK='" & User & "' AND IsTrusted=Yes AND SiteName='example'"))

        Ctl(Of Button)(form, "BtnRestrictedSites").PerformClick()
        Dim restricted As frmRestrictedSites = Application.OpenForms.OfType(Of frmRestrictedSites)().First()
        Ctl(Of TextBox)(restricted, "txtAddAddress").Text = "badsite.com"
        Raise(Ctl(Of TextBox)(restricted, "txtAddAddress"), "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Return)))
        Ctl(Of Button)(restricted, "btnOK").PerformClick()
        Assert.Equal(1, Count("UsrSiteRestrictionList", "UsrAccountID_FK='" & User & "' AND IsTrusted=No AND SiteName='*.badsite.*'"))
        Assert.Equal(1, HkuValue(Settings, "ProxyEnable"))
        Assert.EndsWith("*.badsite.*;", CStr(HkuValue(Settings, "ProxyOverride")))
    End Sub

    <Fact>
    Public Sub ScheduleRulesDailyWeeklyAndHourCells()
        ' weekly: the hour list runs up to 168, and 168 stays 168
        Dim hours As ComboBox = Ctl(Of ComboBox)(form, "cmbComputerHours")
        Ctl(Of RadioButton)(form, "rbtnComputerPerWeek").Checked = True
        Assert.Equal("168 Hours", hours.Items(hours.Items.Count - 1))
        hours.SelectedIndex = hours.Items.Count - 1
        Ctl(Of RadioButton)(form, "rbtnComputerPerDay").Checked = True
        Assert.Equal("24 Hours", hours.Items(hours.Items.Count - 1))
        Assert.Equal("168", Common.gProfileComputerHours)
        ' saved hour cells show as times: computer hours on the hour, internet half-hour columns
        TestDb.Exec("INSERT INTO UsrComp_InternetUsageSpecMaster(UsrAccountID_FK,ProfileID_FK,ComputerHour,Computer_App_StyleID_FK,InternetHour,Internet_App_StyleID_FK,DayName,Computer_FromTime,Computer_EndTime,Internet_FromTime,Internet_EndTime) VALUES('" & User & "',2,4,1,4,1,'Monday','7,14','9,24','18','21')")
        Dim tabs As TabControl = Ctl(Of TabControl)(form, "tcRestrictionInternet")
        tabs.SelectedIndex = 1
        Dim tip As ToolTip = DirectCast(form.GetType().GetField("_ToolTip1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), ToolTip)
        Assert.Contains("Monday : 07:00-09:00" & vbCrLf & "Monday : 14:00-23:59", tip.GetToolTip(tabs.TabPages(1)))
        tabs.SelectedIndex = 2
        Assert.Contains("Monday : 08:30-10:30", tip.GetToolTip(tabs.TabPages(2)))
    End Sub
End Class
